/*
 * Named values for the data type and line style settings.
 */
namespace DTPlot32Lib
{
	public enum enumDataType
	{
		Unsigned = 0,
		Signed = 1,
		Float9 = 2
	}

	public enum enumLineStyle
	{
		Solid = 0,
		Dash = 1,
		Dot = 2,
		DashDot = 3,
		DashDotDot = 4
	}
}

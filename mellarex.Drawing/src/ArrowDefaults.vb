''' <summary>
''' Static default property settings for the <see cref="Arrow" /> class.
''' </summary>
''' <remarks>
''' This class contains static default values that are used when creating
''' new instances of the <see cref="Arrow" /> class.  An application can
''' modify the static values in this one location to affect the
''' defaults used throughout the application. Every property in this
''' class is implemented as a "shared" (e.g., static) property so
''' no instances of a <c>ArrowDefaults</c> class are ever needed.
''' </remarks>
Public NotInheritable Class ArrowDefaults

#Region " CONSTRUCTOR "

    ''' <summary>
    ''' Default constructor to create a new default property settings for
    ''' the <see cref="Arrow" /> class.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' Gets or sets the default arrowhead size scale.
    ''' </summary>
    ''' <value>
    ''' The default arrowhead size scale in absolute units.
    ''' </value>
    ''' <remarks>
    ''' By setting this to a different value, that value becomes the new default
    ''' for all new instances of the <see cref="ArrowDefaults" /> class.
    ''' </remarks>
    ''' <example>
    ''' This example illustrates changing the Arrowhead Size to 24 for
    ''' all subsequently created graph arrows.
    ''' <code>
    ''' ArrowDefaults.ArrowheadSize = 24
    ''' dim arrow as arrow( new arrow( "Signal", 11, 12 ) )
    ''' Assert( arrow.ArrowDefaults.ArrowheadSize = 24 ) 
    ''' </code>
    ''' </example>
    Public Shared Property ArrowheadSize() As Single = 12

    ''' <summary>
    ''' Gets or sets the default <see cref="Pane.CoordinateFrameType" /> assigned to
    ''' the <see cref="Arrow.CoordinateFrame" /> property.
    ''' </summary>
    ''' <value>
    ''' The default <see cref="Pane.CoordinateFrameType" />.
    ''' </value>
    ''' <remarks>
    ''' By setting this to a different value, that value becomes the new default
    ''' for all new instances of the <see cref="ArrowDefaults" /> class.
    ''' </remarks>
    ''' <example>
    ''' This example illustrates changing the default Coordinate Frame to 
    ''' Axis XY Scale for
    ''' all subsequently created graph arrows.
    ''' <code>
    ''' ArrowDefaults.CoordinateFrame = CoordinateFrameType.AxisXYScale
    ''' dim arrow as arrow( new arrow( "Signal", 11, 12 ) )
    ''' Assert( arrow.CoordinateFrame = CoordinateFrameType.AxisXYScale and arrow.ArrowDefaults.CoordinateFrame = CoordinateFrameType.AxisXYScale )
    ''' </code>
    ''' </example>
    Public Shared Property CoordinateFrame() As Pane.CoordinateFrameType = Pane.CoordinateFrameType.AxisXYScale

    ''' <summary>
    ''' Gets or sets the default arrow head options.
    ''' </summary>
    ''' <value>A boolean value.</value>
    Public Shared Property Arrowhead() As Boolean = True


    ''' <summary>
    ''' Gets or sets the default color for the arrow segments.
    ''' </summary>
    ''' <value>
    ''' A System.Drawing.Color value
    ''' </value>
    ''' <remarks>
    ''' By setting this to a different value, that value becomes the new default
    ''' for all new instances of the <see cref="ArrowDefaults" /> class.
    ''' </remarks>
    ''' <example>
    ''' This example illustrates changing the default color for the 2nd
    ''' and subsequent segments in each arrow to LightGray.  The first
    ''' segment then becomes Red, since it is differently specified.
    ''' <code>
    ''' ArrowDefaults.LineColor = Color.LightGray
    ''' dim arrow as arrow( new arrow( "Signal", 11, 12, Red ) )
    ''' dim arrow2 as arrow( new arrow( "Signal2", 21, 22 ) )
    ''' Assert( arrow.Segments( 0 ).Line.Color = Red and arrow2.Segments.Item( 0 ).Line.Color() = Color.LightGray )
    ''' </code>
    ''' </example>
    Public Shared Property LineColor() As Color = Color.Red

    ''' <summary>
    ''' Gets or sets the default thickness for the arrow line.
    ''' </summary>
    ''' <value>A float value representing the width in points (1/72 inch).</value>
    ''' <remarks>
    ''' By setting this to a different value, that value becomes the new default
    ''' for all new instances of the <see cref="ArrowDefaults" /> class.
    ''' </remarks>
    ''' <example>
    ''' This example illustrates changing the default width for the 1st
    ''' and subsequent segment lines to 3 points.
    ''' <code>
    ''' ArrowDefaults.LineWidth = 3
    ''' dim arrow as arrow( new arrow( "Signal", 11, 12 ) )
    ''' Assert( arrow.Line.Width = 3 )
    ''' </code>
    ''' </example>
    Public Shared Property LineWidth() As Single = 1

#End Region

End Class

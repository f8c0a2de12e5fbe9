/*
 * Receives the plot control's events as a COM sink and forwards each one to a .NET delegate. The
 * event provider creates one sink per subscribed handler, sets exactly one of its delegate fields
 * and stores the cookie from Advise. The control calls every advised sink for every event, and
 * each method passes the call on only when its own delegate is set.
 */
using System.Runtime.InteropServices;

namespace DTPlot32Lib
{ 
	/// <summary>
	/// Exposes no class interface, so COM reaches the sink only through the _DDTPlot32Events
	/// methods it implements.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DDTPlot32Events_SinkHelper : _DDTPlot32Events
	{
		public _DDTPlot32Events_MouseUpEventHandler m_MouseUpDelegate = null;
		public _DDTPlot32Events_MouseMoveEventHandler m_MouseMoveDelegate = null;
		public _DDTPlot32Events_MouseDownEventHandler m_MouseDownDelegate = null;
		public _DDTPlot32Events_KeyUpEventHandler m_KeyUpDelegate = null;
		public _DDTPlot32Events_KeyPressEventHandler m_KeyPressDelegate = null;
		public _DDTPlot32Events_KeyDownEventHandler m_KeyDownDelegate = null;
		public _DDTPlot32Events_DblClickEventHandler m_DblClickDelegate = null;
		public _DDTPlot32Events_ClickEventHandler m_ClickDelegate = null;
		/// <summary>
		/// Cookie returned by Advise when this sink was connected, kept so that removal can pass it
		/// to Unadvise.
		/// </summary>
		public int m_dwCookie = 0;

		internal _DDTPlot32Events_SinkHelper()
		{
		}

		public void MouseUp(short Button, short Shift, int X, int Y)
		{
			if (m_MouseUpDelegate != null)
				m_MouseUpDelegate(Button, Shift, X, Y);
			else
				return;
		}
		public void MouseMove(short Button, short Shift, int X, int Y)
		{
			if (m_MouseMoveDelegate != null)
				m_MouseMoveDelegate(Button, Shift, X, Y);
			else
				return;
		}
		public void MouseDown(short Button, short Shift, int X, int Y)
		{
			if (m_MouseDownDelegate != null)
				m_MouseDownDelegate(Button, Shift, X, Y);
			else
				return;
		}
		/// <summary>
		/// KeyCode goes to the handler by reference, so a value the handler assigns flows back to
		/// the control.
		/// </summary>
		public void KeyUp(ref short KeyCode, short Shift)
		{
			if (m_KeyUpDelegate != null)
				m_KeyUpDelegate(ref KeyCode, Shift);
			else
				return;
		}
		public void KeyPress(ref short KeyAscii)
		{
			if (m_KeyPressDelegate != null)
				m_KeyPressDelegate(ref KeyAscii);
			else
				return;
		}
		public void KeyDown(ref short KeyCode, short Shift)
		{
			if (m_KeyDownDelegate != null)
				m_KeyDownDelegate(ref KeyCode, Shift);
			else
				return;
		}
		public void DblClick()
		{
			if (m_DblClickDelegate != null)
				m_DblClickDelegate();
			else
				return;
		}
		public void Click()
		{
			if (m_ClickDelegate != null)
				m_ClickDelegate();
			else
				return;
		}
	}
}

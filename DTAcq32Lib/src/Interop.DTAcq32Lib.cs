/*
 * Receives hardware event callbacks from the data acquisition control through the _DDTAcq32Events
 * interface and forwards each one to its matching public delegate field. Each callback method
 * reads only its own field. If that field holds no handler, the event is dropped without error.
 * The constructor is internal, so code in this assembly creates the sink and then assigns the
 * delegate fields and m_dwCookie. Beyond these fields the sink keeps no state and imposes no order
 * among events.
 */
namespace DTAcq32Lib
{
using System.Runtime.InteropServices;
using System;
/// <summary>
/// With ClassInterfaceType.None no class interface is generated, so COM clients reach this object
/// only through the interfaces it implements.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
public sealed class _DDTAcq32Events_SinkHelper: _DDTAcq32Events
{
	/// <summary>
	/// Each delegate field serves exactly one callback method below, and a null field means that
	/// event is ignored. The fields are public so the code that attaches the sink can set and clear
	/// handlers.
	/// </summary>
	public _DDTAcq32Events_IoCompleteEventHandler m_IoCompleteDelegate;
	public _DDTAcq32Events_DeviceRemovalEventHandler m_DeviceRemovalDelegate;
	public _DDTAcq32Events_PreTrigBufferDoneEventHandler m_PreTrigBufferDoneDelegate;
	public _DDTAcq32Events_DTConnectStoppedEventHandler m_DTConnectStoppedDelegate;
	public _DDTAcq32Events_SSEventErrorEventHandler m_SSEventErrorDelegate;
	public _DDTAcq32Events_SSEventDoneEventHandler m_SSEventDoneDelegate;
	public _DDTAcq32Events_DTConnectDoneEventHandler m_DTConnectDoneDelegate;
	public _DDTAcq32Events_MeasureDoneEventHandler m_MeasureDoneDelegate;
	public _DDTAcq32Events_QueueStoppedEventHandler m_QueueStoppedDelegate;
	public _DDTAcq32Events_EnumBoardsEventHandler m_EnumBoardsDelegate;
	public _DDTAcq32Events_EnumSSCapsEventHandler m_EnumSSCapsDelegate;
	public _DDTAcq32Events_EnumSubsystemsEventHandler m_EnumSubsystemsDelegate;
	public _DDTAcq32Events_UnderrunErrorEventHandler m_UnderrunErrorDelegate;
	public _DDTAcq32Events_OverrunErrorEventHandler m_OverrunErrorDelegate;
	public _DDTAcq32Events_TriggerErrorEventHandler m_TriggerErrorDelegate;
	public _DDTAcq32Events_BufferReusedEventHandler m_BufferReusedDelegate;
	public _DDTAcq32Events_QueueDoneEventHandler m_QueueDoneDelegate;
	public _DDTAcq32Events_BufferDoneEventHandler m_BufferDoneDelegate;

	/// <summary>
	///The cookie value obtained when attaching to the
	///event source.
	///</summary>
	public int m_dwCookie;
	/// <summary>
	/// Parameterless callbacks like this one invoke their handler, if set, and return. An exception
	/// thrown by the handler leaves this method unhandled.
	/// </summary>
	public void IoComplete()
	{
		if (m_IoCompleteDelegate != null)
		{
			m_IoCompleteDelegate();
			return;
		}
	}
	public void DeviceRemoval()
	{
		if (m_DeviceRemovalDelegate != null)
		{
			m_DeviceRemovalDelegate();
			return;
		}
	}
	public void PreTrigBufferDone()
	{
		if (m_PreTrigBufferDoneDelegate != null)
		{
			m_PreTrigBufferDoneDelegate();
			return;
		}
	}
	public void DTConnectStopped()
	{
		if (m_DTConnectStoppedDelegate != null)
		{
			m_DTConnectStoppedDelegate();
			return;
		}
	}
	public void SSEventError()
	{
		if (m_SSEventErrorDelegate != null)
		{
			m_SSEventErrorDelegate();
			return;
		}
	}
	/// <summary>
	/// pRetCode is passed on by ref, so whatever the handler writes to it is the value left in the
	/// argument on return.
	/// </summary>
	public void SSEventDone(ref System.Int32 pRetCode)
	{
		if (m_SSEventDoneDelegate != null)
		{
			m_SSEventDoneDelegate(ref pRetCode);
			return;
		}
	}
	public void DTConnectDone()
	{
		if (m_DTConnectDoneDelegate != null)
		{
			m_DTConnectDoneDelegate();
			return;
		}
	}
	/// <summary>
	/// The measurement value is passed on by ref in the same way, so the handler can replace it.
	/// </summary>
	public void MeasureDone(ref System.Single pinmaxCount)
	{
		if (m_MeasureDoneDelegate != null)
		{
			m_MeasureDoneDelegate(ref pinmaxCount);
			return;
		}
	}
	public void QueueStopped()
	{
		if (m_QueueStoppedDelegate != null)
		{
			m_QueueStoppedDelegate();
			return;
		}
	}
	/// <summary>
	/// Both strings pass by ref in their original order. With no handler attached they are left
	/// unchanged.
	/// </summary>
	public void EnumBoards(ref System.String plpszDriver, ref System.String plpszName)
	{
		if (m_EnumBoardsDelegate != null)
		{
			m_EnumBoardsDelegate(ref plpszDriver, ref plpszName);
			return;
		}
	}
	/// <summary>
	/// The subsystem type and both frequency bounds are passed by ref, so the handler sees and may
	/// change each one.
	/// </summary>
	public void EnumSSCaps(ref System.Int16 wSSType, ref System.Single pfMinFreq, ref System.Single pfMaxFreq)
	{
		if (m_EnumSSCapsDelegate != null)
		{
			m_EnumSSCapsDelegate(ref wSSType, ref pfMinFreq, ref pfMaxFreq);
			return;
		}
	}
	/// <summary>
	/// Description, type and subsystem number are forwarded by ref in the same order they arrive.
	/// </summary>
	public void EnumSubsystems(ref System.String pszSSDesc, ref System.Int16 nSSType, ref System.Int16 nSubSystem)
	{
		if (m_EnumSubsystemsDelegate != null)
		{
			m_EnumSubsystemsDelegate(ref pszSSDesc, ref nSSType, ref nSubSystem);
			return;
		}
	}
	public void UnderrunError()
	{
		if (m_UnderrunErrorDelegate != null)
		{
			m_UnderrunErrorDelegate();
			return;
		}
	}
	public void OverrunError()
	{
		if (m_OverrunErrorDelegate != null)
		{
			m_OverrunErrorDelegate();
			return;
		}
	}
	public void TriggerError()
	{
		if (m_TriggerErrorDelegate != null)
		{
			m_TriggerErrorDelegate();
			return;
		}
	}
	public void BufferReused()
	{
		if (m_BufferReusedDelegate != null)
		{
			m_BufferReusedDelegate();
			return;
		}
	}
	public void QueueDone()
	{
		if (m_QueueDoneDelegate != null)
		{
			m_QueueDoneDelegate();
			return;
		}
	}
	public void BufferDone()
	{
		if (m_BufferDoneDelegate != null)
		{
			m_BufferDoneDelegate();
			return;
		}
	}
	/// <summary>
	/// Every handler starts as null and the cookie starts at 0. Until fields are assigned, each
	/// callback does nothing.
	/// </summary>
	internal _DDTAcq32Events_SinkHelper()
	{
		m_dwCookie = 0;
		m_IoCompleteDelegate = null;
		m_DeviceRemovalDelegate = null;
		m_PreTrigBufferDoneDelegate = null;
		m_DTConnectStoppedDelegate = null;
		m_SSEventErrorDelegate = null;
		m_SSEventDoneDelegate = null;
		m_DTConnectDoneDelegate = null;
		m_MeasureDoneDelegate = null;
		m_QueueStoppedDelegate = null;
		m_EnumBoardsDelegate = null;
		m_EnumSSCapsDelegate = null;
		m_EnumSubsystemsDelegate = null;
		m_UnderrunErrorDelegate = null;
		m_OverrunErrorDelegate = null;
		m_TriggerErrorDelegate = null;
		m_BufferReusedDelegate = null;
		m_QueueDoneDelegate = null;
		m_BufferDoneDelegate = null;
	}
}
}

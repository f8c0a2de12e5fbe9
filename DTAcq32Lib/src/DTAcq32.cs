/*
 * The coclass interface DTAcq32 that DTAcq32Class implements, joining the dispatch interface with
 * the event interface, and _DDTAcq32Events_Event, the add/remove pair of each event of
 * _DDTAcq32Events, which _DDTAcq32Events_EventProvider turns into connection point advisories.
 * EnumBoards and EnumSSCaps name both a method and an event of the control, so the pairs stand
 * as add_/remove_ methods, the form in which the provider implements them.
 */
namespace DTAcq32Lib
{
  using System;
  using System.Runtime.InteropServices;

  /// <summary>
  /// CoClass(typeof(DTAcq32Class)) lets C# code write new DTAcq32(), which the compiler turns into
  /// creating a DTAcq32Class and casting it to this interface. The interface adds no members of its
  /// own, so everything it offers comes from its two base interfaces.
  /// </summary>
  [ComImport, Guid("ECCBA8A6-1F6D-11CF-B697-0020AFEB10A0"), CoClass(typeof(DTAcq32Class))]
  public interface DTAcq32 : _DDTAcq32, _DDTAcq32Events_Event
  {
  }

  /// <summary>
  /// ComVisible(false) keeps this managed-only interface out of what COM sees. ComEventInterface
  /// tells the runtime to serve calls on these members with a _DDTAcq32Events_EventProvider built
  /// for the source interface _DDTAcq32Events.
  /// </summary>
  [ComVisible(false), ComEventInterface(typeof(_DDTAcq32Events), typeof(_DDTAcq32Events_EventProvider))]
  public interface _DDTAcq32Events_Event
  {
    /// <summary>
    /// Each event appears as an add_ and a remove_ method taking the same handler type, and a
    /// handler is detached by passing that delegate to the matching remove_ method. The names must
    /// keep the add_X/remove_X form that both the provider and DTAcq32Class implement.
    /// </summary>
    void add_BufferDone(_DDTAcq32Events_BufferDoneEventHandler handler);
    void remove_BufferDone(_DDTAcq32Events_BufferDoneEventHandler handler);
    void add_BufferReused(_DDTAcq32Events_BufferReusedEventHandler handler);
    void remove_BufferReused(_DDTAcq32Events_BufferReusedEventHandler handler);
    void add_DTConnectDone(_DDTAcq32Events_DTConnectDoneEventHandler handler);
    void remove_DTConnectDone(_DDTAcq32Events_DTConnectDoneEventHandler handler);
    void add_DTConnectStopped(_DDTAcq32Events_DTConnectStoppedEventHandler handler);
    void remove_DTConnectStopped(_DDTAcq32Events_DTConnectStoppedEventHandler handler);
    void add_DeviceRemoval(_DDTAcq32Events_DeviceRemovalEventHandler handler);
    void remove_DeviceRemoval(_DDTAcq32Events_DeviceRemovalEventHandler handler);
    void add_EnumBoards(_DDTAcq32Events_EnumBoardsEventHandler handler);
    void remove_EnumBoards(_DDTAcq32Events_EnumBoardsEventHandler handler);
    void add_EnumSSCaps(_DDTAcq32Events_EnumSSCapsEventHandler handler);
    void remove_EnumSSCaps(_DDTAcq32Events_EnumSSCapsEventHandler handler);
    /// <summary>
    /// EnumSubsystems has no name clash, because the matching method on the class is EnumSS. Only
    /// EnumBoards and EnumSSCaps share their names with methods.
    /// </summary>
    void add_EnumSubsystems(_DDTAcq32Events_EnumSubsystemsEventHandler handler);
    void remove_EnumSubsystems(_DDTAcq32Events_EnumSubsystemsEventHandler handler);
    void add_IoComplete(_DDTAcq32Events_IoCompleteEventHandler handler);
    void remove_IoComplete(_DDTAcq32Events_IoCompleteEventHandler handler);
    void add_MeasureDone(_DDTAcq32Events_MeasureDoneEventHandler handler);
    void remove_MeasureDone(_DDTAcq32Events_MeasureDoneEventHandler handler);
    void add_OverrunError(_DDTAcq32Events_OverrunErrorEventHandler handler);
    void remove_OverrunError(_DDTAcq32Events_OverrunErrorEventHandler handler);
    void add_PreTrigBufferDone(_DDTAcq32Events_PreTrigBufferDoneEventHandler handler);
    void remove_PreTrigBufferDone(_DDTAcq32Events_PreTrigBufferDoneEventHandler handler);
    void add_QueueDone(_DDTAcq32Events_QueueDoneEventHandler handler);
    void remove_QueueDone(_DDTAcq32Events_QueueDoneEventHandler handler);
    void add_QueueStopped(_DDTAcq32Events_QueueStoppedEventHandler handler);
    void remove_QueueStopped(_DDTAcq32Events_QueueStoppedEventHandler handler);
    void add_SSEventDone(_DDTAcq32Events_SSEventDoneEventHandler handler);
    void remove_SSEventDone(_DDTAcq32Events_SSEventDoneEventHandler handler);
    void add_SSEventError(_DDTAcq32Events_SSEventErrorEventHandler handler);
    void remove_SSEventError(_DDTAcq32Events_SSEventErrorEventHandler handler);
    void add_TriggerError(_DDTAcq32Events_TriggerErrorEventHandler handler);
    void remove_TriggerError(_DDTAcq32Events_TriggerErrorEventHandler handler);
    /// <summary>
    /// UnderrunError closes the 18 pairs, which stand in the same order as the extern add_/remove_
    /// methods of DTAcq32Class.
    /// </summary>
    void add_UnderrunError(_DDTAcq32Events_UnderrunErrorEventHandler handler);
    void remove_UnderrunError(_DDTAcq32Events_UnderrunErrorEventHandler handler);
  }
}

' The tests create the main window and drive its state machine.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SreStation.Tests")>

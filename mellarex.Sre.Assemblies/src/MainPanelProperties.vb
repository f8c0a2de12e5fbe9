Imports mellarex.Support
Imports System.Windows.Forms
Imports mellarex.Drivers.OpenLayers.Easy

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This field is Private and not WithEvents, so no Handles clause can target it. It is typed
    ''' IContainer, and disposing an IContainer disposes every component that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    'the form holds the instance
    Private Shared _instance As MainPanel
    ''' <summary>
    ''' This Shared Boolean starts False. It and _instance exist once for the MainPanel type rather
    ''' than once per form object, so every MainPanel sees the same two values.
    ''' </summary>
    Private Shared _initializingDefInstance As Boolean

    ''' <summary>
    ''' This field starts False until it is assigned.
    ''' </summary>
    Private restoreCalibrationOnRead As Boolean
    ''' <summary>
    ''' Both unit fields hold the default value of their types until they are first assigned.
    ''' </summary>
    Private _currentTimeUnits As TimeUnit
    Private _currentVolumeUnits As VolumeUnit

    ''' <summary>
    ''' These two menu item fields are plain Private, not WithEvents, so their Click handlers cannot
    ''' use Handles and must be attached with AddHandler. Each stays Nothing until it is assigned.
    ''' </summary>
    Private measureModeMenuItem As System.Windows.Forms.MenuItem
    Private retrieveModeModeMenuItem As System.Windows.Forms.MenuItem

End Class

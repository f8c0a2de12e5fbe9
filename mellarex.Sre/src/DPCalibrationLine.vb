#Region " Imports "

Imports System.Resources

#End Region

''' <summary>Identifies the dynamic pressure calibration line.</summary>
''' <history>
''' 3/18/96 Created
''' </history>
Public Class DPCalibrationLine
    Inherits CalibrationLine

#Region " Construction and Destruction "

    ''' <summary>Construct this class.</summary>
    Public Sub New(ByVal parentSensor As Sensor)
        ' Delegates to the named constructor with the default instance name, so both constructors
        ' end up with the same starting lines.
        Me.New("DPCalibrationLine", parentSensor)
    End Sub


    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="instanceName">instance name for identification</param>
    Public Sub New(ByVal instanceName As String, ByVal parentSensor As Sensor)

        ' Base construction runs first, so the two assignments below are the last word on the
        ' starting lines.
        MyBase.New(instanceName, parentSensor)

        ' Set the default conversion Line
        Me.ConversionLine = New LineF(0.8F, 0F, 3.2F, 250F)
        ' The user line starts with the same four values as the conversion line but is a separate
        ' instance, so a later change to one does not alter the other.
        Me.UserCalibrationLine = New LineF(0.8F, 0F, 3.2F, 250F)

    End Sub

    ''' <summary>Private flag to detect redundant calls</summary>
    Private disposed As Boolean

    ''' <summary>Dispose of the object.</summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated Dispose calls run this block once, while the Finally still
        ' passes every call on to the base.
        Try
            If Not Me.disposed Then
                If disposing Then
                    ' remove the object from the finalization queue so that the 
                    ' garbage collector will not finalize this object
                    GC.SuppressFinalize(Me)
                End If
                Me.disposed = True
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region " Inifile Interface "

    ''' <summary>Reads all settings that needed to be saved.</summary>
    Public Overrides Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' The null argument is reported here under this parameter name before the base is reached;
        ' the read itself is done entirely by the base.
        If iniScriber Is Nothing Then
            Throw New System.ArgumentNullException("iniScriber")
        End If

        Call MyBase.ReadSettings(iniScriber)

    End Sub

    ''' <summary>Write all settings that needed to be saved.</summary>
    Public Overrides Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' Same null check as ReadSettings; the writing is left wholly to the base.
        If iniScriber Is Nothing Then
            Throw New System.ArgumentNullException("iniScriber")
        End If

        Call MyBase.WriteSettings(iniScriber)

    End Sub

#End Region

End Class

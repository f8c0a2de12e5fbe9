Imports mellarex.SRE.MyLibrary
Partial Class MainPanel
    Inherits System.Windows.Forms.Form

    Friend Sub New()
        MyBase.New()
        _statusMessage = String.Empty
        _currentTimeUnits = TimeUnit.None
        _currentVolumeUnits = VolumeUnit.None
        If _instance Is Nothing Then
            If _initializingDefInstance Then
                _instance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        _instance = Me
                    End If
                Catch
                End Try
            End If
        End If
        onInitialize()
        InitializeComponent()
        onInstantiate()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                onDisposeManagedResources()
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                System.GC.SuppressFinalize(Me)
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents operatorNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents testSessionDurationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents meterPulsationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents meterSizeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents meterFlowRateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents meterFlowingPressureTextBox As System.Windows.Forms.TextBox
    Friend WithEvents meterDPTextBox As System.Windows.Forms.TextBox
    Friend WithEvents meterOrificeCoefficientTextBox As System.Windows.Forms.TextBox
    Friend WithEvents stationNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents stationNumberTextBox As System.Windows.Forms.TextBox
    Friend WithEvents organizationZipTextBox As System.Windows.Forms.TextBox
    Friend WithEvents organizationStateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents organizationCityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents organizationAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents organizationNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents annualSreCostLabel As System.Windows.Forms.TextBox
    Friend WithEvents annualSreFlowLabel As System.Windows.Forms.TextBox
    Friend WithEvents sreDPLabel As System.Windows.Forms.TextBox
    Friend WithEvents sreFlowLabel As System.Windows.Forms.TextBox
    Friend WithEvents srePercentLabel As System.Windows.Forms.TextBox
    Friend WithEvents peakFrequencyLabel As System.Windows.Forms.TextBox
    Friend WithEvents peakAmplitudeLabel As System.Windows.Forms.TextBox
    Friend WithEvents sreResultsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents currentSreLabel As System.Windows.Forms.TextBox
    Friend WithEvents currentNegativeSreLabel As System.Windows.Forms.TextBox
    Friend WithEvents currentSreGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents segmentSreLabel9 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel8 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel7 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel6 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel5 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel4 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel3 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel2 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel1 As System.Windows.Forms.TextBox
    Friend WithEvents segmentSreLabel0 As System.Windows.Forms.TextBox
    Friend WithEvents sreSegmentsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents sreSignalPanel As System.Windows.Forms.Panel
    Friend WithEvents directMountDPLabel As System.Windows.Forms.TextBox
    Friend WithEvents directMountFlowLabel As System.Windows.Forms.TextBox
    Friend WithEvents remoteMountDPLabel As System.Windows.Forms.TextBox
    Friend WithEvents remoteMountFlowLabel As System.Windows.Forms.TextBox
    Friend WithEvents gleDPLabel As System.Windows.Forms.TextBox
    Friend WithEvents gleFlowLabel As System.Windows.Forms.TextBox
    Friend WithEvents glePercentLabel As System.Windows.Forms.TextBox
End Class

Partial Friend Class MainPanel
    Inherits System.Windows.Forms.Form

#Region " SHARED GOPHER MEMBERS "

    ''' <summary> The gopher's test, under the name the handlers use. </summary>
    Private Shared ReadOnly Property Test() As Test
        Get
            Return Gopher.Test
        End Get
    End Property

    Private Shared ReadOnly Property User() As User
        Get
            Return Gopher.User
        End Get
    End Property

    Private Shared ReadOnly Property Organization() As Organization
        Get
            Return Gopher.Organization
        End Get
    End Property

    Private Shared ReadOnly Property Station() As Station
        Get
            Return Gopher.Station
        End Get
    End Property

    Private Shared ReadOnly Property Meter() As Meter
        Get
            Return Gopher.Meter
        End Get
    End Property

    Private Shared Property AcquisitionSignal() As AcquisitionSignal
        Get
            Return Gopher.AcquisitionSignal
        End Get
        Set(ByVal value As AcquisitionSignal)
            Gopher.AcquisitionSignal = value
        End Set
    End Property

#End Region

#Region " SIMULATION AND STRIP CHART OPTIONS "

    ''' <summary>
    ''' Ticks once an epoch while simulating; started by startSampling and stopped by stopSampling.
    ''' </summary>
    Private WithEvents simulationTimer As New System.Windows.Forms.Timer

    ''' <summary> Lets the strip chart plot while calibrating whatever its channels. </summary>
    Private allowStripChartingWhenCalibratingToolStripMenuItem As New System.Windows.Forms.ToolStripMenuItem

#End Region

#Region " SRE RESULTS "

    ''' <summary> Clears the live and final SRE text fields. </summary>
    Private Sub clearSreScreenData()

        Me.currentSreLabel.Text = String.Empty
        Me.currentNegativeSreLabel.Text = String.Empty

        For index As Integer = 0 To 9
            Me.segmentSreLabel(index).Text = String.Empty
        Next

        Me.srePercentLabel.Text = String.Empty
        Me.sreDPLabel.Text = String.Empty
        Me.sreFlowLabel.Text = String.Empty
        Me.annualSreFlowLabel.Text = String.Empty
        Me.annualSreCostLabel.Text = String.Empty
        Me.peakFrequencyLabel.Text = String.Empty
        Me.peakAmplitudeLabel.Text = String.Empty

    End Sub

    ''' <summary>
    ''' Shows the final frames of the test's protocol and fills them with the test's results.
    ''' </summary>
    Private Sub displayAnnualData()

        Me.prepareFinalResultFrames(Gopher.Test.Protocol, Gopher.Test.HasViableAnnualData)

        If Gopher.Test.Protocol.MeasuresSre Then
            With Gopher.Test.DirectMountSensor
                For index As Integer = 0 To Math.Min(.SreSegmentCount, 10) - 1
                    Me.segmentSreLabel(index).Text = .SegmentSreCaption(index)
                Next
                Me.srePercentLabel.Text = .PercentSreCaption
                Me.sreDPLabel.Text = .AveragedDPCaption
                Me.sreFlowLabel.Text = .AverageFlowCaption
                Me.annualSreFlowLabel.Text = .AnnualSreFlowCaption
                Me.annualSreCostLabel.Text = .AnnualSreCostCaption
                Me.peakFrequencyLabel.Text = .Spectrum.PeakFrequencyCaption
                Me.peakAmplitudeLabel.Text = .Spectrum.PeakAmplitudeCaption
            End With
            ' the final (scaled) spectrum, as a retrieved file shows it
            Gopher.SpectrumChart.UpdateData()
            Me.SpectrumChartPanel.Invalidate()
        End If

        If Gopher.Test.Protocol.MeasuresGle Then
            Me.directMountDPLabel.Text = Gopher.Test.DirectMountSensor.AveragedDPCaption
            Me.directMountFlowLabel.Text = Gopher.Test.DirectMountSensor.AverageFlowCaption
            Me.remoteMountDPLabel.Text = Gopher.Test.RemoteMountSensor.AveragedDPCaption
            Me.remoteMountFlowLabel.Text = Gopher.Test.RemoteMountSensor.AverageFlowCaption
            Me.gleDPLabel.Text = Gopher.Test.AverageGleDPCaption
            Me.gleFlowLabel.Text = Gopher.Test.AverageGleFlowCaption
            Me.glePercentLabel.Text = Gopher.Test.PercentGleCaption
            Me.gleCostLabel.Text = Gopher.Test.AnnualGleCostCaption
            Me.annualGleFlowLabel.Text = Gopher.Test.AnnualGleFlowCaption
        End If

    End Sub

    ''' <summary>
    ''' After each epoch of the direct mount sensor in an SRE test, shows the epoch SRE, the duration
    ''' of negative DP and the current segment's SRE, and redraws the scope and spectrum charts.
    ''' </summary>
    Private Sub dpSensor_EpochDone(ByVal sender As Object, ByVal e As System.EventArgs)

        If sender IsNot Gopher.Test.DirectMountSensor OrElse Not Gopher.Test.Protocol.MeasuresSre Then Return

        With Gopher.Test.DirectMountSensor
            Me.currentSreLabel.Text = .PercentEpochSreCaption
            Me.currentNegativeSreLabel.Text = .NegativeMeasurandDurationCaption
            If .CurrentSreSegmentIndex < 10 Then
                Me.segmentSreLabel(.CurrentSreSegmentIndex).Text = .SegmentSreCaption(.CurrentSreSegmentIndex)
            End If
        End With

        Gopher.ScopeChart.UpdateData()
        Me.scopeChartPanel.Invalidate()
        Gopher.SpectrumChart.UpdateData()
        Me.SpectrumChartPanel.Invalidate()

    End Sub

#End Region

End Class

Partial Public Class Chart
    Inherits mellarex.Sre.BaseClass

#Region " CONSTRUCTION and CLEANUP "

    ''' <summary>
    ''' Field initializers (the four axis limits at 0 without auto scale, the context menu and
    ''' the properties menu item) run right after this base call. Titles and kind-specific
    ''' limits stay unset until Kind is assigned, because only the Kind setter calls
    ''' SetDefaults.
    ''' </summary>
    Public Sub New(ByVal instanceName As String)
        MyBase.New(instanceName)
    End Sub

    ''' <summary>
    ''' Sentinel so a second Dispose call skips the member release block, while the Finally
    ''' below still forwards every call to the base class.
    ''' </summary>
    Private disposed As Boolean

    ''' <summary> Disposes of the resources used by the chart. </summary>
    ''' <param name="disposing"> <c>true</c> if disposing; <c>false</c> otherwise. </param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        ' Try/Finally makes sure MyBase.Dispose runs even if releasing one of the members
        ' below throws.
        Try

            ' Chart determines whether self is disposed; it may be disposed already by 
            ' other calling codes.
            If Not Me.disposed Then

                ' Managed members are touched only when called with disposing True; a False
                ' call just sets the sentinel and forwards to the base.
                If disposing Then ' if disposing:

                    ' release managed resources here

                    If Me.chartContextMenu IsNot Nothing Then
                        ' Each member is set to Nothing after disposal so that the IsNot
                        ' Nothing checks skip it if this block is ever reached again.
                        Me.chartContextMenu.Dispose()
                        Me.chartContextMenu = Nothing
                    End If
                    If Me.propertiesMenuItem IsNot Nothing Then
                        ' The handler is detached with the same AddressOf target used in
                        ' CreateChartContextMenu, so the menu item no longer holds a delegate
                        ' back to this chart.
                        RemoveHandler Me.propertiesMenuItem.Click, AddressOf Me.chartContextMenuProperties_Click
                        Me.propertiesMenuItem.Dispose()
                        Me.propertiesMenuItem = Nothing
                    End If
                    If Me.printMenuItem IsNot Nothing Then
                        ' Mirrors the AddHandler in CreateChartContextMenu; printMenuItem
                        ' stays Nothing until that method has run, which the check above
                        ' covers.
                        RemoveHandler Me.printMenuItem.Click, AddressOf Me.OnPrintMenuItem
                        Me.printMenuItem.Dispose()
                        Me.printMenuItem = Nothing
                    End If
                    ' printDoc exists only after a print has been started, because printChart
                    ' creates a new PrintDocument for each print.
                    If Me.printDoc IsNot Nothing Then
                        Me.printDoc.Dispose()
                        Me.printDoc = Nothing
                    End If

                    ' have to set these to nothing so that new one can be applied
                    Me._abscissaMin = Nothing
                    Me._abscissaMax = Nothing
                    Me._ordinateMin = Nothing
                    Me._ordinateMax = Nothing

                    ' release the form to free managed resources.
                    If ChartProperties.Instantiated Then
                        ' ChartProperties is reached through a shared default instance, so
                        ' this disposes the one dialog every chart uses. Instantiated is
                        ' checked first so a chart whose dialog never opened does not go
                        ' through DefInstance just to dispose it.
                        ChartProperties.DefInstance.Dispose()
                    End If

                    ' Finalization is suppressed only on the disposing path.
                    GC.SuppressFinalize(Me)

                End If

                ' release unmanaged-only resources.

                ' set the sentinel indicating that the class was disposed.
                Me.disposed = True

            End If

        Finally

            ' Invoke the base class dispose method
            MyBase.Dispose(disposing)

        End Try

    End Sub

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' INI key names for the four limits; each also gets a companion flag key from
    ''' autoRangeSettingsName, for example "Low Abscissa Auto Range".
    ''' </summary>
    Private Const minAbscissaSettingName As String = "Low Abscissa"
    Private Const maxAbscissaSettingName As String = "High Abscissa"
    Private Const minOrdinateSettingName As String = "Low Ordinate"
    Private Const maxOrdinateSettingName As String = "High Ordinate"

    ''' <summary>
    ''' Points the scriber at a section named after the chart kind, for example "DP Chart" when
    ''' Kind is DP. Every read and write calls this first because SectionName is state on a
    ''' scriber shared with other callers.
    ''' </summary>
    Private Sub applySectionName(ByVal iniscriber As mellarex.Configuration.IniSettings.Scriber)
        iniscriber.SectionName = String.Format(Gopher.CultureInfo, "{0} Chart", _
           Me._kind.ToString(Gopher.CultureInfo))
    End Sub

    ''' <summary>
    ''' Appends " Auto Range" to a limit's key, so "High Ordinate" yields "High Ordinate Auto
    ''' Range", the key holding that limit's auto-scale flag.
    ''' </summary>
    Private Shared Function autoRangeSettingsName(ByVal settingsName As String) As String
        Return String.Format(Gopher.CultureInfo, "{0} Auto Range", settingsName)
    End Function

    ''' <summary> Reads the metafile settings. </summary>
    ''' <param name="iniScriber"> The <see cref="mellarex.Configuration.IniSettings.Scriber">reader</see> 
    '''   for reading the application settings. </param>
    Public Sub ReadMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' A Nothing scriber is rejected before any state is touched.
        If iniScriber Is Nothing Then Throw New ArgumentNullException("iniScriber")

        ' The section must be set before any SettingName, so each key below resolves inside
        ' this chart's section.
        applySectionName(iniScriber)

        Dim settingName As String
        Dim silentAutoScale As Boolean

        Dim silentValue As Double

        Dim autoRangeName As String

        ' Each limit is read as a pair. DefaultValue is first set to the value held in memory,
        ' so a missing key reads back the current limit, and the same is then done for the
        ' auto-scale flag. Both are converted with the application culture.
        settingName = Chart.minAbscissaSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.DefaultValue = Me._abscissaMin.Value
        iniScriber.SettingName = settingName
        silentValue = Convert.ToDouble(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me._abscissaMin.AutoScale
        iniScriber.SettingName = autoRangeName
        silentAutoScale = Convert.ToBoolean(iniScriber.SettingValue, Gopher.CultureInfo)
        ' Assigned through the property rather than the field, so a value that differs from
        ' the current one raises the changed flags. This setter also moves AbscissaLow to the
        ' new minimum.
        Me.AbscissaMin = New mellarex.Drawing.AutoValueR(silentValue, silentAutoScale)

        settingName = Chart.maxAbscissaSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.DefaultValue = Me._abscissaMax.Value
        iniScriber.SettingName = settingName
        silentValue = Convert.ToDouble(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me._abscissaMax.AutoScale
        iniScriber.SettingName = autoRangeName
        silentAutoScale = Convert.ToBoolean(iniScriber.SettingValue, Gopher.CultureInfo)
        ' The maximum is assigned through its property in the same way; an equal value leaves
        ' the flags as they were.
        Me.AbscissaMax = New mellarex.Drawing.AutoValueR(silentValue, silentAutoScale)

        settingName = Chart.minOrdinateSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.DefaultValue = Me._ordinateMin.Value
        iniScriber.SettingName = settingName
        silentValue = Convert.ToDouble(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me._ordinateMin.AutoScale
        iniScriber.SettingName = autoRangeName
        silentAutoScale = Convert.ToBoolean(iniScriber.SettingValue, Gopher.CultureInfo)
        ' Ordinate limits follow the same pattern and raise OrdinateChanged, which makes the
        ' next RescaleIfChanged push them to the axis.
        Me.OrdinateMin = New mellarex.Drawing.AutoValueR(silentValue, silentAutoScale)

        settingName = Chart.maxOrdinateSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.DefaultValue = Me._ordinateMax.Value
        iniScriber.SettingName = settingName
        silentValue = Convert.ToDouble(iniScriber.SettingValue, Gopher.CultureInfo)
        iniScriber.DefaultValue = Me._ordinateMax.AutoScale
        iniScriber.SettingName = autoRangeName
        silentAutoScale = Convert.ToBoolean(iniScriber.SettingValue, Gopher.CultureInfo)
        Me.OrdinateMax = New mellarex.Drawing.AutoValueR(silentValue, silentAutoScale)

        ' Only the metafile flag is cleared. _settingsChanged stays set when any limit read
        ' differs from memory.
        Me._metafileSettingsChanged = False

    End Sub

    ''' <summary> Reads the application settings. </summary>
    ''' <param name="iniScriber"> The <see cref="mellarex.Configuration.IniSettings.Scriber">reader</see> 
    '''   for reading the application settings. </param>
    Public Sub ReadSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' The scriber is checked here as well as in each method called below.
        If iniScriber Is Nothing Then
            Throw New ArgumentNullException("iniScriber")
        End If

        ' read metafile settings
        Me.ReadMetafile(iniScriber)

        ' override legacy setting
        Me.OverrideSettings()
        Me._settingsChanged = True

        ' Write the current settings (fix the settings file to set missing settings or otherwise reflect
        ' the decisions made above; Otherwise, the next time the settings are read, the metafile settings
        ' will reflect these numbers.
        Me.WriteSettings(iniScriber)

    End Sub

    ''' <summary> Writes the metafile settings. </summary>
    ''' <param name="iniScriber"> The <see cref="mellarex.Configuration.IniSettings.Scriber">writer</see> 
    '''   configuration file. </param>
    Public Sub WriteMetafile(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' A Nothing scriber is rejected before the section name is changed.
        If iniScriber Is Nothing Then
            Throw New ArgumentNullException("iniScriber")
        End If

        ' The section is applied first so that all eight keys land in this chart's section.
        Me.applySectionName(iniScriber)

        Dim settingName As String
        Dim autoRangeName As String

        ' For each limit, the value key is written and then its auto-scale key. The minima are
        ' written before the maxima, but each key is independent, so the order does not change
        ' the file contents.
        settingName = Chart.minAbscissaSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.SettingName = settingName
        iniScriber.SettingValue = Me._abscissaMin.Value
        iniScriber.SettingName = autoRangeName
        iniScriber.SettingValue = Me._abscissaMin.AutoScale

        settingName = Chart.minOrdinateSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.SettingName = settingName
        iniScriber.SettingValue = Me._ordinateMin.Value
        iniScriber.SettingName = autoRangeName
        iniScriber.SettingValue = Me._ordinateMin.AutoScale

        settingName = Chart.maxAbscissaSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.SettingName = settingName
        iniScriber.SettingValue = Me._abscissaMax.Value
        iniScriber.SettingName = autoRangeName
        iniScriber.SettingValue = Me._abscissaMax.AutoScale

        settingName = Chart.maxOrdinateSettingName
        autoRangeName = Chart.autoRangeSettingsName(settingName)
        iniScriber.SettingName = settingName
        iniScriber.SettingValue = Me._ordinateMax.Value
        iniScriber.SettingName = autoRangeName
        iniScriber.SettingValue = Me._ordinateMax.AutoScale

        ' Only the metafile flag is cleared here; _settingsChanged is cleared by WriteSettings
        ' after it calls this method.
        Me._metafileSettingsChanged = False

    End Sub

    ''' <summary> Write modified settings to the configuration file. </summary>
    ''' <param name="iniScriber"> The <see cref="mellarex.Configuration.IniSettings.Scriber">writer</see> 
    '''   configuration file. </param>
    Public Sub WriteSettings(ByVal iniScriber As mellarex.Configuration.IniSettings.Scriber)

        ' Rejects a Nothing scriber, even when there would be nothing to write.
        If iniScriber Is Nothing Then
            Throw New ArgumentNullException("iniScriber")
        End If

        ' Writes only when a limit setter or ReadSettings has raised the flag since the last
        ' write; SetDefaults and OverrideSettings assign the fields directly and never raise it.
        If Me.SettingsChanged Then

            ' save the metafile settings
            Me.WriteMetafile(iniScriber)

            ' The section is set again after writing so that the scriber is left pointed at
            ' this chart's section whichever branch runs.
            Me.applySectionName(iniScriber)

            ' This is the only place that clears _settingsChanged.
            Me._settingsChanged = False

        Else

            ' With nothing to write, the scriber is still left on this chart's section, so
            ' callers find it in the same state as after a write.
            Me.applySectionName(iniScriber)


        End If

    End Sub

    ''' <summary>
    ''' Read by ReadLegacyVariants; when True, the legacy keys are ignored.
    ''' </summary>
    Private _usingMetadata As Boolean
    ''' <summary> Gets or sets Usingmetadata flag. </summary>
    ''' <value> <c>usingmetadata</c>True if using meta data; otherwise, <c>False</c>. </value>
    Public Property UsingMetadata() As Boolean
        Get
            Return _usingMetadata
        End Get
        Set(ByVal value As Boolean)
            _usingMetadata = value
        End Set
    End Property
    ''' <summary> Reads legacy variants if not using meta data. </summary>
    ''' <param name="ini">  Reference to a scriber. </param>
    ''' <returns> <c>True</c> if success, <c>False</c> if failed. </returns>
    Public Function ReadLegacyVariants(ByVal ini As mellarex.Configuration.IniSettings.Scriber) As Boolean
        ' because of legacy and to allow compatibility, we allow unit conversion overriding the settings of 
        ' any older settings files. We do this by setting the Bottom and Top of the Average chart from the metafile
        ' defaults.
        ' overriding the meta file defaults is done in the OverrideSettings() method.

        If Not Me.UsingMetadata Then
            ' The null check sits inside the If, so with UsingMetadata True a Nothing scriber
            ' is accepted and True is still returned.
            If ini Is Nothing Then
                Throw New ArgumentNullException("ini")
            End If
            ' The section is not set here, so the legacy keys are read from whatever section
            ' the scriber already holds, for example this chart's section after ReadSettings.
            Dim silentValue As Double

            ' The legacy "Low" and "High" keys replace only the ordinate values; a missing key
            ' reads back the current value, and the existing auto-scale flag is kept.
            ini.DefaultValue = Me._ordinateMin.Value
            ini.SettingName = "Low" ' <- legacy setting name
            silentValue = Convert.ToDouble(ini.SettingValue, Gopher.CultureInfo)
            ' Assigned through the property, so a changed value raises OrdinateChanged and the
            ' settings flags.
            Me.OrdinateMin = New mellarex.Drawing.AutoValueR(silentValue, Me.OrdinateMin.AutoScale)
            ini.DefaultValue = Me._ordinateMax.Value
            ini.SettingName = "High" ' <- legacy setting name
            silentValue = Convert.ToDouble(ini.SettingValue, Gopher.CultureInfo)
            Me.OrdinateMax = New mellarex.Drawing.AutoValueR(silentValue, Me.OrdinateMax.AutoScale)

            ' Clears the metafile flag, but _settingsChanged stays set if a legacy value
            ' differed, so a later WriteSettings stores it under the new key names.
            Me._metafileSettingsChanged = False

        End If

        ' The shown code returns True on every path.
        Return True

    End Function

    ''' <summary> Values holding the abscissa. </summary>
    Private _abscissaValues() As Double
    ''' <summary> Returns the abscissa values. </summary>
    Public Function AbscissaValues() As Double()
        ' Returns the array held by the chart itself, not a copy, so changing its elements
        ' changes the plotted abscissa. It is Nothing until MakeAbscissa has run.
        Return Me._abscissaValues
    End Function

    Private _abscissaTitle As String
    ''' <summary> Abscissa Title of the chart. </summary>
    Public Property AbscissaTitle() As String
        Get
            Return _abscissaTitle
        End Get
        Set(ByVal value As String)
            _abscissaTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Raised by the AbscissaMin and AbscissaMax setters. Unlike the ordinate flag, Rescale
    ''' leaves this one set; it is cleared only by a caller through the setter below.
    ''' </summary>
    Private _abscissaChanged As Boolean
    ''' <summary> Returns the modified condition. </summary>
    Public Property AbscissaChanged() As Boolean
        Get
            Return Me._abscissaChanged
        End Get
        Set(ByVal value As Boolean)
            Me._abscissaChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Start of the generated abscissa. The AbscissaMin setter resets it to the new minimum,
    ''' and SetDefaults and OverrideSettings raise it to at least 1 for Spectrum.
    ''' </summary>
    Private _abscissaLow As Double
    ''' <summary> The current abscissa low value which could be higher than the axis minimum. 
    ''' </summary>
    Public Property AbscissaLow() As Double
        Get
            Return _abscissaLow
        End Get
        Set(ByVal value As Double)
            _abscissaLow = value
        End Set
    End Property

    ''' <summary>
    ''' The initializer starts at 0 without auto scale; SetDefaults replaces it once Kind is
    ''' assigned.
    ''' </summary>
    Private _abscissaMax As New mellarex.Drawing.AutoValueR(0, False)
    ''' <summary> Maximum abscissa. </summary>
    Public Property AbscissaMax() As mellarex.Drawing.AutoValueR
        Get
            Return Me._abscissaMax
        End Get
        Set(ByVal value As mellarex.Drawing.AutoValueR)
            ' Equals keeps an identical value from raising the changed flags, so re-reading an
            ' unchanged file does not trigger a write or a rescale.
            If Not Me._abscissaMax.Equals(value) Then
                Me._abscissaMax = value
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
                Me._abscissaChanged = True
            End If
        End Set
    End Property


    Private _abscissaMin As New mellarex.Drawing.AutoValueR(0, False)
    ''' <summary> Minimum Abscissa. </summary>
    Public Property AbscissaMin() As mellarex.Drawing.AutoValueR
        Get
            Return Me._abscissaMin
        End Get
        Set(ByVal value As mellarex.Drawing.AutoValueR)
            ' Nothing is rejected before the Equals call on the current field.
            If value Is Nothing Then
                Throw New ArgumentNullException("value")
            ElseIf Not Me._abscissaMin.Equals(value) Then
                Me._abscissaMin = value
                ' Moving the minimum also moves the generation start, so the next MakeAbscissa
                ' begins at the new minimum.
                Me._abscissaLow = value.Value
                Me._abscissaChanged = True
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Private _chartTitle As String
    ''' <summary> Title of the chart. </summary>
    Public Property ChartTitle() As String
        Get
            Return _chartTitle
        End Get
        Set(ByVal value As String)
            _chartTitle = value
        End Set
    End Property

    Private _curveTitle As String
    ''' <summary> Title of the curve. </summary>
    Public Property CurveTitle() As String
        Get
            Return _curveTitle
        End Get
        Set(ByVal value As String)
            _curveTitle = value
        End Set
    End Property

    Private _dataSize As System.Drawing.SizeF
    ''' <summary> the data array size. </summary>
    Public ReadOnly Property DataSize() As System.Drawing.SizeF
        Get
            Return _dataSize
        End Get
    End Property

    Private _elementCount As Integer
    ''' <summary> the number of data elements. </summary>
    Public ReadOnly Property ElementCount() As Integer
        Get
            Return Me._elementCount
        End Get
    End Property

    ''' <summary>
    ''' The Kind setter drives SetDefaults, so the titles and all four limits depend on it.
    ''' </summary>
    Private _kind As ChartKind
    ''' <summary> Gets or sets the kind of this <c>Chart</c>. </summary>
    Public Property Kind() As ChartKind
        Get
            Return _kind
        End Get
        Set(ByVal value As ChartKind)
            ' Every assignment, even of the same kind, calls SetDefaults and overwrites titles
            ' and limits with the defaults. Kind therefore has to be set before ReadSettings,
            ' or the values read from the file are lost.
            _kind = value
            Me.SetDefaults()
        End Set
    End Property

    ''' <summary> Build the abscissa intervals. </summary>
    ''' <exception cref="Exception"> when increment must be greater than 1. </exception>
    ''' <param name="abscissaIncrement"> Increment of the Abscissa. </param>
    Public Sub MakeAbscissa(ByVal abscissaIncrement As Single)
        ' Count = floor((max - low) / increment) + 1. For Spectrum with low 1, max 100 and
        ' increment 2 this gives floor(99 / 2) + 1 = 50. The overload below then respaces the
        ' points so the last one lands exactly on max.
        Me._elementCount = CInt(Math.Floor((Me._abscissaMax.Value - Me._abscissaLow) / abscissaIncrement)) + 1
        Me.MakeAbscissa(Me._elementCount)
    End Sub

    ''' <summary> Build the abscissa intervals. </summary>
    ''' <exception cref="Exception"> when increment must be greater than 1. </exception>
    ''' <param name="elementCount"> The number of elements to generate. </param>
    Public Sub MakeAbscissa(ByVal elementCount As Integer)
        ' At least two elements are needed because the spacing divides by elementCount - 1.
        ' When max equals low, the Single overload yields 1 and ends up here.
        If elementCount <= 1 Then
            Throw New ArgumentOutOfRangeException("elementCount", elementCount, "Must be greater than 1")
        End If
        ' ElementCount follows the last call of either overload.
        Me._elementCount = elementCount
        ' Recomputed from the count rather than taken from the caller. With low 1, max 100 and
        ' 50 elements the spacing is 99 / 49, about 2.0204, not the 2 requested. It is held as
        ' a Single, so the values carry Single precision.
        Dim abscissaIncrement As Single = CSng((Me.AbscissaMax.Value - Me._abscissaLow) / (elementCount - 1))
        ' ReDim allocates a new array on each call, so an array obtained earlier from
        ' AbscissaValues keeps its old values.
        ReDim Me._abscissaValues(elementCount - 1)
        ' Each value is computed as low + i * increment rather than by repeated addition, so
        ' rounding does not build up along the axis. With low 0, max 1000 and 5 elements this
        ' gives 0, 250, 500, 750, 1000.
        For i As Integer = 0 To elementCount - 1
            Me._abscissaValues(i) = Me._abscissaLow + i * abscissaIncrement
        Next i
    End Sub

    ''' <summary>
    ''' Raised by the ordinate setters and cleared by Rescale, so RescaleIfChanged applies each
    ''' ordinate change once.
    ''' </summary>
    Private _ordinateChanged As Boolean
    ''' <summary> True if ordinate changed flag. </summary>
    Public Property OrdinateChanged() As Boolean
        Get
            Return Me._ordinateChanged
        End Get
        Set(ByVal value As Boolean)
            Me._ordinateChanged = value
        End Set
    End Property

    Private _ordinateMax As New mellarex.Drawing.AutoValueR(0, False)
    ''' <summary> Maximum ordinate. </summary>
    Public Property OrdinateMax() As mellarex.Drawing.AutoValueR
        Get
            Return Me._ordinateMax
        End Get
        Set(ByVal value As mellarex.Drawing.AutoValueR)
            ' As with the abscissa, Equals keeps an unchanged value from raising the flags.
            If Not Me._ordinateMax.Equals(value) Then
                Me._ordinateMax = value
                Me._ordinateChanged = True
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Private _ordinateMin As New mellarex.Drawing.AutoValueR(0, False)
    ''' <summary> Minimum ordinate. </summary>
    Public Property OrdinateMin() As mellarex.Drawing.AutoValueR
        Get
            Return Me._ordinateMin
        End Get
        Set(ByVal value As mellarex.Drawing.AutoValueR)
            ' Same comparison as the maximum; a new value sets OrdinateChanged so the next
            ' RescaleIfChanged pushes it to the axis.
            If Not Me._ordinateMin.Equals(value) Then
                Me._ordinateMin = value
                Me._ordinateChanged = True
                Me._metafileSettingsChanged = True
                Me._settingsChanged = True
            End If
        End Set
    End Property

    Private _ordinateTitle As String
    ''' <summary> Ordinate Title. </summary>
    Public Property OrdinateTitle() As String
        Get
            Return _ordinateTitle
        End Get
        Set(ByVal value As String)
            _ordinateTitle = value
        End Set
    End Property

    Private _ordinateRange As RangeF
    ''' <summary> the range associated with the ordinate axis. </summary>
    Public ReadOnly Property OrdinateRange() As RangeF
        Get
            Return Me._ordinateRange
        End Get
    End Property

    ''' <summary> Override auto settings. </summary>
    Public Sub OverrideSettings()

        ' initialize the Minimums regardless of the kind of Chart

        Select Case Me._kind
            ' Applied after the file is read. Assigning the fields directly bypasses the
            ' setters, so none of the changed flags are raised and AbscissaLow is not touched
            ' by a setter; it is recomputed in the next Select. Every override turns auto
            ' scale off.
            Case ChartKind.DP
                ' minima common to all charts although DP charts start at time 0, whereas gles
                ' and PDensity charts end at 0.
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Gle
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Spectrum
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Scope
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
        End Select

        ' Recomputes the generation start from the forced minimum, since bypassing AbscissaMin
        ' leaves AbscissaLow unchanged.
        Select Case Me._kind
            Case ChartKind.DP
                Me._abscissaLow = Me._abscissaMin.Value
            Case ChartKind.Gle
                Me._abscissaLow = Me._abscissaMin.Value
            Case ChartKind.Spectrum
                ' Spectrum starts at no less than 1. A minimum of 0 gives a low of 1, so the
                ' first frequency plotted is 1 Hz.
                Me._abscissaLow = Math.Max(1, Me._abscissaMin.Value)
            Case ChartKind.Scope
                Me._abscissaLow = Me._abscissaMin.Value
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                ' DP and GLE averages span the whole test, so their abscissa end is forced to
                ' the test duration, whatever the file held.
                Me._abscissaMax = New mellarex.Drawing.AutoValueR(Gopher.Test.Duration, False)
            Case ChartKind.Gle
                Me._abscissaMax = New mellarex.Drawing.AutoValueR(Gopher.Test.Duration, False)
            ' Spectrum and Scope keep the abscissa maximum read from the file.
            Case ChartKind.Spectrum
            Case ChartKind.Scope
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                ' DP and Scope ordinates are forced from 0 to the sensor's user high pressure,
                ' which is read at the moment this runs.
                Me._ordinateMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Gle
                ' the axis remains at auto scale
            Case ChartKind.Spectrum
            Case ChartKind.Scope
                Me._ordinateMin = New mellarex.Drawing.AutoValueR(0, False)
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                ' A later change to UserHighPressure reaches the chart only when
                ' OverrideSettings or SetDefaults runs again.
                Me._ordinateMax = New mellarex.Drawing.AutoValueR(Gopher.Test.DirectMountSensor.UserHighPressure, False)
            Case ChartKind.Gle
                ' the axis remains at auto scale
            Case ChartKind.Spectrum
            Case ChartKind.Scope
                Me._ordinateMax = New mellarex.Drawing.AutoValueR(Gopher.Test.DirectMountSensor.UserHighPressure, False)
        End Select

    End Sub

    ''' <summary> Set defaults. </summary>
    Public Sub SetDefaults()

        ' Titles are stored in fields and used only by CreateChart, so changing Kind after the
        ' chart is created does not retitle the pane. ChartKind.None matches no Case here, so
        ' the earlier values are kept.
        Select Case Me._kind
            Case ChartKind.DP
                Me._abscissaTitle = "Time, Seconds"
                Me._ordinateTitle = "DP, InH2O"
                Me._chartTitle = "Direct Mount Average DP"
                Me._curveTitle = "DP"
            Case ChartKind.Gle
                Me._abscissaTitle = "Time, Seconds"
                Me._ordinateTitle = "GLE, InH2O"
                Me._chartTitle = "Average Gauge Line Error"
                Me._curveTitle = "GLE"
            Case ChartKind.Spectrum
                Me._abscissaTitle = "Frequency, Hz"
                Me._ordinateTitle = "DP, InH2O"
                Me._chartTitle = "DP Spectrum"
                Me._curveTitle = "Densities"
            Case ChartKind.Scope
                Me._abscissaTitle = "Time, milliseconds"
                Me._ordinateTitle = "DP, InH2O"
                Me._chartTitle = "DP Signal"
                Me._curveTitle = "DP"
        End Select

        ' initialize the Minimums regardless of the kind of Chart

        Select Case Me._kind
            ' All kinds start their abscissa minimum at 0; the values here are defaults that
            ' ReadMetafile may replace.
            Case ChartKind.DP
                ' minima common to all charts although DP charts start at time 0, whereas gles
                ' and PDensity charts end at 0.
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Gle
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Spectrum
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Scope
                Me._abscissaMin = New mellarex.Drawing.AutoValueR(0, False)
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                Me._abscissaLow = Me._abscissaMin.Value
            Case ChartKind.Gle
                Me._abscissaLow = Me._abscissaMin.Value
            Case ChartKind.Spectrum
                ' As in OverrideSettings, the Spectrum start is at least 1, so with a default
                ' maximum of 100 the spectrum spans 1 to 100 Hz.
                Me._abscissaLow = Math.Max(1, Me._abscissaMin.Value)
            Case ChartKind.Scope
                Me._abscissaLow = Me._abscissaMin.Value
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                ' Default abscissa ends: 105 s for DP and GLE, 100 Hz for Spectrum and 1000 ms
                ' for Scope, matching the axis titles set above.
                Me._abscissaMax = New mellarex.Drawing.AutoValueR(105, False)
            Case ChartKind.Gle
                Me._abscissaMax = New mellarex.Drawing.AutoValueR(105, False)
            Case ChartKind.Spectrum
                Me._abscissaMax = New mellarex.Drawing.AutoValueR(100, False)
            Case ChartKind.Scope
                Me._abscissaMax = New mellarex.Drawing.AutoValueR(1000, False)
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                Me._ordinateMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Gle
                ' GLE defaults to a symmetric range of -2 to 2 InH2O, since gauge line error
                ' can be negative.
                Me._ordinateMin = New mellarex.Drawing.AutoValueR(-2, False)
            Case ChartKind.Spectrum
                Me._ordinateMin = New mellarex.Drawing.AutoValueR(0, False)
            Case ChartKind.Scope
                Me._ordinateMin = New mellarex.Drawing.AutoValueR(0, False)
        End Select

        Select Case Me._kind
            Case ChartKind.DP
                ' DP and Scope read the sensor's user high pressure when SetDefaults runs, so
                ' the default depends on the sensor configuration at the time Kind is
                ' assigned.
                Me._ordinateMax = New mellarex.Drawing.AutoValueR(Gopher.Test.DirectMountSensor.UserHighPressure, False)
            Case ChartKind.Gle
                Me._ordinateMax = New mellarex.Drawing.AutoValueR(2, False)
            Case ChartKind.Spectrum
                Me._ordinateMax = New mellarex.Drawing.AutoValueR(10, False)
            Case ChartKind.Scope
                Me._ordinateMax = New mellarex.Drawing.AutoValueR(Gopher.Test.DirectMountSensor.UserHighPressure, False)
        End Select

    End Sub

    ''' <summary>
    ''' Cleared by ReadMetafile, WriteMetafile and ReadLegacyVariants; raised by the four limit
    ''' setters.
    ''' </summary>
    Private _metafileSettingsChanged As Boolean
    ''' <summary> true if metafile settings changed. </summary>
    Public ReadOnly Property MetafileSettingsChanged() As Boolean
        Get
            Return Me._metafileSettingsChanged
        End Get
    End Property

    ''' <summary>
    ''' Raised by the limit setters and cleared only by WriteSettings, so it means a change has
    ''' not yet been saved.
    ''' </summary>
    Private _settingsChanged As Boolean
    ''' <summary> true if settings changed. </summary>
    Public ReadOnly Property SettingsChanged() As Boolean
        Get
            Return Me._settingsChanged
        End Get
    End Property

    ''' <summary>
    ''' Taken from the control in CreateChart; Rescale and printing use it, so they need
    ''' CreateChart to have run first.
    ''' </summary>
    Private _chartPane As mellarex.Drawing.ChartPane

    Public Property ChartPane() As mellarex.Drawing.ChartPane
        Get
            Return _chartPane
        End Get
        Set(ByVal value As mellarex.Drawing.ChartPane)
            _chartPane = value
        End Set
    End Property

    ''' <summary> Creates the chart. </summary>
    ''' <exception cref="Exception"> when pane is not instantiated. </exception>
    ''' <param name="control"> Control holding the pane in which to create the chart. </param>
    Public Sub CreateChart(ByVal control As mellarex.Drawing.ChartControl)

        ' The control is checked before its pane is read.
        If control Is Nothing Then
            Throw New ArgumentNullException("control")
        End If

        ' The pane is taken from the control, and the title and axis captions are copied from
        ' the fields at this point, so Kind must already be set.
        Me._chartPane = control.ChartPane

        Me._chartPane.Title.Caption = Me._chartTitle
        Me._chartPane.Title.Visible = True

        ' no legend
        Me._chartPane.Legend.Visible = False
        ' gray covered area 
        Me._chartPane.AxisFrame.FillColor = System.Drawing.Color.WhiteSmoke

        ' The ordinate axis is linear, with a dark gray grid drawn over the whitesmoke frame.
        Me._ordinateAxis = Me._chartPane.AddAxis(Me._ordinateTitle, mellarex.Drawing.Axis.AxisType.Y)
        Me._ordinateAxis.CoordinateScale = New mellarex.Drawing.CoordinateScale(mellarex.Drawing.CoordinateScaleType.Linear)
        Me._ordinateAxis.Visible = True
        Me._ordinateAxis.Title.Visible = True
        Me._ordinateAxis.Grid.Visible = True
        Me._ordinateAxis.Grid.LineColor = System.Drawing.Color.DarkGray
        Me._ordinateAxis.TickLabels.Visible = True
        Me._ordinateAxis.TickLabels.DecimalPlaces = New mellarex.Drawing.AutoValue(0, True)

        ' The abscissa axis also shows major and minor ticks; the ordinate axis above sets
        ' neither.
        Me._abscissaAxis = Me._chartPane.AddAxis(Me._abscissaTitle, mellarex.Drawing.Axis.AxisType.X)
        Me._abscissaAxis.CoordinateScale = New mellarex.Drawing.CoordinateScale(mellarex.Drawing.CoordinateScaleType.Linear)
        Me._abscissaAxis.Visible = True
        Me._abscissaAxis.Title.Visible = True
        Me._abscissaAxis.Grid.Visible = True
        Me._abscissaAxis.Grid.LineColor = System.Drawing.Color.DarkGray
        Me._abscissaAxis.MajorTick.Visible = True
        Me._abscissaAxis.MinorTick.Visible = True
        Me._abscissaAxis.TickLabels.Visible = True
        Me._abscissaAxis.TickLabels.DecimalPlaces = New mellarex.Drawing.AutoValue(1, True)

        ' The single curve is bound to the two axes just created, so Rescale's limits and
        ' UpdateData's points both go through these fields.
        Me._curve = Me._chartPane.AddCurve(mellarex.Drawing.Curve.CurveType.XY, Me._curveTitle, Me._abscissaAxis, Me._ordinateAxis)
        Me._curve.Cord.LineColor = System.Drawing.Color.Red
        ' this updates the curve kind of the super
        Me._curve.Cord.Type = mellarex.Drawing.Cord.CordType.Linear
        Me._curve.Cord.LineWidth = 1.0F
        ' this updates the symbol kind of the super
        Select Case Me._kind
            Case ChartKind.DP
                Me._curve.Symbol.Shape = mellarex.Drawing.Symbol.ShapeType.Circle
                Me._curve.Symbol.Filled = True
                Me._curve.Symbol.Size = 12
                Me._curve.Symbol.Visible = True
            Case ChartKind.Gle
                Me._curve.Symbol.Shape = mellarex.Drawing.Symbol.ShapeType.Plus
                Me._curve.Symbol.Filled = True
                Me._curve.Symbol.Size = 12
                Me._curve.Symbol.Visible = True
            Case ChartKind.Scope
                Me._curve.Symbol.Visible = False
            Case ChartKind.Spectrum
                Me._curve.Symbol.Visible = False
            Case ChartKind.None
                ' do nothing
        End Select

        ' Applies the current limits at once. Rescale needs the axes and curve created above,
        ' so it must not run before CreateChart.
        Me.Rescale()

    End Sub

    ''' <summary>
    ''' Nothing until CreateChart runs; Rescale and both UpdateData overloads dereference them.
    ''' </summary>
    Private _abscissaAxis As mellarex.Drawing.Axis
    Private _curve As mellarex.Drawing.Curve
    Private _ordinateAxis As mellarex.Drawing.Axis

    ''' <summary> Rescales the graph. </summary>
    Public Sub Rescale()

        ' The whole AutoValueR is handed over, so each axis receives the limit and its
        ' auto-scale flag together.
        Me._ordinateAxis.Max = Me._ordinateMax
        Me._ordinateAxis.Min = Me._ordinateMin
        ' Only the ordinate flag is cleared; AbscissaChanged is left for callers to reset.
        Me._ordinateChanged = False

        Me._abscissaAxis.Max = Me._abscissaMax
        Me._abscissaAxis.Min = Me._abscissaMin

        Select Case Me._kind
            Case ChartKind.DP
                ' Symbol size = clamp(CInt(pane width / abscissa range) - 1, 1, 12). A width
                ' of 600 and a range of 105 give 5.71, which rounds to 6, so the size is 5. A
                ' width of 600 and a range of 1000 give 0.6, which rounds to 1, so the value
                ' is 0, clamped to 1, and the symbol is hidden.
                Dim chartSymbolSize As Single = Math.Max(1, Math.Min(12, (CInt(Me.ChartPane.PaneArea.Width / Me._abscissaAxis.Range) - 1)))
                ' A size of 1 means the points are too dense to mark, so the symbols are
                ' turned off rather than drawn at size 1.
                If chartSymbolSize > 1 Then
                    Me._curve.Symbol.Size = chartSymbolSize
                    Me._curve.Symbol.Visible = True
                Else
                    Me._curve.Symbol.Visible = False
                End If
            Case ChartKind.Gle
                Dim chartSymbolSize As Single = Math.Max(1, Math.Min(12, (CInt(Me.ChartPane.PaneArea.Width / Me._abscissaAxis.Range) - 1)))
                If chartSymbolSize > 1 Then
                    Me._curve.Symbol.Size = chartSymbolSize
                    Me._curve.Symbol.Visible = True
                Else
                    Me._curve.Symbol.Visible = False
                End If
            Case ChartKind.Scope
                Me._curve.Symbol.Visible = False
                ' Scope rebuilds its abscissa with one point per sample, from AbscissaLow to
                ' the maximum (0 to 1000 ms by default). The check keeps MakeAbscissa from
                ' throwing when one sample or none has been taken.
                If Gopher.Test.DirectMountSensor.EpochSampleCount > 1 Then
                    Me.MakeAbscissa(Gopher.Test.DirectMountSensor.EpochSampleCount)
                End If
            Case ChartKind.Spectrum
                Me._curve.Symbol.Visible = False
                ' set the abscissa high value and rescale.
                Me.MakeAbscissa(1 / Gopher.Test.EpochDuration)
            Case ChartKind.None
                ' do nothing
        End Select

        ' The pane rescales only after the axis limits and abscissa above have been updated.
        Me.ChartPane.Rescale()

    End Sub

    ''' <summary> Conditionally rescales the chart if changed. </summary>
    Public Sub RescaleIfChanged()

        ' Besides the change flags, either ordinate limit being on auto scale forces a rescale
        ' on every update, so the ordinate follows each new data set.
        If Me.OrdinateChanged OrElse Me.AbscissaChanged OrElse Me.OrdinateMax.AutoScale OrElse Me.OrdinateMin.AutoScale Then
            Me.Rescale()
        End If

    End Sub

    ''' <summary> Updates the chart data. </summary>
    Public Sub UpdateData()
        ' if EndTimes, DPs, or GLes is nothing, display the error message to the user.

        Select Case Me._kind
            ' Each kind checks its arrays first. A missing or empty array is logged and shown
            ' as a warning, and the early Return also skips RescaleIfChanged.
            Case ChartKind.DP
                If Gopher.Test.DirectMountSensor.EpochEndTimes Is Nothing OrElse Gopher.Test.DirectMountSensor.EpochEndTimes.Length = 0 Then
                    Me.StatusMessage = "Failed updating DP averages chart because the times array is empty."
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return
                End If
                If Gopher.Test.DirectMountSensor.EpochDPAverages Is Nothing OrElse Gopher.Test.DirectMountSensor.EpochDPAverages.Length = 0 Then
                    Me.StatusMessage = "Failed updating DP averages chart because the DP array is empty."
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return
                End If
                ' Averages are plotted against epoch end times, with the current epoch number
                ' passed as the element count for the curve.
                Me.UpdateData(Gopher.Test.DirectMountSensor.EpochEndTimes, Gopher.Test.DirectMountSensor.EpochDPAverages, Gopher.Test.DirectMountSensor.CurrentEpochNumber)
            Case ChartKind.Gle
                If Gopher.Test.DirectMountSensor.EpochEndTimes Is Nothing OrElse Gopher.Test.DirectMountSensor.EpochEndTimes.Length = 0 Then
                    Me.StatusMessage = "Failed updating GLE averages chart because the times array is empty."
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return
                End If
                If Gopher.Test.EpochGleAverages Is Nothing OrElse Gopher.Test.EpochGleAverages.Length = 0 Then
                    Me.StatusMessage = "Failed updating GLE averages chart because the GLE array is empty."
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return
                End If
                ' GLE shares the sensor's end times but takes its averages and epoch number
                ' from Gopher.Test rather than the sensor.
                Me.UpdateData(Gopher.Test.DirectMountSensor.EpochEndTimes, Gopher.Test.EpochGleAverages, Gopher.Test.CurrentEpochNumber)
            Case ChartKind.Scope
                ' The Scope abscissa comes from Rescale; until Rescale has run with more than
                ' one sample, this check fails and the warning is shown.
                If Me._abscissaValues Is Nothing OrElse Me._abscissaValues.Length = 0 Then
                    Me.StatusMessage = "Failed updating DP signal chart because the times array is empty."
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return
                End If
                If Gopher.Test.DirectMountSensor.DPs Is Nothing OrElse Gopher.Test.DirectMountSensor.DPs.Length = 0 Then
                    Me.StatusMessage = "Failed updating DP signal chart because the DP signal array is empty."
                    Gopher.LogShowWarning(Me.StatusMessage)
                    Return
                End If
                Me.UpdateData(Me._abscissaValues, Gopher.Test.DirectMountSensor.DPs)
            Case ChartKind.Spectrum
                ' Without spectrum data, nothing is plotted and no warning is raised, but
                ' RescaleIfChanged below still runs.
                If Gopher.Test.DirectMountSensor.Spectrum.HasSpectrumData Then
                    If Me._abscissaValues Is Nothing OrElse Me._abscissaValues.Length = 0 Then
                        Me.StatusMessage = "Failed updating spectrum chart because the frequencies array is empty."
                        Gopher.LogShowWarning(Me.StatusMessage)
                        Return
                    End If
                    If Gopher.Test.DirectMountSensor.Spectrum.DensitiesLength <= 0 Then
                        Me.StatusMessage = "Failed updating spectrum chart because the spectrum array is empty."
                        Gopher.LogShowWarning(Me.StatusMessage)
                        Return
                    End If
                    ' Magnitudes are plotted against the frequency array that MakeAbscissa
                    ' built in Rescale.
                    Me.UpdateData(Me._abscissaValues, Gopher.Test.DirectMountSensor.Spectrum.Magnitudes)
                End If
            Case ChartKind.None
                ' do nothing
        End Select

        ' Reached only when no check above returned early.
        Me.RescaleIfChanged()

    End Sub

    ''' <summary> Update data in the graph. </summary>
    ''' <param name="x"> Data values to plot. </param>
    ''' <param name="y"> Data values to plot. </param>
    Public Sub UpdateData(ByVal x() As Double, ByVal y() As Double)

        ' Passes the arrays straight to the curve; CreateChart must have run first or _curve
        ' is Nothing.
        Me._curve.UpdateData(x, y)

    End Sub

    ''' <summary> Update data in the chart. </summary>
    ''' <param name="x">        Data values to plot. </param>
    ''' <param name="y">        Data values to plot. </param>
    ''' <param name="elements"> Data array size. </param>
    Public Sub UpdateData(ByVal x() As Double, ByVal y() As Double, ByVal elements As Integer)

        ' Same as the overload above, with an explicit element count passed to the curve.
        Me._curve.UpdateData(x, y, elements)

    End Sub

    ''' <summary>
    ''' The menu object is created once and reused; CreateChartContextMenu clears and refills
    ''' its items.
    ''' </summary>
    Private chartContextMenu As New ContextMenu
    Private printMenuItem As MenuItem

    ''' <summary> Creates the chart context menu. </summary>
    ''' <returns> The context menu for the chart. </returns>
    Public Function CreateChartContextMenu() As ContextMenu

        ' The items are removed before the menu is rebuilt, so the menu holds only the items
        ' added below.
        Me.chartContextMenu.MenuItems.Clear()

        ' add the default menu items last.

        If Me.Kind = ChartKind.Spectrum Then
            ' no menu items as yet.
        End If

        ' print menu item
        Me.printMenuItem = New MenuItem("&Print")
        Me.chartContextMenu.MenuItems.Add(Me.printMenuItem)
        AddHandler Me.printMenuItem.Click, AddressOf Me.OnPrintMenuItem
        ' spectral analysis
        If Me.Kind <> ChartKind.Scope Then
        End If

        ' menu item separator
        Dim menuitemSeparator As New MenuItem("-")
        ' A caption of "-" makes the item a separator in Windows Forms menus.
        Me.chartContextMenu.MenuItems.Add(menuitemSeparator)

        ' The properties item is added last, below the separator.
        Me.chartContextMenu.MenuItems.Add(Me.propertiesMenuItem)
        RemoveHandler Me.propertiesMenuItem.Click, AddressOf Me.chartContextMenuProperties_Click
        AddHandler Me.propertiesMenuItem.Click, AddressOf Me.chartContextMenuProperties_Click

        ' The same menu instance is returned on every call.
        Return Me.chartContextMenu

    End Function

#End Region

#Region " PROPERTIES FORM "

    Private Sub chartContextMenuProperties_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The context menu item and direct callers share ShowProperties, so both raise the
        ' same event.
        Me.ShowProperties()
    End Sub

    ''' <summary> Shows the chart properties dialog and notifies listeners when accepted. </summary>
    Public Sub ShowProperties()
        ' The shared dialog is shown modally with this chart as owner, and PropertiesUpdated
        ' is raised only when the user closes it with OK.
        If ChartProperties.DefInstance.ShowDialog(Me) = DialogResult.OK Then
            RaiseEvent PropertiesUpdated(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Created with the chart and wired up in CreateChartContextMenu; Dispose detaches and
    ''' releases it.
    ''' </summary>
    Private propertiesMenuItem As New MenuItem("Propert&ies...")

    ' Event declaration
    Public Event PropertiesUpdated(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " PRINT "

    ''' <summary>
    ''' Page area for the printed chart, in page units: left 100, top 200, 650 wide and 400
    ''' high. The header is placed just above its top and aligned to its right edge.
    ''' </summary>
    Private _printWindow As New System.Drawing.RectangleF(100, 200, 650, 400)
    Private printDoc As System.Drawing.Printing.PrintDocument

    ''' <summary> Event handler for Print Chart </summary>
    ''' <param name="sender"> The sender. </param>
    ''' <param name="e"> Event arguments. </param>
    Protected Overridable Sub OnPrintMenuItem(ByVal sender As System.Object, ByVal e As EventArgs)
        ' Overridable so a derived chart can change what the Print menu item does.
        Me.printChart()
    End Sub

    Private Sub printChart()
        ' A new PrintDocument is built for each print. Print sends the page to the default
        ' printer without a dialog and raises PrintPage, which reaches OnPrintChart.
        Me.printDoc = New System.Drawing.Printing.PrintDocument
        AddHandler Me.printDoc.PrintPage, AddressOf Me.printChartHandler
        ' The wait cursor is set here and restored in OnPrintChart after the page is drawn.
        Cursor.Current = Cursors.WaitCursor
        Me.printDoc.Print()
    End Sub

    Private Sub printChartHeader(ByVal g As System.Drawing.Graphics, ByRef headerHeight As Single)
        ' Now we print the date and time on the right side of the page
        Dim headerFont As New System.Drawing.Font("Ariel", 10, FontStyle.Regular)
        ' Current date and time in long form, for example the long date followed by the long
        ' time, separated by a space.
        Dim header As String = String.Format(Gopher.CultureInfo, "{0} {1}", Date.Now.ToLongDateString, Date.Now.ToLongTimeString)
        Dim headerSize As SizeF = g.MeasureString(header, headerFont)
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        Dim settings As System.Drawing.Printing.PageSettings = Me.printDoc.DefaultPageSettings
        ' Both orientations draw the header at the same place, relative to the print window
        ' rather than the page.
        If settings.Landscape Then
            ' x = Right - text width aligns the header to the right edge of the window, and y
            ' = Top - text height puts its baseline area just above the chart. With Right 750,
            ' Top 200 and a header 180 by 16, it is drawn at (570, 184).
            g.DrawString(header, headerFont, Brushes.Black, Me._printWindow.Right - headerSize.Width, Me._printWindow.Top - headerSize.Height)
            headerHeight = headerSize.Height
        Else
            g.DrawString(header, headerFont, Brushes.Black, Me._printWindow.Right - headerSize.Width, Me._printWindow.Top - headerSize.Height)
            headerHeight = headerSize.Height
        End If
        headerFont.Dispose()
        settings = Nothing
    End Sub

    ''' <summary> Event handler for Print Chart </summary>
    ''' <param name="sender"> The sender. </param>
    ''' <param name="e"> Print Page Event Arguments. </param>
    Private Sub printChartHandler(ByVal sender As System.Object, _
                                  ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Me.OnPrintChart(e)
    End Sub

    ''' <summary> Event handler for Print Chart </summary>
    ''' <param name="e"> Print Page Event Arguments. </param>
    Protected Overridable Sub OnPrintChart(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Receives the header height through the ByRef parameter.
        Dim hdrHt As Single
        Me.printChartHeader(e.Graphics, hdrHt)
        ' The pane draws itself into the fixed print window, below the header.
        Me._chartPane.Print(e.Graphics, Me._printWindow)
        ' The chart always fits on one page, so printing stops after this page.
        e.HasMorePages = False
        ' Restores the cursor that printChart set to wait when printing began.
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class

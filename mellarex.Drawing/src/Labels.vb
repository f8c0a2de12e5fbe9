Imports System.Globalization

''' <summary>
''' The tick labels of an <see cref="Axis"/>: the values of the major ticks, written beside the
''' axis in the axis' own frame (origin at the start of the axis, x along it, y away from the
''' plot).
''' </summary>
Public Class Labels
    Implements ICloneable, IDisposable

#Region " CONSTRUCTION "

    ''' <summary>Constructs visible labels in the default label font.</summary>
    Public Sub New(ByVal drawingPane As Pane)
        MyBase.New()
        If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")
        Me._pane = drawingPane
        ' 10 point labels, unframed and shown
        Using font As New Font("Arial", 10, FontStyle.Regular)
            Me._appearance = New TextAppearance(font, Color.Black)
        End Using
        Me._decimalPlaces = New AutoValue(0, True)
        Me._visible = True
    End Sub

    ''' <summary>Constructs a copy of the model labels with their own appearance.</summary>
    Public Sub New(ByVal model As Labels)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        Me._pane = model._pane
        Me._appearance = model._appearance.Copy
        Me._decimalPlaces = New AutoValue(model._decimalPlaces.Value, model._decimalPlaces.AutoScale)
        Me._visible = model._visible
        Me._scaleFormat = model._scaleFormat
        Me._textLabels = model._textLabels
        Me._boundingBox = model._boundingBox
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.Copy()
    End Function

    ''' <summary>Makes a copy of these labels.</summary>
    Public Function Copy() As Labels
        Return New Labels(Me)
    End Function

    Private disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Me.disposed Then
            If Me._appearance IsNot Nothing Then
                Me._appearance.Dispose()
                Me._appearance = Nothing
            End If
            Me.disposed = True
        End If
    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Draws a label at each valid major tick of the axis. The device must already hold the
    ''' axis frame that <see cref="Axis.Draw"/> sets up.
    ''' </summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics, ByVal axis As Axis, ByVal majorTick As Tick, ByVal scaleFactor As Double)

        If Not Me._visible Then Return
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        If axis Is Nothing Then Throw New ArgumentNullException("axis")
        If majorTick Is Nothing Then Throw New ArgumentNullException("majorTick")

        ' labels start past the outside ticks
        Dim gap As Single = 0
        If majorTick.Visible AndAlso majorTick.IsOutside Then gap = majorTick.getScaledLength(scaleFactor)

        ' in the frame of a horizontal label, the Y axis lies to its right and the Y2 axis to its left
        Dim alignH As Alignment.HorizontalType = Alignment.HorizontalType.Center
        Dim alignV As Alignment.VerticalType = Alignment.VerticalType.Top
        Select Case axis.Type
            Case Axis.AxisType.Y
                alignH = Alignment.HorizontalType.Right : alignV = Alignment.VerticalType.Center
            Case Axis.AxisType.Y2
                alignH = Alignment.HorizontalType.Left : alignV = Alignment.VerticalType.Center
        End Select

        For i As Integer = 0 To majorTick.ValidTickCount - 1
            Me._appearance.Draw(graphicsDevice, Me.makeLabel(axis, majorTick.getValue(i)), _
                                majorTick.getLocation(i), gap, alignH, alignV, scaleFactor)
        Next

    End Sub

    ''' <summary>
    ''' Sets <see cref="BoundingBox"/> to the largest label at the axis' major ticks, measured in
    ''' the axis frame: width along the axis, height away from it.
    ''' </summary>
    Public Sub SetBoundingBox(ByVal graphicsDevice As Graphics, ByVal axis As Axis, ByVal scaleFactor As Double)

        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        If axis Is Nothing Then Throw New ArgumentNullException("axis")

        Dim radians As Double = Me._appearance.Angle * Math.PI / 180
        Dim cosine As Double = Math.Abs(Math.Cos(radians))
        Dim sine As Double = Math.Abs(Math.Sin(radians))
        Dim width As Double = 0
        Dim height As Double = 0
        ' an axis not yet scaled still reserves one line of text
        Dim size As SizeF = Me._appearance.MeasureString(graphicsDevice, "0", scaleFactor)
        Dim count As Integer = axis.MajorTick.ValidTickCount
        For i As Integer = -1 To count - 1
            If i >= 0 Then size = Me._appearance.MeasureString(graphicsDevice, Me.makeLabel(axis, axis.MajorTick.getValue(i)), scaleFactor)
            width = Math.Max(width, size.Width * cosine + size.Height * sine)
            height = Math.Max(height, size.Width * sine + size.Height * cosine)
        Next
        Me._boundingBox = New SizeF(Convert.ToSingle(width), Convert.ToSingle(height))

    End Sub

    ''' <summary>
    ''' Sets the automatic decimal places to those of the tick spacing shown with the scale
    ''' exponent: a spacing of 0.25 gives 2 places; date, log and text scales take none.
    ''' </summary>
    Public Sub SetDecimalPlaces(ByVal axis As Axis, ByVal spacing As Double, ByVal scaleExponent As Integer, ByVal coordinateScale As CoordinateScale)
        If axis Is Nothing Then Throw New ArgumentNullException("axis")
        If Not Me._decimalPlaces.AutoScale Then Return
        If coordinateScale.IsLinear Then
            Me._decimalPlaces.Value = Scale.DecimalPlaces(spacing / Math.Pow(10, scaleExponent))
        Else
            Me._decimalPlaces.Value = 0
        End If
    End Sub

    ''' <summary>Returns the text of the label for a tick value.</summary>
    Private Function makeLabel(ByVal axis As Axis, ByVal value As Double) As String

        Select Case axis.CoordinateScale.Type
            Case CoordinateScaleType.Date
                Return formatDate(value, Me.ScaleFormat)
            Case CoordinateScaleType.StripChart
                ' strip chart tick values are the times of the samples, in seconds
                Return TimeSeriesPointR.GetDateTime(value).ToString(Me.ScaleFormat, CultureInfo.CurrentCulture)
            Case CoordinateScaleType.Text
                ' text ticks are numbered from 1
                Dim index As Integer = Convert.ToInt32(value) - 1
                If Me._textLabels IsNot Nothing AndAlso index >= 0 AndAlso index < Me._textLabels.Length Then
                    Return Me._textLabels(index)
                End If
                Return String.Empty
            Case CoordinateScaleType.Log
                Return value.ToString("G", CultureInfo.CurrentCulture)
            Case Else
                Dim exponent As Integer = 0
                If axis.ScaleExponent IsNot Nothing Then exponent = axis.ScaleExponent.Value
                Dim places As Integer = Math.Max(0, Math.Min(15, Me._decimalPlaces.Value))
                Return (value / Math.Pow(10, exponent)).ToString("F" & places.ToString(CultureInfo.InvariantCulture), CultureInfo.CurrentCulture)
        End Select

    End Function

    ''' <summary>
    ''' Formats a Julian day number by a tick scale format, where &amp;yyyy and &amp;yy stand for
    ''' the year, &amp;mmm, &amp;mm and &amp;m for the month, &amp;dd and &amp;d for the day,
    ''' &amp;hh, &amp;nn and &amp;ss for the time; other characters are written as they are.
    ''' </summary>
    Private Shared Function formatDate(ByVal julianDay As Double, ByVal format As String) As String

        Dim year, month, day, hour, minute, second, millisecond As Integer
        JulianDate.ToCalendarDate(julianDay, year, month, day, hour, minute, second, millisecond)
        Dim culture As CultureInfo = CultureInfo.CurrentCulture
        Dim tokens() As String = {"&yyyy", "&yy", "&mmm", "&mm", "&m", "&dd", "&d", "&hh", "&nn", "&ss"}
        Dim values() As String = {year.ToString("0000", culture), (((year Mod 100) + 100) Mod 100).ToString("00", culture), _
            culture.DateTimeFormat.GetAbbreviatedMonthName(month), month.ToString("00", culture), month.ToString(culture), _
            day.ToString("00", culture), day.ToString(culture), hour.ToString("00", culture), _
            minute.ToString("00", culture), second.ToString("00", culture)}

        Dim result As New System.Text.StringBuilder
        Dim i As Integer = 0
        Do While i < format.Length
            Dim found As Boolean = False
            For t As Integer = 0 To tokens.Length - 1
                If String.CompareOrdinal(format, i, tokens(t), 0, tokens(t).Length) = 0 Then
                    result.Append(values(t))
                    i += tokens(t).Length
                    found = True
                    Exit For
                End If
            Next
            If Not found Then
                result.Append(format(i))
                i += 1
            End If
        Loop
        Return result.ToString

    End Function

#End Region

#Region " PROPERTIES "

    Private _appearance As TextAppearance
    ''' <summary>Gets the appearance of the labels.</summary>
    Public ReadOnly Property Appearance() As TextAppearance
        Get
            Return Me._appearance
        End Get
    End Property

    Private _boundingBox As SizeF
    ''' <summary>Gets the size of the largest label, as set by <see cref="SetBoundingBox"/>.</summary>
    Public ReadOnly Property BoundingBox() As SizeF
        Get
            Return Me._boundingBox
        End Get
    End Property

    Private _decimalPlaces As AutoValue
    ''' <summary>
    ''' Gets or sets the decimal places of linear labels; while its AutoScale is set, rescaling
    ''' sets the value from the tick spacing.
    ''' </summary>
    Public Property DecimalPlaces() As AutoValue
        Get
            Return Me._decimalPlaces
        End Get
        Set(ByVal value As AutoValue)
            Me._decimalPlaces = value
        End Set
    End Property

    Private _pane As Pane

    Private _scaleFormat As String
    ''' <summary>Gets or sets the date or time format of date and strip chart labels.</summary>
    Public Property ScaleFormat() As String
        Get
            If Me._scaleFormat Is Nothing Then Me._scaleFormat = TickDefaults.ScaleFormat
            Return Me._scaleFormat
        End Get
        Set(ByVal value As String)
            Me._scaleFormat = value
        End Set
    End Property

    Private _textLabels As String()
    ''' <summary>Gets or sets the labels of a text scale, one per tick.</summary>
    Public Property TextLabels() As String()
        Get
            Return Me._textLabels
        End Get
        Set(ByVal value As String())
            Me._textLabels = value
        End Set
    End Property

    Private _visible As Boolean
    ''' <summary>Gets or sets the visibility of the labels.</summary>
    Public Property Visible() As Boolean
        Get
            Return Me._visible
        End Get
        Set(ByVal value As Boolean)
            Me._visible = value
        End Set
    End Property

#End Region

End Class

Imports System.Drawing
Imports System.Globalization

Imports mellarex.Core

''' <summary>Represents the region and all the properties of a single graph pane.  </summary>
Public Class StripChartPane : Inherits Pane : Implements ICloneable

#Region " Construction + Destruction "

  ''' <summary>Default constructor that sets the axis area to a reasonable size</summary>
  ''' <remarks>The size must be set by the form, and can be determined by the display of the 
  ''' overall <see cref="StripChartControl">chart control</see>.
  ''' </remarks>
  Public Sub New()
    onInstantiate()
  End Sub

  ''' <summary>
  ''' Constructs a pane occupying the specified chart area.
  ''' </summary>
  ''' <param name="chartArea">The area of the pane</param>
  Public Sub New(ByVal chartArea As RectangleF)
    MyBase.New(chartArea)
    onInstantiate()
  End Sub

  ''' <summary>
  ''' Internal class constructor used by the <see cref="Copy()">Copy</see> method for
  ''' the derived class.
  ''' </summary>
  ''' <param name="model">The <see cref="StripChartPane"/> object from which to copy</param>
  Public Sub New(ByVal model As StripChartPane)
    MyBase.New(model)
  End Sub

  Private disposed As Boolean

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If Not Me.disposed Then
        ' specify the disposing and finalizing flags such that derived classes can 
        ' qualify their own disposing calls.
        If disposing Then
          GC.SuppressFinalize(Me)
        End If
        Me.disposed = True
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

#End Region

#Region " Public methods "

  ''' <summary>
  ''' Add a new data point to the strip chart pane
  ''' </summary>
  ''' <param name="time">The time value of the point</param>
  ''' <param name="amplitude">The Y-Axis value of the point</param>
  Public Sub AddDataPoint(ByVal time As Date, ByVal amplitude As Double)
    Dim curve As Curve = Me.Curves(0)
    curve.AddDataPoint(time, amplitude)
  End Sub

#Region "ICloneable Members"

  Public Function Clone() As Object Implements ICloneable.Clone
    ' just call the Copy method to perform the actual copy
    Return Me.Copy()
  End Function

#End Region

  ''' <summary>
  ''' Makes a copy of this <see cref="StripChartPane"/> object.
  ''' </summary>
  ''' <returns>A copy of this pane object.</returns>
  Public Overloads Function Copy() As StripChartPane
    Return New StripChartPane(Me)
  End Function

  ''' <summary>This method creates sample Pane 1</summary>
  ''' <remarks>All the properties of this pane must be set in this 
  ''' method, including the size/location (<see cref="Pane.PaneArea"/>),
  ''' the axes, and the curve objects.  </remarks>
  Public Sub CreateSampleOne(ByVal clientRectangle As Rectangle)

    ' Create a pane that is 10 pixels in from the edge of the window.
    PaneArea = New RectangleF(10, 10, 10, 10)

    ' Hide the title and the legend.
    Title.Visible = False
    Legend.Visible = False

    ' Set the area between the axes to white smoke
    AxisFrame.FillColor = Color.WhiteSmoke

    ' add some axes
    Dim yAmpAxis As Axis = AddAxis("Amplitude", Axis.AxisType.Y)
    With yAmpAxis.Grid
      .Visible = True
      .LineColor = Color.DarkGray
    End With
    yAmpAxis.TickLabels.Visible = True
    yAmpAxis.TickLabels.DecimalPlaces = New AutoValue(0, True)
    yAmpAxis.Title.Visible = False

    Dim xTimeAxis As Axis = AddAxis("Time", Axis.AxisType.X)

    ' Set up an appropriate time scale
    With xTimeAxis
      .Visible = False
      .CoordinateScale = New CoordinateScale(CoordinateScaleType.StripChart)
      .Max = New AutoValueR(1, False)
      .Min = New AutoValueR(0, False)
    End With

    With xTimeAxis.Grid
      .Visible = True
      .LineColor = Color.DarkGray
    End With
    With xTimeAxis.MajorTick
      .Visible = True
      .ScaleFormat = "T"
    End With
    xTimeAxis.MinorTick.Visible = False
    With xTimeAxis.TickLabels
      .Visible = True
      .Appearance.Angle = -90
      .Appearance.FontColor = Color.DarkGray
    End With

    With xTimeAxis.TickLabels.Appearance.Frame
      .Visible = True
      .IsOutline = False
      .Filled = True
      .FillColor = AxisFrame.FillColor
    End With

    xTimeAxis.Title.Visible = False

    Me.SetSize(clientRectangle)

    Dim timeCurve As Curve = Me.AddCurve(Curve.CurveType.StripChart, "time series", xTimeAxis, yAmpAxis)
    ' Draw a red line with visible star symbols
    timeCurve.Cord.LineColor = Color.Red
    timeCurve.Symbol.Shape = Symbol.ShapeType.Star
    timeCurve.Symbol.Size = 14
    timeCurve.Symbol.Visible = True

    Me.Rescale()

  End Sub

  ''' <summary>This drives the entire display of this pane.</summary>
  ''' <remarks>Call this method
  ''' whenever you want the pane updated on the display.  Use the <see cref="ScaleFactor"/>
  ''' to translate fixed-size attributes.</remarks>
  ''' <param name="graphicsDevice">
  ''' The <see cref="Graphics"/> object 
  ''' on which to draw the pane.  This object corresponds to the parent
  ''' <see cref="StripChartControl"/> object.
  ''' </param>
  Public Overrides Sub Draw(ByVal graphicsDevice As Graphics)

    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' If e.Visible is false, don't draw it
    If Not Visible Then
      graphicsDevice.Clear(Me.PaneFrame.FillColor)
      Exit Sub
    End If

    ScaleFactor = GetScaleFactor(graphicsDevice)

    ' Set the draw area to the same size as the pane area
    SetDrawArea()

    ' transform the axis area
    SetAxisArea(graphicsDevice)

    ' Overall outside border of the control inner area
    DrawFrames(graphicsDevice)

    ' Draw the title
    Title.Draw(graphicsDevice)

    ' scale the current time series axis
    Me.Curves.ScaleTimeSeriesAxis()

    ' Draw the axes
    Me.Axes.Draw(graphicsDevice)

    ' Draw all the curves.
    Me.Curves.Draw(graphicsDevice)

    ' Restore the original clip region
    graphicsDevice.ResetClip()

  End Sub

  ''' <summary>This method is used to print the <see cref="Pane"/> to the
  ''' specified <see cref="Graphics"/> device in the specified area.
  ''' </summary>
  ''' <remarks>This method defines a temporary Pane area based on the
  ''' <paramref name="printArea"/>, then calls 
  ''' <see cref="Pane.Draw(Graphics)" /> The actual Pane area
  ''' is restored prior to exit.
  ''' </remarks>
  ''' <param name="graphicsDevice"> A graphic device with which to draw</param>
  ''' <param name="printArea">The area on the graphic device to draw the pane</param>
  Public Overloads Overrides Sub Print(ByVal graphicsDevice As Graphics, ByVal printArea As RectangleF)

    ' If e.Visible is false, don't draw it
    If Not Visible Then Exit Sub

    If graphicsDevice Is Nothing Then
      Throw New ArgumentNullException("graphicsDevice")
    End If

    ' Save the current pane area definition
    Dim saveArea As RectangleF = Me.PaneArea

    ' Set the pane area to encompass the print area
    Me.PaneArea = New RectangleF(printArea.Location, printArea.Size)

    ' Calculate the Axis scale ranges and font sizes
    Draw(graphicsDevice)

    ' Restore the pane area definition
    PaneArea = saveArea

  End Sub

#End Region

#Region " Construction support "

  Private Sub onInstantiate()
    Dim activity As String = String.Empty
    Try
      activity = "instantiating"
    Catch ex As BaseException
      Me.StatusMessage = String.Format(CultureInfo.CurrentCulture, _
                                       "{0} failed {1}", Me.GetType, activity)
      Throw New BaseException(Me.StatusMessage, ex)
    End Try
  End Sub

#End Region

End Class

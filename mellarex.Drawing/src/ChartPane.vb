Imports System.Drawing
Imports System.Globalization

''' <summary>Represents the region and all the properties of a single x-y chart pane.</summary>
''' <remarks>The chart is built through <see cref="Pane.AddAxis"/> and
''' <see cref="Pane.AddCurve"/>, scaled by <see cref="Pane.Rescale"/> and shown by a
''' <see cref="ChartControl"/> or printed through <see cref="Print"/>.</remarks>
Public Class ChartPane : Inherits Pane

#Region " Construction + Destruction "

  ''' <summary>Default constructor with a unit pane area.</summary>
  ''' <remarks>The size must be set by the form, and can be determined by the display of the 
  ''' overall <see cref="ChartControl">chart control</see>.
  ''' </remarks>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Constructs a pane occupying the specified chart area.
  ''' </summary>
  ''' <param name="chartArea">The area of the pane</param>
  Public Sub New(ByVal chartArea As RectangleF)
    MyBase.New(chartArea)
  End Sub

#End Region

#Region " Public methods "

  ''' <summary>This drives the entire display of this pane.</summary>
  ''' <remarks>Call this method whenever you want the pane updated on the display.</remarks>
  ''' <param name="graphicsDevice">
  ''' The <see cref="Graphics"/> object on which to draw the pane.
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

    ' Set the draw area inside the pane area
    SetDrawArea()

    ' place the axes, title and legend
    SetAxisArea(graphicsDevice)

    ' Overall outside border of the control inner area
    DrawFrames(graphicsDevice)

    ' Draw the title
    Title.Draw(graphicsDevice)

    ' Draw the axes
    Me.Axes.Draw(graphicsDevice)

    ' Draw all the curves.
    Me.Curves.Draw(graphicsDevice)

    ' Draw the legend, then the arrows and text boxes over the axis area
    Me.Legend.Draw(graphicsDevice)
    graphicsDevice.SetClip(Me.PaneArea)
    Me.Arrows.Draw(graphicsDevice)
    Me.TextBoxes.Draw(graphicsDevice)

    ' Restore the original clip region
    graphicsDevice.ResetClip()

  End Sub

  ''' <summary>This method is used to print the <see cref="Pane"/> to the
  ''' specified <see cref="Graphics"/> device in the specified area.
  ''' </summary>
  ''' <remarks>This method defines a temporary Pane area based on the
  ''' <paramref name="printArea"/>, then calls <see cref="Draw" />. The actual Pane area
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

End Class

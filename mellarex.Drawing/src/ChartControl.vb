' A Windows Forms control that owns one chart pane, keeps that pane sized to its client area and
' paints it on every paint pass. The constructor builds the pane and turns on double-buffered,
' opaque user painting; OnResize resizes the pane and Dispose releases it.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' A user control that draws an x-y chart.
''' </summary>
Public Class ChartControl
  Inherits System.Windows.Forms.UserControl

  Private _chartPane As ChartPane

  ''' <summary>Gets or sets the pane drawn by this control.</summary>
  <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Property ChartPane() As ChartPane
    Get
      Return _chartPane
    End Get
    Set(ByVal Value As ChartPane)
      ' The setter does not dispose the pane it replaces; Dispose only releases whichever pane is
      ' current.
      _chartPane = Value
    End Set
  End Property

  Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    MyBase.OnPaint(e)
    ' Draw the pane over the whole client area
    Me._chartPane.Draw(e.Graphics)
  End Sub

  Protected Overloads Overrides Sub OnResize(ByVal e As EventArgs)
    ' The pane is resized before the base handler, so Resize handlers and the redraw it triggers
    ' see the new size.
    Me._chartPane.SetSize(Me.ClientRectangle)
    MyBase.OnResize(e)
  End Sub

  Public Sub New()
    MyBase.New()
    Me._chartPane = New ChartPane(New RectangleF(0, 0, Me.Size.Width, Me.Size.Height))
    SetStyle(ControlStyles.UserPaint, True)
    SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    SetStyle(ControlStyles.DoubleBuffer, True)
    SetStyle(ControlStyles.ResizeRedraw, True)
    ' With Opaque set, no background is painted, so the pane's drawing must fill the client area.
    SetStyle(ControlStyles.Opaque, True)
    UpdateStyles()
    ' This resizes the pane to the client rectangle, which excludes borders, so it can be smaller
    ' than the Size used above.
    Me._chartPane.SetSize(Me.ClientRectangle)
  End Sub

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso Me._chartPane IsNot Nothing Then
        Me._chartPane.Dispose()
        Me._chartPane = Nothing
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

End Class

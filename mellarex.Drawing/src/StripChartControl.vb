Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' A user control that draws strip chart.
''' </summary>
Public Class StripChartControl

  Private _stripChartPane As StripChartPane
  Private _statusMessage As String = String.Empty


  ''' <summary>
  ''' Gets an error message 
  ''' </summary>
  ''' <value>The error message</value>
  Public ReadOnly Property StatusMessage() As String
    Get
      Return _statusMessage
    End Get
  End Property


  Public Property StripChartPane() As StripChartPane
    Get
      Return _stripChartPane
    End Get
    Set(ByVal Value As StripChartPane)
      _stripChartPane = Value
    End Set
  End Property

  ''' <summary>
  ''' This method initializes the control. It must be called somewhere in the constructor code
  ''' </summary>
  Private Sub onInitialize()
    Me._stripChartPane = New StripChartPane(New RectangleF(0, 0, Me.Size.Width, Me.Size.Height))
    Me._stripChartPane.Rescale()
  End Sub

  ''' <summary>
  ''' This method instantiates the class. It returns False if an error is encountered.
  ''' It must be called somewhere in an overridden Public Sub New() and can display a message box.
  ''' </summary>
  Private Function onInstantiate() As Boolean
    SetStyle(ControlStyles.UserPaint, True)
    SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    SetStyle(ControlStyles.DoubleBuffer, True)
    SetStyle(ControlStyles.ResizeRedraw, True)
    SetStyle(ControlStyles.CacheText, True)
    SetStyle(ControlStyles.Opaque, True)
    UpdateStyles()
    Return True
  End Function

  Protected Overloads Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    MyBase.OnPaint(e)
    ' Draw a selected Pane from the list
    Me._stripChartPane.Draw(e.Graphics)
  End Sub

  Protected Overloads Overrides Sub OnResize(ByVal e As EventArgs)
    Me._stripChartPane.SetSize(Me.ClientRectangle)
    MyBase.OnResize(e)
  End Sub

  Public Sub New()
    Me.onInitialize()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
    Me.onInstantiate()
  End Sub

End Class

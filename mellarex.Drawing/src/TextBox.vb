''' <summary>
''' A text written over a chart at a point read in the pane's axis X-Y scale.
''' </summary>
''' <remarks>
''' Friend, so that it does not stand beside the report's <see cref="Reporting.TextBox"/> and the
''' Windows Forms text box for code that imports these namespaces together.
''' </remarks>
Friend Class TextBox

    ''' <summary>Constructs a text box at (x, y) in the legend font.</summary>
    Public Sub New(ByVal text As String, ByVal x As Single, ByVal y As Single, ByVal drawingPane As Pane)
        MyBase.New()
        If text Is Nothing Then Throw New ArgumentNullException("text")
        If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")
        Me._text = text
        Me._location = New PointF(x, y)
        Me._pane = drawingPane
        Me._appearance = New TextAppearance(LegendDefaults.Font, LegendDefaults.FontColor)
    End Sub

    ''' <summary>Constructs a copy of the model text box.</summary>
    Public Sub New(ByVal model As TextBox)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        Me._text = model._text
        Me._location = model._location
        Me._pane = model._pane
        Me._appearance = model._appearance.Copy
    End Sub

    ''' <summary>Draws the text with its top left corner at its location.</summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics)
        If graphicsDevice Is Nothing Then Throw New ArgumentNullException("graphicsDevice")
        Dim point As PointF = Me._pane.generalTransform(Me._location, Pane.CoordinateFrameType.AxisXYScale)
        Me._appearance.Draw(graphicsDevice, Me._text, point.X, point.Y, _
                            Alignment.HorizontalType.Left, Alignment.VerticalType.Top, Me._pane.ScaleFactor)
    End Sub

    Private _appearance As TextAppearance
    Private _location As PointF
    Private _pane As Pane
    Private _text As String

End Class

''' <summary>The <see cref="TextBox"/> items of a chart pane.</summary>
Public Class TextBoxCollection
    Inherits System.Collections.CollectionBase

    ''' <summary>Constructs an empty collection for a pane.</summary>
    Public Sub New(ByVal drawingPane As Pane)
        MyBase.New()
        If drawingPane Is Nothing Then Throw New ArgumentNullException("drawingPane")
    End Sub

    ''' <summary>Constructs a copy holding copies of the model's text boxes.</summary>
    Public Sub New(ByVal model As TextBoxCollection)
        MyBase.New()
        If model Is Nothing Then Throw New ArgumentNullException("model")
        For Each item As TextBox In model
            Me.Add(New TextBox(item))
        Next
    End Sub

    ''' <summary>Makes a copy of this collection.</summary>
    Public Function Copy() As TextBoxCollection
        Return New TextBoxCollection(Me)
    End Function

    ''' <summary>Adds a text box.</summary>
    Friend Sub Add(ByVal item As TextBox)
        List.Add(item)
    End Sub

    ''' <summary>Draws the text boxes in the order they were added.</summary>
    Public Sub Draw(ByVal graphicsDevice As Graphics)
        For Each item As TextBox In Me
            item.Draw(graphicsDevice)
        Next
    End Sub

End Class

Imports System.Drawing.Printing

Namespace Reporting

    ''' <summary>
    ''' The data of a report page event: the page being printed, as the print page event has it,
    ''' with the page number and page count and a current position at which text is written.
    ''' </summary>
    Public Class ReportPageEventArgs
        Inherits PrintPageEventArgs

#Region " CONSTRUCTION "

        ''' <summary>Constructs the arguments of a page.</summary>
        ''' <param name="pageNumber">The number of the page, counted from 1.</param>
        ''' <param name="pageCount">The number of pages of the report.</param>
        Public Sub New(ByVal graphics As Graphics, ByVal marginBounds As Rectangle, ByVal pageBounds As Rectangle, _
                       ByVal pageSettings As PageSettings, ByVal pageNumber As Integer, ByVal pageCount As Integer)
            MyBase.New(graphics, marginBounds, pageBounds, pageSettings)
            Me._pageNumber = pageNumber
            Me._pageCount = pageCount
            ' writing starts at the top left corner of the margins
            Me._currentX = marginBounds.Left
            Me._currentY = marginBounds.Top
        End Sub

#End Region

#Region " METHODS "

        ''' <summary>
        ''' Writes one line of text at <see cref="CurrentY"/>: left justified at the left margin,
        ''' right justified at the right margin, centred between them, or, with no justification,
        ''' at <see cref="CurrentX"/>. The current position is not moved.
        ''' </summary>
        Public Sub Write(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal justification As LineJustification)
            If text Is Nothing Then Throw New ArgumentNullException("text")
            If font Is Nothing Then Throw New ArgumentNullException("font")
            If brush Is Nothing Then Throw New ArgumentNullException("brush")
            Dim width As Single = Me.Graphics.MeasureString(text, font).Width
            Dim x As Single
            Select Case justification
                Case LineJustification.Left
                    x = Me.MarginBounds.Left
                Case LineJustification.Right
                    x = Me.MarginBounds.Right - width
                Case LineJustification.Centered
                    x = Me.MarginBounds.Left + (Me.MarginBounds.Width - width) / 2
                Case Else
                    x = Me._currentX
            End Select
            ' drawn at the origin of a translation: Mono's printer graphics takes the text's own
            ' coordinates for points, not for hundredths of an inch as it takes a translation
            Dim state As Drawing2D.GraphicsState = Me.Graphics.Save()
            Me.Graphics.TranslateTransform(x, Me._currentY)
            Me.Graphics.DrawString(text, font, brush, 0, 0)
            Me.Graphics.Restore(state)
        End Sub

        ''' <summary>
        ''' Writes text wrapped within an area, aligned within each line by the justification.
        ''' The current position is not moved.
        ''' </summary>
        Public Sub Write(ByVal text As String, ByVal font As Font, ByVal brush As Brush, ByVal justification As LineJustification, ByVal area As RectangleF)
            If text Is Nothing Then Throw New ArgumentNullException("text")
            If font Is Nothing Then Throw New ArgumentNullException("font")
            If brush Is Nothing Then Throw New ArgumentNullException("brush")
            Using format As New StringFormat
                Select Case justification
                    Case LineJustification.Right
                        format.Alignment = StringAlignment.Far
                    Case LineJustification.Centered
                        format.Alignment = StringAlignment.Center
                    Case Else
                        format.Alignment = StringAlignment.Near
                End Select
                Dim state As Drawing2D.GraphicsState = Me.Graphics.Save()
                Me.Graphics.TranslateTransform(area.X, area.Y)
                Me.Graphics.DrawString(text, font, brush, New RectangleF(PointF.Empty, area.Size), format)
                Me.Graphics.Restore(state)
            End Using
        End Sub

#End Region

#Region " PROPERTIES "

        Private _currentX As Single
        ''' <summary>Gets or sets the horizontal position at which unjustified text is written.</summary>
        Public Property CurrentX() As Single
            Get
                Return Me._currentX
            End Get
            Set(ByVal value As Single)
                Me._currentX = value
            End Set
        End Property

        Private _currentY As Single
        ''' <summary>Gets or sets the vertical position at which a line is written.</summary>
        Public Property CurrentY() As Single
            Get
                Return Me._currentY
            End Get
            Set(ByVal value As Single)
                Me._currentY = value
            End Set
        End Property

        Private _pageCount As Integer
        ''' <summary>Gets the number of pages of the report.</summary>
        Public ReadOnly Property PageCount() As Integer
            Get
                Return Me._pageCount
            End Get
        End Property

        Private _pageNumber As Integer
        ''' <summary>Gets the number of the page, counted from 1.</summary>
        Public ReadOnly Property PageNumber() As Integer
            Get
                Return Me._pageNumber
            End Get
        End Property

#End Region

    End Class

End Namespace

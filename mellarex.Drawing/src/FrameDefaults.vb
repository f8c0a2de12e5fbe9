''' <summary>
''' Frame's default constructor copies these values, so a change affects only frames created
''' afterward, never existing ones.
''' </summary>
Public NotInheritable Class FrameDefaults
    ''' <summary>
    ''' Private constructor; the class only holds shared settings.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Shared Property FillColor() As System.Drawing.Color = System.Drawing.Color.White
    Public Shared Property Visible() As Boolean = True
    Public Shared Property LineWidth() As Single = 1
    Public Shared Property IsOutline() As Boolean = True
    Public Shared Property Filled() As Boolean = True
    Public Shared Property LineColor() As System.Drawing.Color = System.Drawing.Color.Black
End Class

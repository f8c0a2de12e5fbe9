Imports System.Drawing

Public NotInheritable Class GridDefaults

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Default dash and gap lengths, which GDI+ scales by pen width. Grid reads all of these values
    ''' whenever a grid is constructed.
    ''' </summary>
    Public Shared Property [DashOn]() As System.Single = 1

    Public Shared Property [DashOff]() As System.Single = 5

    Public Shared Property [LineWidth]() As System.Single = 1

    Public Shared Property [LineColor]() As System.Drawing.Color = Color.Black

    Public Shared Property [Visible]() As System.Boolean = True

End Class

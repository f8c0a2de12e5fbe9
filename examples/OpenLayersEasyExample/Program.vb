''' <summary>Starts the example: the arguments are the analog input channels to chart (default 0 1).</summary>
Public Module Program

    Public Sub Main(ByVal args() As String)
        Dim channels() As Integer = If(args.Length > 0, Array.ConvertAll(args, Function(a) Integer.Parse(a)), New Integer() {0, 1})
        Application.EnableVisualStyles()
        Application.Run(New ExampleForm(channels))
    End Sub

End Module

Namespace Processes

    ''' <summary> Manages processes. </summary>
    Public NotInheritable Class Manager

        ''' <summary> Private constructor for this class to make it not instantiable. </summary>
        Private Sub New()
            ' All members are shared, so no instances are ever created.
            MyBase.New()
        End Sub

        ''' <summary> Determines if the first instance of an application that has the specified name is
        '''   running. </summary>
        ''' <param name="myProcessName"> Specifies the name of the first instance of the process that
        '''   should be re-launched. </param>
        Public Shared Function ActivatedPreviousInstance(ByVal myProcessName As String) As Boolean

            ' Retrieve the other processes
            Dim processes() As Process = Process.GetProcessesByName(myProcessName)

            ' the original method checked only for the first process
            '  the text suggested this might remain ok if it did not suit the job.
            ' However, suppose the original instance was hung. Then you would have to activate
            ' the second instance because if you activated the first instance you would never
            ' get a response.
            ' Hence, we check for any second instance and activate it.

            ' activate the second instance.
            If processes.Length > 1 Then

                ' Pick a process other than the calling one (another instance of this application)
                Dim p As Process = processes(0)
                If p.Id = Process.GetCurrentProcess().Id Then p = processes(1)

                ' Get the process id
                Dim hWnd As Integer = CInt(p.Id)

                ' Activate the process.
                AppActivate(CInt(hWnd))
                ' True means at least two processes share the name; the one passed to AppActivate
                ' by its process id is an entry other than the calling process.
                Return True

            End If

            ' A single match, usually the caller alone, or no match leaves every window untouched;
            ' the name is matched without the .exe extension, as GetProcessesByName expects.
            Return False

        End Function

    End Class

End Namespace

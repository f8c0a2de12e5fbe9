Namespace Processes

    ''' <summary> Identifies if this class is running under the IDE. </summary>
    ''' <remarks>
    ''' Use this class to set or reset the IDE flag to run under the IDE.
    ''' </remarks>
    Public NotInheritable Class Ide

        ''' <summary> Private constructor for this class to make it not instantiable. </summary>
        Private Sub New()
            ' All members are shared, so no instances are ever created.
            MyBase.New()
        End Sub

        ''' <summary> True if running under the IDE. </summary>
        ''' <param name="ide"> Returns an Boolean value set to True if running under the IDE. </param>
        ''' <returns> True if it succeeds, false if it fails. </returns>
        ''' <remarks> </remarks>
        Public Shared Function SetIsIde(ByRef ide As Boolean) As Boolean
            ' Always sets the flag to True and reports success without inspecting the process or
            ' debugger, so every caller is told it runs under the IDE.
            ide = True
            Return True
        End Function

    End Class
End Namespace

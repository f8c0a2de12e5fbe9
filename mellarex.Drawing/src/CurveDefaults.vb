Public NotInheritable Class CurveDefaults
    ''' <summary>
    ''' Private constructor; only the shared default properties are used.
    ''' </summary>
    Private Sub New()
    End Sub
    Public Shared Property [CurveType]() As Curve.CurveType = Curve.CurveType.XY
    Public Shared Property [IgnoreMissing]() As Boolean = True
End Class

Imports System.ComponentModel

''' <summary>
''' Converts setting values to and from the text stored in settings files, so that values such
''' as colors or sizes, which are not serializable, can be saved.
''' </summary>
Friend NotInheritable Class Conversions

    Private Sub New()
    End Sub

    ''' <summary>Returns the value as invariant text; Nothing stays Nothing.</summary>
    Public Shared Function Serialize(ByVal value As Object) As String
        If value Is Nothing Then Return Nothing
        Return TypeDescriptor.GetConverter(value.GetType).ConvertToInvariantString(value)
    End Function

    ''' <summary>Returns the text as a value of the default value's type.</summary>
    Public Shared Function Deserialize(ByVal value As String, ByVal defaultValue As Object) As Object
        If defaultValue Is Nothing OrElse TypeOf defaultValue Is String Then Return value
        Return Deserialize(value, defaultValue.GetType)
    End Function

    ''' <summary>Returns the text as a value of the type; empty text gives Nothing.</summary>
    Public Shared Function Deserialize(ByVal value As String, ByVal dataType As System.Type) As Object
        If value Is Nothing OrElse value.Length = 0 Then Return Nothing
        Return TypeDescriptor.GetConverter(dataType).ConvertFromInvariantString(value)
    End Function

End Class

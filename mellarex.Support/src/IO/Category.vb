#Region " Category Enumeration "

Namespace IO
''' <summary> Includes Category constants. </summary>
Public Enum Category

    ''' <summary> No category. </summary>
    None = 0

    ''' <summary> User category. </summary>
    User = 1

    ''' <summary> Developer category. </summary>
    Developer = 2

    ''' <summary> Warning category. </summary>
    Warning = 3

    ''' <summary> Error category. </summary>
    [Error] = 4

End Enum

End Namespace
#End Region

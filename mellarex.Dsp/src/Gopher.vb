Option Strict On
Option Explicit On

''' <summary>
''' Defines global culture information.
''' </summary>
Friend NotInheritable Class Gopher

    '''<summary>
    ''' Prevents creating an instance of this class
    ''' </summary>
    Private Sub New()
        ' Private, so the class is reached only through its shared property.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Holds the culture information.
    ''' </summary>
    Private Shared _cultureInfo As System.Globalization.CultureInfo

    ''' <summary>
    ''' Returns the culture info of the current thread.
    ''' </summary>
    Public Shared ReadOnly Property CultureInfo() As System.Globalization.CultureInfo
        Get
            ' Only the first read captures a culture. The current culture of whichever thread
            ' reads first is kept in the shared field and returned on every later read, even from
            ' threads with a different culture.
            If _cultureInfo Is Nothing Then
                _cultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
            End If
            Return _cultureInfo
        End Get
    End Property


End Class

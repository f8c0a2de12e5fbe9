Imports System.Globalization, System.Reflection, System.Resources, System.Threading

''' <summary>
''' Provides a set of localization functions to support globalization.
''' Implements the library 'gopher'.</summary>
Friend NotInheritable Class Gopher

    ''' <summary>
    ''' Gets the culture info used for formatting and comparisons.
    ''' </summary>
    ''' <remarks>Taken from the current thread culture on first use.</remarks>
    Private Shared _cultureInfo As CultureInfo
    Public Shared ReadOnly Property CultureInfo() As System.Globalization.CultureInfo
        Get
            ' The culture is read from whichever thread asks first and then cached, so later
            ' changes to any thread's CurrentCulture are not seen and all comparisons and
            ' formatting in the library share that one culture.
            If _cultureInfo Is Nothing Then _cultureInfo = Thread.CurrentThread.CurrentCulture
            Return _cultureInfo
        End Get
    End Property

#Region " CONSTRUCTION + DESTRUCTION "

    ''' <summary>
    ''' Prevents instantiation; use the shared members.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

End Class

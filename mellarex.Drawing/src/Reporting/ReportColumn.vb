Imports System.Globalization

Namespace Reporting

#Region " REPORT COLUMN "

''' <summary>
''' ReportColumn class used with the <see cref="mellarex.Drawing.Reporting.Report">Report</see> class
''' to define approximately sized columns for expected tab data.
''' </summary>
''' <remarks></remarks>
Public Class ReportColumn
    Implements IDisposable

#Region " CONSTRUCTION and CLEANUP "


    '''<summary>
    ''' Constructs a <see cref="ReportColumn">Report Column</see>
    '''</summary>
    Public Sub New()
        MyBase.New()
        ' InstanceName stays empty, so ToString returns the type name until a name is assigned.
        onInstantiate()
    End Sub

    '''<summary>
    ''' Constructs a <see cref="ReportColumn">Report Column</see>
    '''</summary>
    Public Sub New(ByVal instanceName As String)
        MyBase.New()
        ' Nothing is accepted here; ToString and InstanceName treat Nothing and an empty name the
        ' same way.
        Me._instanceName = instanceName
        onInstantiate()
    End Sub

    ''' <summary> Diposes of the internal resources. </summary>
    ''' <remarks> </remarks>
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this code. Put cleanup code in Dispose(disposing As Boolean).
        Dispose(True)

    End Sub

    ''' <summary>
    ''' Clears the text fields, so ToString and InstanceName fall back to the type name after
    ''' Dispose; Name, Field, Left and Width keep their values.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        If Not Me.disposed Then
            If disposing Then

                ' make sure there are no circular references.
                Me._statusMessage = String.Empty
                Me._instanceName = String.Empty
                GC.SuppressFinalize(Me)

            End If
        End If
        ' Set even when disposing is False, so later calls do nothing.
        Me.disposed = True

    End Sub

    ''' <summary> True if disposed. </summary>
    Private disposed As Boolean

#End Region

#Region " METHODS "


    '''<summary>Returns the columns information as a string.</summary>
    Public Overrides Function ToString() As String
        ' The same fallback as the InstanceName getter: a Nothing or empty name yields the base
        ' ToString, which is the full type name.
        If Me._instanceName IsNot Nothing AndAlso Me._instanceName.Length > 0 Then
            Return Me._instanceName
        Else
            Return MyBase.ToString()
        End If
    End Function

#End Region

#Region " PROPERTIES "

    ''' <summary> Holds the instance name. </summary>
    Private _instanceName As String = String.Empty


    '''<summary>Returns the name if define or type.</summary>
    Public Property InstanceName() As String
        Get
            ' The getter never returns Nothing or an empty string, so reading it back after
            ' setting either gives the type name instead.
            If Me._instanceName Is Nothing OrElse Me._instanceName.Length = 0 Then
                Return MyBase.ToString
            Else
                Return Me._instanceName
            End If
        End Get
        Set(ByVal Value As String)
            Me._instanceName = Value
        End Set
    End Property

    ''' <summary> Holds the instantiation status information. </summary>
    Private _statusMessage As String = String.Empty

    '''<summary>
    '''  Gets or sets the status message.
    '''</summary>
    '''<value>
    ''' Activity message which could
    ''' include the exception message if an error occurred.
    ''' </value>
    Public Property StatusMessage() As String
        Get
            ' Empty from the start; set only when instantiation fails.
            Return Me._statusMessage
        End Get
        Set(ByVal Value As String)
            Me._statusMessage = Value
        End Set
    End Property

    ''' <summary> Holds the column name. </summary>
    Private _name As String

    '''<summary>
    '''  Gets or sets the name of the column.  This is used for defining headers and footers.
    '''</summary>
    '''<remarks>If this is not set, the report column header no is not displayed.</remarks>
    Public Property Name() As String
        Get
            ' ReportColumnCollection.Add sets it to the field text unless a separate name is
            ' given.
            Return Me._name
        End Get
        Set(ByVal Value As String)
            Me._name = Value
        End Set
    End Property

    ''' <summary> Holds the fields. </summary>
    Private _field As String

    '''<summary>
    '''  Gets or sets the column <see cref="Field">field</see> name. This string is used in the report 
    '''  body text to identify a column (e.g., |Column1|).
    '''</summary>
    Public Property Field() As String
        Get
            ' The Add overloads set it on every column they create and refuse Nothing.
            Return Me._field
        End Get
        Set(ByVal Value As String)
            Me._field = Value
        End Set
    End Property

    ''' <summary> Holds the left-most position. </summary>
    Private _left As Integer

    '''<summary>
    '''  Gets or sets the left position of the column.  This is used to set the column width.
    '''</summary>
    Public Property Left() As Integer
        Get
            ' Overwritten by ReportColumnCollection.SetEvenSpacing, which places the columns end
            ' to end starting at 0.
            Return Me._left
        End Get
        Set(ByVal Value As Integer)
            Me._left = Value
        End Set
    End Property

    ''' <summary> Holds the width of the column. </summary>
    Private _width As Integer

    ''' <summary>
    ''' Gets or sets the column width.  This is set by the
    ''' <see cref="ReportColumnCollection">Column collection</see> so that the user does not
    ''' have to set it.
    ''' </summary>
    Friend Property Width() As Integer
        Get
            ' Friend, so only this assembly can set it; it stays 0 unless SetEvenSpacing runs.
            Return _width
        End Get
        Set(ByVal Value As Integer)
            _width = Value
        End Set
    End Property


#End Region

#Region " PRIVATE/PROTECTED DEFINITIONS "


    '''<summary>
    ''' Instantiates the class.
    '''</summary>
    Private Sub onInstantiate()
        Dim activity As String = String.Empty
        Try
            ' Only the activity is recorded here; nothing else runs inside the Try.
            activity = "instantiating"
        Catch ex As BaseException
            ' Wraps a BaseException with a message naming the runtime type and the activity; any
            ' other exception passes through unchanged.
            Me.StatusMessage = String.Format(Globalization.CultureInfo.CurrentCulture, "{0} failed {1}.", Me.GetType(), activity)
            Throw New BaseException(Me.StatusMessage, ex)
        End Try
    End Sub

#End Region

End Class

#End Region
End Namespace

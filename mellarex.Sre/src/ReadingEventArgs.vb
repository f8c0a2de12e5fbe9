''' <summary>
''' Provides event arguments for taking control reading.
''' </summary>
Public Class ReadingEventArgs
    Inherits EventArgs

    ''' <summary>Instantiates the class</summary>
    Public Sub New(ByVal readBuffers As Boolean, ByVal filePathName As String)
        ' Runs the base EventArgs constructor before the two request values are stored.
        MyBase.New()
        ' Only this constructor assigns the flag, so every handler sees the value it was
        ' given.
        Me._readBuffers = readBuffers
        ' The path is stored without checks, so an empty or Nothing path reaches handlers as
        ' it was passed.
        Me._filePathName = filePathName
    End Sub

    ''' <summary>
    ''' Holds true if the instrument buffers were also to be read.
    ''' </summary>
    Private _readBuffers As Boolean
    ''' <summary>
    ''' Holds true if the instrument buffers are to be read.
    ''' </summary>
    Public ReadOnly Property ReadBuffers() As Boolean
        Get
            ' There is no setter, so no handler can change the request that later handlers
            ' see.
            Return Me._readBuffers
        End Get
    End Property

    ''' <summary>
    ''' Holds the full file name where to save the data.
    ''' </summary>
    Private _filePathName As String
    ''' <summary>
    ''' Returns the full file name where to save the data.
    ''' </summary>
    Public ReadOnly Property FilePathName() As String
        Get
            ' Returns the unchecked path given to the constructor.
            Return Me._filePathName
        End Get
    End Property

End Class

Namespace Exceptions

    ''' <summary> Thin wrapper for working with stack line entries.</summary>
    Friend Class StackEntry

#Region " CONSTRUCTION "

        ''' <summary>
        ''' Parse an individual line.
        ''' </summary>
        ''' <param name="line">A single line from a stack trace.</param>
        Public Sub New(ByVal line As String)

            ' An empty or missing line skips ParseLine, so every text field stays Nothing rather
            ' than empty, and IsFramework then reads True.
            If line Is Nothing OrElse line.Length = 0 Then
            Else
                ParseLine(line)
            End If
        End Sub
#End Region

#Region " METHODS "

        ''' <summary>
        ''' Returns true if the entry belongs to the framework, false otherwise.
        ''' </summary>
        Public ReadOnly Property IsFramework() As Boolean
            Get
                ' IIf yields 1 or 0 and CBool turns that into True or False; an entry counts as
                ' framework when it has no position, which happens when the trace line has no "in
                ' file:line" part.
                Return (CBool(IIf(Position Is Nothing OrElse Position.Trim.Length = 0, 1, 0)))
            End Get
        End Property

        ''' <summary>
        ''' Returns the text of a field selected by its name (case insensitive),
        ''' or nothing if the name is not known.
        ''' </summary>
        Public Function GetText(ByVal memberName As String) As String
            ' Select Case 0 matches the first case whose case-insensitive String.Compare under
            ' Gopher.CultureInfo returns 0, that is the first name equal to memberName;
            ' GetText("FILE") returns File, and an unknown name falls to Case Else.
            Select Case 0
                Case String.Compare(memberName, "method", True, Gopher.CultureInfo) : Return Me.Method
                Case String.Compare(memberName, "methodInt16", True, Gopher.CultureInfo) : Return Me.MethodInt16
                Case String.Compare(memberName, "file", True, Gopher.CultureInfo) : Return Me.File
                Case String.Compare(memberName, "fullfile", True, Gopher.CultureInfo) : Return Me.FullFile
                Case String.Compare(memberName, "position", True, Gopher.CultureInfo) : Return Me.Position
                ' RowNumber is the only numeric field and is formatted under the same culture;
                ' ParseLine never sets it, so it stays 0 unless a caller assigns it.
                Case String.Compare(memberName, "rownumber", True, Gopher.CultureInfo) : Return Me.RowNumber.ToString(Gopher.CultureInfo)
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Parses an individual line of the trace.
        ''' </summary>
        ''' <param name="line">A single line from the trace.</param>
        Public Sub ParseLine(ByVal line As String)

            ' All text fields are reset first, so a reused entry keeps nothing from a previous
            ' line and every early return below leaves empty strings rather than Nothing.
            Me._method = String.Empty
            Me._methodShort = String.Empty
            Me._fullFile = String.Empty
            Me._position = String.Empty
            Me._file = String.Empty

            If line Is Nothing OrElse line.Length = 0 Then
                Return
            End If

            'Break the line up into a few pieces.

            line = line.Trim()

            ' in cases where Total Exception is used to write Exception
            ' usually the last line is blank.
            ' just return empty
            ' otherwise it will cause other errors.
            If line Is Nothing OrElse line.Length = 0 Then
                Return
            End If

            ' Only the exact three-character "at " prefix is removed; any other leading word stays
            ' in Method.
            If line.StartsWith("at ") Then
                line = line.Substring(3)
            End If

            If line Is Nothing OrElse line.Length = 0 Then
                Return
            End If

            Dim lineParts() As String = line.Split(")"c)

            Debug.WriteLine(line)

            ' Method keeps everything before the first ")", including the opening parenthesis and
            ' the parameters.
            Me._method = lineParts(0)
            ' The text before the last "(" is "Foo.Bar.Baz", and the text after its last "." is
            ' "Baz", the bare method name.
            Me._methodShort = StackEntry.SubstringAfter(StackEntry.SubstringBefore(lineParts(0), "("), ".")

            If lineParts.GetLength(0) > 1 Then
                line = lineParts(1).Trim()

                If line Is Nothing OrElse line.Length = 0 Then
                    Return
                End If

                If line.StartsWith("in ") Then
                    line = line.Substring(3)
                End If

                Me._fullFile = StackEntry.SubstringBefore(line, ":").Trim()
                Me._position = StackEntry.SubstringAfter(line, ":").Trim()

                If Position IsNot Nothing AndAlso Position.StartsWith("line ") Then
                    ' Drops the five-character "line " prefix, leaving "42".
                    Me._position = Position.Substring(5)
                End If

                Me._file = StackEntry.SubstringBefore(StackEntry.SubstringAfter(line, "\"), ":").Trim()
            End If
        End Sub

#End Region

#Region " PROPERTIES "

        Private _method As String

        ''' <summary>
        ''' The text of the method with no leading substrings (no leading &quot; at &quot; how ever many spaces, etc).
        ''' Includes the assembly name, the namespace, the module name, the method name and the parameters.</summary>
        Public Property Method() As String
            Get
                Return Me._method
            End Get
            Set(ByVal value As String)
                Me._method = value
            End Set
        End Property

        ''' <summary>
        ''' Not filled by parsing; holds whatever number a caller assigns.
        ''' </summary>
        Private _rowNumber As Integer
        ''' <summary>
        ''' Gets or sets the row number associated with this entry.
        ''' </summary>
        Public Property RowNumber() As Integer
            Get
                Return Me._rowNumber
            End Get
            Set(ByVal value As Integer)
                Me._rowNumber = value
            End Set
        End Property

        Private _methodShort As String
        ''' <summary>
        ''' Gets or sets the int16 method name
        ''' </summary>
        Public Property MethodInt16() As String
            Get
                Return Me._methodShort
            End Get
            Set(ByVal value As String)
                Me._methodShort = value
            End Set
        End Property

        Private _file As String
        ''' <summary>
        ''' Gets or sets the file name (without the full path).</summary>
        Public Property File() As String
            Get
                Return Me._file
            End Get
            Set(ByVal value As String)
                Me._file = value
            End Set
        End Property

        Private _fullFile As String
        ''' <summary>
        ''' the file name (with the full path).</summary>
        Public Property FullFile() As String
            Get
                Return Me._fullFile
            End Get
            Set(ByVal value As String)
                Me._fullFile = value
            End Set
        End Property

        Private _position As String
        ''' <summary>
        ''' Gets or sets the line number where the line is located.  It can be used to find the exact spot of the error.</summary>
        Public Property Position() As String
            Get
                Return Me._position
            End Get
            Set(ByVal value As String)
                Me._position = value
            End Set
        End Property

#End Region

#Region " SHARED "

        ''' <summary>
        ''' Reads in the string, search in it for the last 
        ''' occurance of the search string, and returns 
        ''' the rest of the string.
        ''' </summary>
        ''' <param name="source">The source string to read from.</param>
        ''' <param name="search">The string to use as the marker.</param>
        ''' <returns>A string containing every character after 
        ''' search if found, string.Empty otherwise.</returns>
        <Diagnostics.DebuggerStepThrough()> _
        Public Shared Function SubstringAfter(ByVal source As String, ByVal search As String) As String

            If source Is Nothing Then
                Return String.Empty
            ElseIf search Is Nothing Then
                Return String.Empty
            Else

                ' LastIndexOf makes the last match win; the result starts one character after the
                ' match start, which skips the whole marker for the one-character markers
                ' ParseLine passes.
                Dim i As Integer = source.LastIndexOf(search)

                If i >= 0 Then
                    Return source.Substring(i + 1)
                Else
                    Return String.Empty
                End If

            End If

        End Function

        ''' <summary>
        ''' Reads in the string, search in it for the last 
        ''' occurance of the search string, and returns 
        ''' the string prior to the search string.</summary>
        ''' <param name="source">The source string to read from.</param>
        ''' <param name="search">The string to use as the marker.</param>
        ''' <returns>A string containing every character before the
        ''' search if found, string.Empty otherwise.</returns>
        <Diagnostics.DebuggerStepThrough()> _
        Public Shared Function SubstringBefore(ByVal source As String, ByVal search As String) As String

            If source Is Nothing Then
                Return String.Empty
            ElseIf search Is Nothing Then
                Return String.Empty
            Else

                Dim i As Integer = source.LastIndexOf(search)

                If i >= 0 Then
                    ' Returns everything before the last match; a missing marker and a Nothing
                    ' argument both give String.Empty.
                    Return source.Substring(0, i)
                Else
                    Return String.Empty
                End If

            End If
        End Function

#End Region

    End Class
End Namespace

' Stand-in for the FileListBox of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility),
' which is not to be had here. Lists the names of the files in Path that match Pattern.

Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>A list box of the file names in a folder.</summary>
    Public Class FileListBox
        Inherits ListBox

        Private _path As String = Directory.GetCurrentDirectory()
        ''' <summary>Gets or sets the folder whose files are listed.</summary>
        Public Property Path() As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                _path = value
                Me.Refresh()
            End Set
        End Property

        Private _pattern As String = "*.*"
        ''' <summary>Gets or sets the file patterns, separated by semicolons.</summary>
        Public Property Pattern() As String
            Get
                Return _pattern
            End Get
            Set(ByVal value As String)
                _pattern = value
                Me.Refresh()
            End Set
        End Property

        Private _readOnly As Boolean = True
        ''' <summary>Gets or sets whether read-only files are listed.</summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
                Me.Refresh()
            End Set
        End Property

        ''' <summary>Gets the name of the selected file.</summary>
        Public ReadOnly Property FileName() As String
            Get
                If Me.SelectedIndex < 0 Then Return String.Empty
                Return CStr(Me.Items(Me.SelectedIndex))
            End Get
        End Property

        ''' <summary>Lists the files again and repaints.</summary>
        Public Overrides Sub Refresh()
            Me.Items.Clear()
            If Not String.IsNullOrEmpty(_path) AndAlso Directory.Exists(_path) Then
                Dim names As New List(Of String)
                ' Patterns match regardless of case, as on Windows.
                For Each file As FileInfo In New DirectoryInfo(_path).GetFiles()
                    If Not _readOnly AndAlso file.IsReadOnly Then Continue For
                    For Each part As String In _pattern.Split(";"c)
                        If part.Trim().Length > 0 AndAlso file.Name.ToUpperInvariant() Like part.Trim().ToUpperInvariant() Then
                            names.Add(file.Name)
                            Exit For
                        End If
                    Next
                Next
                names.Sort(StringComparer.OrdinalIgnoreCase)
                Me.Items.AddRange(names.ToArray())
            End If
            MyBase.Refresh()
        End Sub

    End Class

End Namespace

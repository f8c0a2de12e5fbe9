Namespace WinForms
''' <summary> Form methods. </summary>
''' <remarks> Created from legacy code. </remarks>
Public NotInheritable Class Manager

#Region " CONSTRUCTION AND CLEANUP "
    ''' <summary> Hide the default constructor. </summary>
    Private Sub New()
        ' Private, so the class cannot be created; every member is Shared.
        MyBase.New()
    End Sub

#End Region

    ''' <summary>
    ''' Applies the system flat style to the buttons, group boxes and labels of the control collection.
    ''' </summary>
    ''' <returns>False.</returns>
    Public Shared Function ApplySystemFlatStyle(ByVal winFormControls As Control.ControlCollection) As Boolean

        ' The whole control tree is flattened first, so controls inside panels and group boxes are
        ' styled too; other control types are left as they are.
        Dim items() As Control = RetrieveControls(winFormControls)
        Dim index As Integer
        For index = 0 To items.Length - 1
            ' ButtonBase covers buttons, check boxes and radio buttons alike.
            If TypeOf items(index) Is ButtonBase Then
                CType(items(index), ButtonBase).FlatStyle = FlatStyle.System
            Else
                If TypeOf items(index) Is GroupBox Then
                    CType(items(index), GroupBox).FlatStyle = FlatStyle.System
                Else
                    If TypeOf items(index) Is Label Then
                        CType(items(index), Label).FlatStyle = FlatStyle.System
                    End If
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Return the control based on the point specified.
    ''' </summary>
    ''' <param name="containerControl"></param>
    ''' <param name="helpEvent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ControlRequestingHelp(ByVal containerControl As Control, ByVal helpEvent As HelpEventArgs) As Control

        ' Missing arguments give Nothing instead of an exception, the same result as a point over
        ' no child.
        If containerControl Is Nothing Then Return Nothing
        If helpEvent Is Nothing Then Return Nothing

        ' Get the client area coordinates
        Dim cursorLocation As Point = containerControl.PointToClient(helpEvent.MousePos)

        Dim controlIndex As Integer
        '
        ' Loops through all the controls, Searching For the first control
        ' that contains the point specified (the mouse location)
        '
        For controlIndex = 0 To containerControl.Controls.Count - 1
            ' Child bounds are in the container's client coordinates, which is why the
            ' screen-based MousePos was converted with PointToClient. Only direct children are
            ' tested, and the first in collection order wins, which in Windows Forms is the
            ' front-most in z-order.
            Dim ctlBounds As Rectangle = containerControl.Controls(controlIndex).Bounds
            '
            If ctlBounds.Contains(cursorLocation) Then
                '
                Return containerControl.Controls(controlIndex)
            End If
        Next controlIndex

        ' If not found return nothing.
        Return Nothing

    End Function

    ''' <summary>
    ''' Build a column style.
    ''' </summary>
    ''' <param name="headerText">Specifies the column header.</param>
    ''' <param name="mappingName">Specifies the name of the data field to display.</param>
    ''' <param name="width">Specifies the data column width.</param>
    ''' <returns>A column style.</returns>
    ''' <remarks></remarks>
    Public Shared Function BuildColumnStyle(ByVal headerText As String, ByVal mappingName As String,
                                     ByVal width As Integer) As DataGridColumnStyle
        ' The column is a DataGridTextBoxColumn for the DataGrid control. MappingName must match a
        ' column name in the bound table for data to appear, and the width is in pixels.
        Dim value As New DataGridTextBoxColumn
        value.HeaderText = headerText
        value.MappingName = mappingName
        value.Width = width
        Return value
    End Function

    ''' <summary>
    ''' Search and select combo box item.
    ''' </summary>
    ''' <param name="combo"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    Public Shared Function SearchAndSelect(ByVal combo As ComboBox, ByVal e As System.Windows.Forms.KeyPressEventArgs) As Integer
        ' A null combo gives -1. Control characters such as Backspace keep the current index,
        ' while a null event argument goes straight to the search.
        If combo Is Nothing Then Return -1
        If e IsNot Nothing Then
            If Char.IsControl(e.KeyChar) Then Return combo.SelectedIndex
        End If
        Dim selectionStart As Integer = combo.SelectionStart
        Dim selectionLength As Integer = combo.SelectionLength
        ' FindString matches the first item that starts with the typed text, ignoring case, and
        ' returns -1 when none does; with items Apple and Apricot, the text 'apr' selects index 1.
        Dim foundAt As Integer = combo.FindString(combo.Text)
        If foundAt >= 0 Then
            ' Selecting the item replaces the edit text with the item's text, so the caret and
            ' selection saved above are put back afterwards.
            combo.SelectedIndex = foundAt
            combo.SelectionStart = selectionStart
            combo.SelectionLength = selectionLength
            Return foundAt
        End If

        ' With no match the text and selection stay as typed, and the current index is returned.
        Return combo.SelectedIndex
    End Function

    ''' <summary>
    ''' Search and select combo box item.
    ''' </summary>
    ''' <param name="combo">The combo.</param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SearchAndSelect(ByVal combo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs) As Integer

        ' Null arguments throw here, unlike the KeyPress overload, which returns -1 for a null
        ' combo. Only keys whose Keys name is one character pass the next check: Keys.A gives 'A'
        ' and continues, while Keys.D5 ('D5') or Keys.NumPad0 return the current index unchanged.
        If combo Is Nothing Then Throw New ArgumentNullException("combo")
        If e Is Nothing Then Throw New ArgumentNullException("e")

        ' Check if the first character is not a letter like 0-9 on the numeric keypad.
        ' These generate a long string that makes no sense late comparing with a
        ' display text.
        ' In this case we do not change the selection, so simply exit this event.
        ' Note that the comparison is done with a string with either one or two characters.
        If e.KeyCode.ToString.Length > 1 Then Return combo.SelectedIndex

        ' Save the selection status to see if pressing on key increased the selection length.
        ' Starting Net Framework 1.1, pressing a char on the keyboard replaces the current selection
        ' Hence the selection length typically should be zero in the SelectedIndexChanged event handler
        Dim selectionStart As Integer = combo.SelectionStart
        Dim selectionLength As Integer = combo.SelectionLength

        ' Get the next match
        '
        ' Returns the zero-based index of the first item found; returns -1 if no match is found.
        ' FindString(System.String s): Finds the first item in the combo box that starts with the specified string.
        ' Performs a case-insensitive search, thus, there is no need to lowercase.
        '
        Dim foundAt As Integer = combo.FindString(combo.Text)

        ' If the combo.FindString method finds no match, it returns -1
        If foundAt >= 0 Then
            combo.SelectedIndex = foundAt
            'Increase selection length because pressing a char replaces any selection
            combo.SelectionStart = selectionStart
            combo.SelectionLength = selectionLength
            Return foundAt
        End If

        Return combo.SelectedIndex
    End Function

    ''' <summary>
    ''' CopyControlProperties matches these names exactly and case-sensitively, and a listed
    ''' property is never copied.
    ''' </summary>
    Private Shared dontCopyNames() As String = {"WindowTarget"}
    ''' <summary>
    ''' Copy all properties from one control to another; used in making wrapper controls.
    ''' </summary>
    ''' <param name="source"></param>
    ''' <param name="destination"></param>
    ''' <remarks>Adapted from Inside C#, page 541</remarks>
    Public Shared Sub CopyControlProperties(ByVal source As Control, ByVal destination As Control)
        ' A null source or destination makes the call do nothing.
        If source Is Nothing Then Return
        If destination Is Nothing Then Return

        Dim pi As System.Reflection.PropertyInfo
        ' Each PropertyInfo comes from the source's type, so the destination must be of that type
        ' or one derived from it, otherwise SetValue throws. Properties arrive in no guaranteed
        ' order, so properties that depend on each other are set in whatever order reflection
        ' gives.
        For Each pi In source.GetType.GetProperties()
            ' Only copy those we can read, write, and non-indexed props
            If pi.GetIndexParameters().Length = 0 Then
                If Array.IndexOf(dontCopyNames, pi.Name) < 0 Then
                    ' And evaluates both tests. Read-only, write-only and indexed properties are
                    ' skipped, and an exception from any getter or setter stops the copy part way.
                    If pi.CanRead And pi.CanWrite Then
                        pi.SetValue(destination, pi.GetValue(source, Nothing), Nothing)
                    End If
                End If
            End If
        Next pi
    End Sub

    ''' <summary>
    ''' Check all controls and all children controls recursively for valid input
    ''' </summary>
    ''' <param name="validatedContainerControl">Specifies a reference to an instance of 
    ''' <see cref="Control">container control</see> containing controls to validate.
    ''' </param>
    ''' <returns>True if valid</returns>
    ''' <remarks></remarks>
    Public Shared Function ValidatedControls(ByVal validatedContainerControl As ContainerControl) As Boolean

        ' A null container counts as invalid.
        If validatedContainerControl Is Nothing Then Return False

        Dim controlItems As Control() = Manager.RetrieveControls(validatedContainerControl.Controls)
        Dim index As Integer
        For index = 0 To controlItems.Length - 1
            ' Each control in the flattened tree, parents before children, is focused in turn and
            ' the container validated, so each control's Validating and Validated events can run.
            ' The first failure returns False, and a container with no controls returns True.
            controlItems(index).Focus()
            ' 2031 control events does the job.
            If Not validatedContainerControl.Validate() Then
                Return False
            End If
        Next

        ' Mono's ContainerControl.Validate validates nothing; ValidateChildren checks the enabled,
        ' visible controls, those the loop above can focus.
        Return validatedContainerControl.ValidateChildren(ValidationConstraints.Enabled Or ValidationConstraints.Visible)

    End Function

    ''' <summary>
    ''' Retrieve all the control starting with the Form's control collection
    ''' </summary>
    ''' <param name="winFormControls">Specifies the reference to the collection of form controls.</param>
    ''' <returns>An array of <see cref="Control">controls</see>.</returns>
    Public Shared Function RetrieveControls(ByVal winFormControls As Control.ControlCollection) As Control()

        ' Walks the tree breadth first with a queue of control collections instead of recursion,
        ' so controls come out level by level: a form holding a Panel with a TextBox inside and a
        ' Button gives Panel, Button, TextBox.
        Dim controlItems As New ArrayList
        Dim controlCollections As New Queue
        ' A Nothing collection is also enqueued; it fails the type test below, is dequeued, and an
        ' empty array results.
        controlCollections.Enqueue(winFormControls)

        Dim controlsCollection As Control.ControlCollection
        Dim controlItem As Control, itemIndex As Integer
        Do While controlCollections.Count > 0
            '
            ' Peek returns the next object in the queue, but does not modify the queue.
            If TypeOf controlCollections.Peek Is Control.ControlCollection Then
                ' Dequeue Removes and returns the next object in the queue.
                controlsCollection = CType(controlCollections.Dequeue, Control.ControlCollection)
                If controlsCollection.Count > 0 Then
                    For itemIndex = 0 To controlsCollection.Count - 1
                        ' The recursion is done by looping through the collection as
                        ' opposed to having an actual procedure call itself.
                        controlItem = controlsCollection.Item(itemIndex)
                        controlItems.Add(controlItem)
                        ' If a control item has controls then enqueue its collection of controls.
                        If controlItem.Controls IsNot Nothing Then
                            ' Every control's collection is queued, even an empty one, which the
                            ' Count check then skips.
                            controlCollections.Enqueue(controlItem.Controls)
                        End If
                    Next
                End If
            Else
                ' Pops the element in the queue.
                controlCollections.Dequeue()
            End If
        Loop

        ' Add the controls to the items array
        If controlItems.Count > 0 Then
            ' VB array bounds are upper indexes, so Count - 1 gives exactly Count slots.
            Dim controls(controlItems.Count - 1) As Control
            controlItems.CopyTo(controls)
            Return controls
        End If

        ' Returns an empty array, never Nothing, so callers can loop without a null check.
        Return New Control() {}

    End Function

End Class
End Namespace

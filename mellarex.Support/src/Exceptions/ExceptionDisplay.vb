' Turns an exception chain into plain text and shows it in a modal form with Abort and Continue
' buttons. BuildDetails starts at the outer exception and follows each InnerException. For each
' one it writes the type name and message, then the stack lines that StackEntry does not flag as
' framework. ShowDialog fills the read-only box with that text on every call before showing the
' form, and it returns the DialogResult of the button pressed.
Namespace Exceptions

    ''' <summary>
    ''' Shows an exception, its inner exceptions and the program's own stack entries, and lets
    ''' the user abort the program or go on.
    ''' </summary>
    Public Class ExceptionDisplay
        Inherits System.Windows.Forms.Form

        Private WithEvents _detailsTextBox As New TextBox
        Private WithEvents _abortButton As New Button
        Private WithEvents _continueButton As New Button

        Public Sub New()
            MyBase.New()
            Me.Text = Product.File.Title()
            Me.ClientSize = New Size(520, 320)
            Me.StartPosition = FormStartPosition.CenterScreen
            Me._detailsTextBox.Multiline = True
            Me._detailsTextBox.ReadOnly = True
            Me._detailsTextBox.ScrollBars = ScrollBars.Both
            ' The box fills the 520 by 320 client area with an 8-pixel margin and is anchored on
            ' all sides, so it grows with the form; the buttons sit below it, anchored to the
            ' bottom-right corner.
            Me._detailsTextBox.SetBounds(8, 8, 504, 268)
            Me._detailsTextBox.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            Me._abortButton.Text = "&Abort"
            Me._abortButton.DialogResult = DialogResult.Abort
            Me._abortButton.SetBounds(352, 284, 76, 26)
            Me._continueButton.Text = "&Continue"
            Me._continueButton.DialogResult = DialogResult.Ignore
            Me._continueButton.SetBounds(436, 284, 76, 26)
            Me._abortButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me._continueButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            Me.Controls.AddRange(New Control() {Me._detailsTextBox, Me._abortButton, Me._continueButton})
            ' Enter and Escape both press Continue, which returns Ignore, so only a click on Abort
            ' returns Abort.
            Me.AcceptButton = Me._continueButton
            Me.CancelButton = Me._continueButton
        End Sub

        ''' <summary>Returns the text shown for the exception.</summary>
        Public Shared Function BuildDetails(ByVal ex As System.Exception) As String
            Dim builder As New System.Text.StringBuilder
            ' Passing Nothing skips the loop and returns an empty string.
            Do Until ex Is Nothing
                builder.AppendFormat(Gopher.CultureInfo, "{0}: {1}{2}", ex.GetType.Name, ex.Message, Environment.NewLine)
                If ex.StackTrace IsNot Nothing Then
                    ' Splitting on line feed and trimming a trailing carriage return gives clean
                    ' lines for both line-ending styles.
                    For Each line As String In ex.StackTrace.Split(ControlChars.Lf)
                        Dim entry As New StackEntry(line.TrimEnd(ControlChars.Cr))
                        If Not entry.IsFramework Then
                            builder.AppendFormat(Gopher.CultureInfo, "   {0} {1}{2}", entry.Method, entry.Position, Environment.NewLine)
                        End If
                    Next
                End If
                ex = ex.InnerException
            Loop
            Return builder.ToString
        End Function

        ''' <summary>Shows the exception; returns Abort when the user ends the program.</summary>
        Public Overloads Function ShowDialog(ByVal ex As System.Exception) As DialogResult
            Me._detailsTextBox.Text = BuildDetails(ex)
            Return MyBase.ShowDialog()
        End Function

    End Class

End Namespace

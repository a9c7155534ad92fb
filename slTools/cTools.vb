''' <summary>
''' Small shared helpers. IsEmail and IsInteger check text without throwing. GetInput builds a modal
''' one-line prompt at run time, and GetFullExceptionText flattens an exception and its inner chain
''' into text.
''' </summary>
Public NotInheritable Class cTools

    Public Shared Function IsEmail(ByVal text As String) As Boolean
        Return text IsNot Nothing AndAlso System.Text.RegularExpressions.Regex.IsMatch(text, "^[^@\s]+@[^@\s]+\.[^@\s.]+$")
    End Function

    Public Shared Function IsInteger(ByVal text As String) As Boolean
        Dim value As Integer
        ' TryParse uses the current culture and fails on "12,5", on out-of-range values and on
        ' Nothing, rather than throwing.
        Return Integer.TryParse(text, value)
    End Function

    ''' <summary>Asks for one line of text; returns Nothing when the user cancels.</summary>
    Public Shared Function GetInput(ByVal prompt As String, ByVal maxLength As Integer) As String
        Using dlg As New Form With {.Name = "frmInput", .Text = prompt, .FormBorderStyle = FormBorderStyle.FixedDialog,
                                    .MinimizeBox = False, .MaximizeBox = False, .ClientSize = New Size(336, 92),
                                    .StartPosition = FormStartPosition.CenterParent}
            ' A TextBox MaxLength of 0 means no limit.
            Dim tbInput As New TextBox With {.Name = "tbInput", .MaxLength = maxLength, .Location = New Point(12, 32), .Width = 312}
            Dim btOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(168, 60)}
            Dim btCancel As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(249, 60)}
            dlg.Controls.AddRange(New Control() {New Label With {.Text = prompt, .AutoSize = True, .Location = New Point(12, 10)}, tbInput, btOK, btCancel})
            dlg.AcceptButton = btOK
            dlg.CancelButton = btCancel
            ' Cancel, Escape or the title-bar close button all give a result other than OK, so the
            ' caller gets Nothing.
            If dlg.ShowDialog() = DialogResult.OK Then Return tbInput.Text
            Return Nothing
        End Using
    End Function

    ''' <summary>Type and message of the exception and of each inner one, then the stack trace.</summary>
    Public Shared Function GetFullExceptionText(ByVal ex As Exception) As String
        Dim sb As New System.Text.StringBuilder
        Dim inner As Exception = ex
        While inner IsNot Nothing
            sb.AppendLine(inner.GetType.FullName & ": " & inner.Message)
            inner = inner.InnerException
        End While
        ' Only the outermost exception's stack trace is appended, after one line per exception in
        ' the chain.
        Return sb.Append(ex.StackTrace).ToString
    End Function
End Class

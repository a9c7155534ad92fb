''' <summary>
''' Shows the program's own modal message box. Each Show overload hands its one to three texts to
''' ShowLines, which joins them with line breaks into one label. ShowLines then adds a system icon
''' for Error, Warning, Information or Question and sizes the window around the text and icon. The
''' form and its label are named "SyvozaMessage" and "lblMessage", the names the dialog tests search
''' for. frmStatus is a separate non-modal window: Show(text) sets its label, shows it and paints it
''' at once.
''' </summary>
Public Enum SyvozaMessageBoxButtons
    OK
End Enum

''' <summary>The program's message box: one or more texts, one under the other.</summary>
Public NotInheritable Class SyvozaMessage

    Public Shared Function Show(ByVal text As String, ByVal caption As String, Optional ByVal buttons As SyvozaMessageBoxButtons = SyvozaMessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Return ShowLines(caption, icon, text)
    End Function

    Public Shared Function Show(ByVal text1 As String, ByVal text2 As String, ByVal caption As String, Optional ByVal buttons As SyvozaMessageBoxButtons = SyvozaMessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Return ShowLines(caption, icon, text1, text2)
    End Function

    Public Shared Function Show(ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal caption As String, Optional ByVal buttons As SyvozaMessageBoxButtons = SyvozaMessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
        Return ShowLines(caption, icon, text1, text2, text3)
    End Function

    Private Shared Function ShowLines(ByVal caption As String, ByVal icon As MessageBoxIcon, ByVal ParamArray texts() As String) As DialogResult
        Using dlg As New Form With {.Name = "SyvozaMessage", .Text = caption, .FormBorderStyle = FormBorderStyle.FixedDialog,
                                    .MinimizeBox = False, .MaximizeBox = False, .StartPosition = FormStartPosition.CenterParent}
            ' MaximumSize with height 0 makes the label wrap at 480 pixels and grow downward
            ' without limit.
            Dim lblMessage As New Label With {.Name = "lblMessage", .Text = String.Join(vbCrLf, texts), .AutoSize = True,
                                              .MaximumSize = New Size(480, 0), .Location = New Point(56, 16)}
            Dim btOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            dlg.Controls.AddRange(New Control() {lblMessage, btOK})
            Dim image As Icon = Nothing
            Select Case icon
                ' MessageBoxIcon.Hand and Stop share Error's value, as Exclamation shares
                ' Warning's and Asterisk shares Information's, so those cases are covered too.
                Case MessageBoxIcon.Error : image = SystemIcons.Error
                Case MessageBoxIcon.Warning : image = SystemIcons.Warning
                Case MessageBoxIcon.Information : image = SystemIcons.Information
                Case MessageBoxIcon.Question : image = SystemIcons.Question
            End Select
            If image IsNot Nothing Then dlg.Controls.Add(New PictureBox With {.Image = image.ToBitmap, .Location = New Point(12, 16), .Size = New Size(32, 32)})
            ' The button's right edge is placed at the label's right edge or 200, whichever is
            ' larger. Its top is 12 below the label's bottom or 48, the icon's bottom (16 + 32). A
            ' label ending at x 150 and y 30, with a 75 by 23 button, gives a button at (125, 60)
            ' and a client area of 212 by 95.
            btOK.Location = New Point(Math.Max(lblMessage.Right, 200) - btOK.Width, Math.Max(lblMessage.Bottom, 48) + 12)
            dlg.ClientSize = New Size(btOK.Right + 12, btOK.Bottom + 12)
            dlg.AcceptButton = btOK
            ' The same button accepts and cancels, so Enter and Escape both close the box with OK.
            ' Closing it from the title bar gives Cancel.
            dlg.CancelButton = btOK
            Return dlg.ShowDialog()
        End Using
    End Function
End Class

''' <summary>A small window that tells what is running until it is closed.</summary>
Public Class frmStatus
    Inherits Form

    Private ReadOnly lblStatus As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Name = "frmStatus"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 64)
        Controls.Add(lblStatus)
    End Sub

    Public Overloads Sub Show(ByVal text As String)
        lblStatus.Text = text
        ' Refresh paints the window at once, so the text appears even when the caller goes
        ' straight on to long work without pumping messages.
        Show()
        Refresh()
    End Sub
End Class

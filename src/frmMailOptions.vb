' Edits the workstation's mail-sending settings held in defs.MyPoste through a modal dialog.
' ShowDialog copies each setting into the controls before showing the form, and SaveOptions
' validates the port and writes every control back. Both the OK button and the test button go
' through SaveOptions, so running a test stores the entered values even if the dialog is later
' closed another way.
Imports Syvoza.slBase
Imports Syvoza.slTools
Public Class frmMailOptions

    Public Shadows Function ShowDialog() As System.Windows.Forms.DialogResult
        ' The auth panel starts disabled; assigning Checked below raises CheckedChanged when the
        ' value changes, and that handler sets the panel's state.
        pnlAuth.Enabled = False
        tbEmail.Text = defs.MyPoste.MailSender
        tbNom.Text = defs.MyPoste.MailSenderClearName
        tbSMTP.Text = defs.MyPoste.SMTPServer
        tbSMTPPort.Text = CStr(defs.MyPoste.SMTPPort)
        chkUseAuthentification.Checked = defs.MyPoste.SMTPUseAuth
        tbUser.Text = defs.MyPoste.SMTPUser
        tbPass.Text = defs.MyPoste.SMTPPass
        chkUseSSL.Checked = defs.MyPoste.SMTPUseSSL
        Return MyBase.ShowDialog
    End Function

    Private Function SaveOptions() As Boolean
        ' The port is checked before any field is written, so a non-integer port leaves every
        ' setting unchanged.
        If cTools.IsInteger(tbSMTPPort.Text) = False Then
            SyvozaMessage.Show("Le port SMTP doit être un nombre entier", "Erreur de saisie")
            Return False
        End If
        defs.MyPoste.MailSender = tbEmail.Text
        defs.MyPoste.MailSenderClearName = tbNom.Text
        defs.MyPoste.SMTPServer = tbSMTP.Text
        defs.MyPoste.SMTPPort = CInt(tbSMTPPort.Text)
        defs.MyPoste.SMTPUseAuth = chkUseAuthentification.Checked
        defs.MyPoste.SMTPUser = tbUser.Text
        defs.MyPoste.SMTPPass = tbPass.Text
        defs.MyPoste.SMTPUseSSL = chkUseSSL.Checked
        Return True
    End Function

    Private Sub TestMailSend()
        ' Settings are saved first because SendMail is called without server details and relies on
        ' what is stored.
        If SaveOptions() = False Then
            Exit Sub
        End If
        Dim sDest As String
        sDest = cTools.GetInput("Email du destinataire", 256)
        ' A Nothing result from GetInput skips the send.
        If Not sDest Is Nothing Then
            Dim oStatus As New frmStatus
            oStatus.Show("Test d'envoi en cours ...")
            ' Failures come back as a returned exception rather than being thrown; Nothing means
            ' the send succeeded.
            Dim oError As Exception = cMailSend.SendMail(sDest, "Test d'envoi Syvoza", "Message de test des paramètres d'envoi de mails", Nothing, "", False)
            oStatus.Close()
            If oError Is Nothing Then
                SyvozaMessage.Show("L'envoi du mail à réussi, veuillez vérifier que vous l'avez bien reçu.", "Succès")
            Else
                SyvozaMessage.Show("Echec de l'envoi du mail:", oError.ToString, "Echec")
            End If
        End If
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOK.Click
        If Not SaveOptions() Then
            ' Resetting DialogResult to None keeps the dialog open so the port can be corrected.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Exit Sub
        End If
    End Sub

    Private Sub chkUseAuthentification_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseAuthentification.CheckedChanged
        pnlAuth.Enabled = chkUseAuthentification.Checked
    End Sub

    Private Sub btTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btTest.Click
        TestMailSend()
    End Sub
End Class

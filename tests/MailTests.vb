Public Class MailTests
    Inherits DialogTest

    <Fact>
    Public Sub ContentIsRememberedUnlessTheCallerSuppliesIt()
        ' A title unique to each run keeps a value remembered from an earlier run from passing the
        ' final option check.
        Dim instructionsShown As New List(Of Boolean), title As String = "Relance " & Guid.NewGuid.ToString
        WhenShown("frmMailContent", Sub(f)
                                        Find(Of TextBox)(f, "tbMailTitle").Text = title
                                        Find(Of TextBox)(f, "tbMailMessage").Text = "Bonjour"
                                        ' With no Instructions set, the instructions label is
                                        ' hidden, so the first dialog records False.
                                        instructionsShown.Add(Find(Of Label)(f, "lblInstructions").Visible)
                                        Click(f, "btOK")
                                    End Sub)
        Using dlg As New frmMailContent
            Assert.Equal(DialogResult.OK, dlg.ShowDialog())
        End Using

        Dim optionsOpened As Boolean
        WhenShown("frmMailContent", Sub(f)
                                        instructionsShown.Add(Find(Of Label)(f, "lblInstructions").Visible)
                                        Click(f, "btMailOpt")
                                    End Sub)
        WhenShown("frmMailOptions", Sub(o)
                                        optionsOpened = True
                                        Click(o, "btCancel")
                                        ' This cancel handler is armed only once the options
                                        ' dialog has been handled, so it acts on the content
                                        ' dialog after options close.
                                        WhenShown("frmMailContent", Sub(f) Click(f, "btCancel"))
                                    End Sub)
        Using dlg As New frmMailContent With {.Instructions = "Choisissez le texte"}
            dlg.ShowDialog()
            ' Though this dialog was cancelled, Subject and Message still hold what the first
            ' dialog entered.
            Assert.Equal(title, dlg.Subject)
            Assert.Equal("Bonjour", dlg.Message)
            Assert.Equal({False, True}, instructionsShown)
            Assert.True(optionsOpened)
        End Using

        WhenShown("frmMailContent", Sub(f) Click(f, "btOK"))
        Using dlg As New frmMailContent With {.Subject = "Facture 12"}
            dlg.ShowDialog()
            Assert.Equal("Facture 12", dlg.Subject)
            ' A subject supplied by the caller is shown and returned, but it does not replace the
            ' remembered title.
            Assert.Equal(title, gDialogOptMgr.GetOption(dlg, "MailTitle", ""))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreSavedOnOkAndABadPortKeepsTheDialogOpen()
        ' Known starting values let the refusal check tell whether anything was saved.
        MyPoste.SMTPServer = "ancien"
        MyPoste.SMTPPort = 25
        MyPoste.SMTPUseAuth = False
        Dim refused As Func(Of String) = Nothing, openAfterRefusal As Boolean, authFollows As Boolean
        WhenShown("frmMailOptions", Sub(f)
                                        ' The authentication panel follows the checkbox: it is
                                        ' disabled before the box is ticked and enabled after.
                                        authFollows = Not Find(Of Panel)(f, "pnlAuth").Enabled
                                        Find(Of CheckBox)(f, "chkUseAuthentification").Checked = True
                                        authFollows = authFollows AndAlso Find(Of Panel)(f, "pnlAuth").Enabled
                                        Find(Of TextBox)(f, "tbSMTP").Text = "smtp.syvoza.test"
                                        Find(Of TextBox)(f, "tbUser").Text = "caisse"
                                        ' A port that is not an integer raises the message and
                                        ' keeps the dialog open without writing any setting.
                                        Find(Of TextBox)(f, "tbSMTPPort").Text = "25x"
                                        refused = NextMessage()
                                        Click(f, "btOK")
                                        openAfterRefusal = f.Visible AndAlso MyPoste.SMTPServer = "ancien"
                                        Find(Of TextBox)(f, "tbSMTPPort").Text = "587"
                                        Click(f, "btOK")
                                    End Sub)
        Using dlg As New frmMailOptions
            Assert.Equal(DialogResult.OK, dlg.ShowDialog())
        End Using
        Assert.True(authFollows)
        Assert.Contains("nombre entier", refused())
        Assert.True(openAfterRefusal)
        Assert.Equal("smtp.syvoza.test", MyPoste.SMTPServer)
        Assert.Equal(587, MyPoste.SMTPPort)
        Assert.True(MyPoste.SMTPUseAuth)
        Assert.Equal("caisse", MyPoste.SMTPUser)

        ' Cancel must leave MyPoste as the first dialog saved it.
        WhenShown("frmMailOptions", Sub(f)
                                        Find(Of TextBox)(f, "tbSMTP").Text = "autre"
                                        Click(f, "btCancel")
                                    End Sub)
        Using dlg As New frmMailOptions
            Assert.Equal(DialogResult.Cancel, dlg.ShowDialog())
        End Using
        Assert.Equal("smtp.syvoza.test", MyPoste.SMTPServer)
    End Sub

    <Fact>
    Public Sub TestMailReachesTheServerAndAFailedSendIsReported()
        Dim log As String = IO.Path.Combine(IO.Path.GetTempPath(), "syvoza-smtpd.log")
        Dim subject As String = "Test d'envoi Syvoza"
        ' Counting before the send keeps messages logged by earlier runs out of the result.
        Dim before As Integer = CountOf(log, subject)
        Dim success As Func(Of String) = Nothing, statusLeftOpen, cancelStopped As Boolean
        WhenShown("frmMailOptions", Sub(f)
                                        Find(Of TextBox)(f, "tbEmail").Text = "caisse@syvoza.test"
                                        Find(Of TextBox)(f, "tbSMTP").Text = "127.0.0.1"
                                        Find(Of TextBox)(f, "tbSMTPPort").Text = "2525"
                                        Find(Of CheckBox)(f, "chkUseAuthentification").Checked = False
                                        Find(Of CheckBox)(f, "chkUseSSL").Checked = False
                                        ' Cancelling the recipient prompt must send nothing, so
                                        ' the count stays at its starting value.
                                        WhenShown("frmInput", Sub(i) DirectCast(i.CancelButton, Button).PerformClick())
                                        Click(f, "btTest")
                                        cancelStopped = CountOf(log, subject) = before
                                        WhenShown("frmInput", Sub(i)
                                                                  i.Controls.Find("tbInput", True).Single.Text = "patron@syvoza.test"
                                                                  success = NextMessage()
                                                                  DirectCast(i.AcceptButton, Button).PerformClick()
                                                              End Sub)
                                        Click(f, "btTest")
                                        ' The status form must be gone once the test send returns.
                                        statusLeftOpen = Application.OpenForms.Cast(Of Form).Any(Function(o) o.Name = "frmStatus")
                                        Click(f, "btCancel")
                                    End Sub)
        Using dlg As New frmMailOptions
            dlg.ShowDialog()
        End Using
        Assert.True(cancelStopped)
        Assert.False(statusLeftOpen)
        Assert.Contains("réussi", success())
        ' Polls up to 50 times at 100 ms each, about five seconds, since the log line can appear
        ' after the send call has returned.
        For i As Integer = 1 To 50
            If CountOf(log, subject) > before Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(before + 1, CountOf(log, subject))

        ' Pointing at a different port makes this send fail, and SendMail reports the failure as a
        ' non-Nothing result.
        MyPoste.SMTPPort = 2599
        Assert.NotNull(cMailSend.SendMail("patron@syvoza.test", subject, "", Nothing, "", False))
    End Sub

    Private Shared Function CountOf(ByVal log As String, ByVal subject As String) As Integer
        ' A missing log counts as zero matches.
        If Not IO.File.Exists(log) Then Return 0
        ' FileShare.ReadWrite lets the log be read while another process keeps it open for
        ' writing.
        Using reader As New IO.StreamReader(New IO.FileStream(log, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            ' Splits the log on LF and counts lines holding the subject header, so each logged
            ' message with this subject adds one.
            Return reader.ReadToEnd.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.Contains("Subject: " & subject))
        End Using
    End Function
End Class

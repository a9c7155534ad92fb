<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailOptions
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbEmail = New System.Windows.Forms.TextBox()
        Me.tbSMTP = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.chkUseAuthentification = New System.Windows.Forms.CheckBox()
        Me.tbUser = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbPass = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlAuth = New System.Windows.Forms.Panel()
        Me.tbSMTPPort = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkUseSSL = New System.Windows.Forms.CheckBox()
        Me.tbNom = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btTest = New System.Windows.Forms.Button()
        Me.pnlAuth.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbEmail
        '
        Me.tbEmail.Location = New System.Drawing.Point(141, 18)
        Me.tbEmail.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbEmail.Name = "tbEmail"
        Me.tbEmail.Size = New System.Drawing.Size(230, 26)
        Me.tbEmail.TabIndex = 0
        '
        'tbSMTP
        '
        Me.tbSMTP.Location = New System.Drawing.Point(138, 103)
        Me.tbSMTP.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbSMTP.Name = "tbSMTP"
        Me.tbSMTP.Size = New System.Drawing.Size(230, 26)
        Me.tbSMTP.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(16, 23)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Adresse e-mail"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(14, 108)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(111, 20)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Serveur SMTP"
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btOK.Location = New System.Drawing.Point(308, 337)
        Me.btOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(112, 35)
        Me.btOK.TabIndex = 7
        Me.btOK.Text = "&Ok"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(440, 337)
        Me.btCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(112, 35)
        Me.btCancel.TabIndex = 8
        Me.btCancel.Text = "&Annuler"
        '
        'chkUseAuthentification
        '
        Me.chkUseAuthentification.AutoSize = True
        Me.chkUseAuthentification.Location = New System.Drawing.Point(20, 145)
        Me.chkUseAuthentification.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkUseAuthentification.Name = "chkUseAuthentification"
        Me.chkUseAuthentification.Size = New System.Drawing.Size(311, 24)
        Me.chkUseAuthentification.TabIndex = 4
        Me.chkUseAuthentification.Text = "Le serveur requiert une authentification"
        Me.chkUseAuthentification.UseVisualStyleBackColor = True
        '
        'tbUser
        '
        Me.tbUser.Location = New System.Drawing.Point(146, 5)
        Me.tbUser.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbUser.Name = "tbUser"
        Me.tbUser.Size = New System.Drawing.Size(230, 26)
        Me.tbUser.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Nom d'utilisateur"
        '
        'tbPass
        '
        Me.tbPass.Location = New System.Drawing.Point(146, 45)
        Me.tbPass.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbPass.Name = "tbPass"
        Me.tbPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tbPass.Size = New System.Drawing.Size(230, 26)
        Me.tbPass.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(10, 49)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Mot de passe"
        '
        'pnlAuth
        '
        Me.pnlAuth.Controls.Add(Me.tbUser)
        Me.pnlAuth.Controls.Add(Me.tbPass)
        Me.pnlAuth.Controls.Add(Me.Label1)
        Me.pnlAuth.Controls.Add(Me.Label2)
        Me.pnlAuth.Location = New System.Drawing.Point(52, 180)
        Me.pnlAuth.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pnlAuth.Name = "pnlAuth"
        Me.pnlAuth.Size = New System.Drawing.Size(394, 88)
        Me.pnlAuth.TabIndex = 5
        '
        'tbSMTPPort
        '
        Me.tbSMTPPort.Location = New System.Drawing.Point(500, 103)
        Me.tbSMTPPort.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbSMTPPort.Name = "tbSMTPPort"
        Me.tbSMTPPort.Size = New System.Drawing.Size(48, 26)
        Me.tbSMTPPort.TabIndex = 3
        Me.tbSMTPPort.Text = "25"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(402, 108)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 20)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Port SMTP"
        '
        'chkUseSSL
        '
        Me.chkUseSSL.AutoSize = True
        Me.chkUseSSL.Location = New System.Drawing.Point(20, 300)
        Me.chkUseSSL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkUseSSL.Name = "chkUseSSL"
        Me.chkUseSSL.Size = New System.Drawing.Size(118, 24)
        Me.chkUseSSL.TabIndex = 6
        Me.chkUseSSL.Text = "Utiliser SSL"
        Me.chkUseSSL.UseVisualStyleBackColor = True
        '
        'tbNom
        '
        Me.tbNom.Location = New System.Drawing.Point(141, 54)
        Me.tbNom.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.tbNom.Name = "tbNom"
        Me.tbNom.Size = New System.Drawing.Size(230, 26)
        Me.tbNom.TabIndex = 1
        Me.tTip.SetToolTip(Me.tbNom, "C'est le nom qui apparaitra en clair lors de l'envoi d'un mail")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(16, 58)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 20)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Nom"
        '
        'btTest
        '
        Me.btTest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btTest.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btTest.Location = New System.Drawing.Point(13, 337)
        Me.btTest.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btTest.Name = "btTest"
        Me.btTest.Size = New System.Drawing.Size(125, 35)
        Me.btTest.TabIndex = 19
        Me.btTest.Text = "Tester l'envoi ..."
        '
        'frmMailOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(557, 370)
        Me.Controls.Add(Me.btTest)
        Me.Controls.Add(Me.tbNom)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkUseSSL)
        Me.Controls.Add(Me.tbSMTPPort)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pnlAuth)
        Me.Controls.Add(Me.chkUseAuthentification)
        Me.Controls.Add(Me.tbSMTP)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.tbEmail)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btCancel)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmMailOptions"
        Me.Text = "Options d'envoi de mail"
        Me.pnlAuth.ResumeLayout(False)
        Me.pnlAuth.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents tbSMTP As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents chkUseAuthentification As System.Windows.Forms.CheckBox
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbPass As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlAuth As System.Windows.Forms.Panel
    Friend WithEvents tbSMTPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkUseSSL As System.Windows.Forms.CheckBox
    Friend WithEvents tbNom As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btTest As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailContent
    Inherits slBase.frmBaseDlg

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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbMailTitle = New System.Windows.Forms.TextBox()
        Me.tbMailMessage = New System.Windows.Forms.TextBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btMailOpt = New System.Windows.Forms.Button()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Titre de l'email"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Message de l'email"
        '
        'tbMailTitle
        '
        Me.tbMailTitle.Location = New System.Drawing.Point(112, 39)
        Me.tbMailTitle.Name = "tbMailTitle"
        Me.tbMailTitle.Size = New System.Drawing.Size(424, 20)
        Me.tbMailTitle.TabIndex = 14
        '
        'tbMailMessage
        '
        Me.tbMailMessage.AcceptsReturn = True
        Me.tbMailMessage.Location = New System.Drawing.Point(112, 65)
        Me.tbMailMessage.Multiline = True
        Me.tbMailMessage.Name = "tbMailMessage"
        Me.tbMailMessage.Size = New System.Drawing.Size(424, 74)
        Me.tbMailMessage.TabIndex = 15
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(374, 149)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 18
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(461, 149)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 19
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btMailOpt
        '
        Me.btMailOpt.Location = New System.Drawing.Point(7, 149)
        Me.btMailOpt.Name = "btMailOpt"
        Me.btMailOpt.Size = New System.Drawing.Size(106, 23)
        Me.btMailOpt.TabIndex = 20
        Me.btMailOpt.Text = "Options de mail ..."
        Me.btMailOpt.UseVisualStyleBackColor = True
        '
        'lblInstructions
        '
        Me.lblInstructions.AutoSize = True
        Me.lblInstructions.Location = New System.Drawing.Point(4, 9)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(107, 13)
        Me.lblInstructions.TabIndex = 21
        Me.lblInstructions.Text = "Instructions de l'email"
        '
        'frmMailContent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 182)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbMailTitle)
        Me.Controls.Add(Me.tbMailMessage)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btMailOpt)
        Me.Name = "frmMailContent"
        Me.Text = "Envoi de mail"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbMailTitle As System.Windows.Forms.TextBox
    Friend WithEvents tbMailMessage As System.Windows.Forms.TextBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btMailOpt As System.Windows.Forms.Button
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailEdit
    Inherits slBase.frmBaseDlg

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMailEdit))
        Me.lblDestinataire = New System.Windows.Forms.Label()
        Me.lblAdresseEmail = New System.Windows.Forms.Label()
        Me.lblCategorie = New System.Windows.Forms.Label()
        Me.tbDest = New System.Windows.Forms.TextBox()
        Me.tbAddress = New System.Windows.Forms.TextBox()
        Me.cbCategory = New System.Windows.Forms.ComboBox()
        Me.btValiderF8 = New System.Windows.Forms.Button()
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDestinataire
        '
        resources.ApplyResources(Me.lblDestinataire, "lblDestinataire")
        Me.lblDestinataire.Name = "lblDestinataire"
        '
        'lblAdresseEmail
        '
        resources.ApplyResources(Me.lblAdresseEmail, "lblAdresseEmail")
        Me.lblAdresseEmail.Name = "lblAdresseEmail"
        '
        'lblCategorie
        '
        resources.ApplyResources(Me.lblCategorie, "lblCategorie")
        Me.lblCategorie.Name = "lblCategorie"
        '
        'tbDest
        '
        resources.ApplyResources(Me.tbDest, "tbDest")
        Me.tbDest.Name = "tbDest"
        '
        'tbAddress
        '
        resources.ApplyResources(Me.tbAddress, "tbAddress")
        Me.tbAddress.Name = "tbAddress"
        '
        'cbCategory
        '
        Me.cbCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCategory.FormattingEnabled = True
        resources.ApplyResources(Me.cbCategory, "cbCategory")
        Me.cbCategory.Name = "cbCategory"
        '
        'btValiderF8
        '
        Me.btValiderF8.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btValiderF8, "btValiderF8")
        Me.btValiderF8.Name = "btValiderF8"
        Me.btValiderF8.UseVisualStyleBackColor = True
        '
        'btAnnuler
        '
        Me.btAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btAnnuler, "btAnnuler")
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'frmMailEdit
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btAnnuler
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btValiderF8)
        Me.Controls.Add(Me.cbCategory)
        Me.Controls.Add(Me.tbAddress)
        Me.Controls.Add(Me.tbDest)
        Me.Controls.Add(Me.lblCategorie)
        Me.Controls.Add(Me.lblAdresseEmail)
        Me.Controls.Add(Me.lblDestinataire)
        Me.Name = "frmMailEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDestinataire As System.Windows.Forms.Label
    Friend WithEvents lblAdresseEmail As System.Windows.Forms.Label
    Friend WithEvents lblCategorie As System.Windows.Forms.Label
    Friend WithEvents tbDest As System.Windows.Forms.TextBox
    Friend WithEvents tbAddress As System.Windows.Forms.TextBox
    Friend WithEvents cbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents btValiderF8 As System.Windows.Forms.Button
    Friend WithEvents btAnnuler As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecherchePostFilter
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
        Me.components = New System.ComponentModel.Container()
        Me.cFournList = New Syvoza.slTools.CheckedListItemBox(Me.components)
        Me.cCategList = New Syvoza.slTools.CheckedListItemBox(Me.components)
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btClearFilter = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cFournList
        '
        Me.cFournList.FormattingEnabled = True
        Me.cFournList.Location = New System.Drawing.Point(18, 38)
        Me.cFournList.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cFournList.Name = "cFournList"
        Me.cFournList.Size = New System.Drawing.Size(210, 319)
        Me.cFournList.TabIndex = 0
        '
        'cCategList
        '
        Me.cCategList.FormattingEnabled = True
        Me.cCategList.Location = New System.Drawing.Point(288, 38)
        Me.cCategList.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cCategList.Name = "cCategList"
        Me.cCategList.Size = New System.Drawing.Size(210, 319)
        Me.cCategList.TabIndex = 1
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btCancel.Location = New System.Drawing.Point(261, 405)
        Me.btCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(112, 35)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btOK.Location = New System.Drawing.Point(387, 405)
        Me.btOK.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(112, 35)
        Me.btOK.TabIndex = 5
        Me.btOK.Text = "Valider"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Fournisseurs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(288, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Catégories"
        '
        'btClearFilter
        '
        Me.btClearFilter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btClearFilter.Location = New System.Drawing.Point(18, 405)
        Me.btClearFilter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btClearFilter.Name = "btClearFilter"
        Me.btClearFilter.Size = New System.Drawing.Size(153, 35)
        Me.btClearFilter.TabIndex = 9
        Me.btClearFilter.Text = "Effacer les filtres"
        Me.btClearFilter.UseVisualStyleBackColor = True
        '
        'frmRecherchePostFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 437)
        Me.Controls.Add(Me.btClearFilter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.cCategList)
        Me.Controls.Add(Me.cFournList)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmRecherchePostFilter"
        Me.Text = "Filtrage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cFournList As Syvoza.slTools.CheckedListItemBox
    Friend WithEvents cCategList As Syvoza.slTools.CheckedListItemBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btClearFilter As System.Windows.Forms.Button
End Class

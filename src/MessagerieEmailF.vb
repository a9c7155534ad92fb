' Two mail dialogs. frmMailContent edits a subject and message and keeps them between uses through
' the dialog option manager, unless a caller sets the text itself. frmMailEdit adds or edits one
' address-book row in a data view passed to its ShowDialog overload. The F8 button, the F8 key or
' Enter on the category box call SaveChanges. SaveChanges sets DialogResult to None on any
' validation failure so the dialog stays open, and sets it to OK only after the row is committed.
Imports Syvoza.slBase
Imports Syvoza.slTools

Public Class frmMailContent
    Inherits frmBaseDlg
    ''' <summary>
    ''' Starts True. Setting Subject or Message clears it, so LoadDialogOptions won't overwrite the
    ''' caller's text with stored values and SaveDialogOptions won't store it.
    ''' </summary>
    Private _saveContent As Boolean = True
    ''' <summary>
    ''' Read only in the Load handler, so it must be set before the form loads; an empty string
    ''' hides the label.
    ''' </summary>
    Public Instructions As String = ""

    Public Property Subject() As String
        Get
            Return tbMailTitle.Text
        End Get
        Set(ByVal Value As String)
            _saveContent = False
            tbMailTitle.Text = Value
        End Set
    End Property
    Public Property Message() As String
        Get
            Return tbMailMessage.Text
        End Get
        Set(ByVal Value As String)
            _saveContent = False
            tbMailMessage.Text = Value
        End Set
    End Property

    Private Sub btMailOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMailOpt.Click
        Using dlg As New frmMailOptions
            dlg.ShowDialog()
        End Using
    End Sub
    Protected Overrides Sub SaveDialogOptions()
        MyBase.SaveDialogOptions()
        If _saveContent Then
            gDialogOptMgr.SetOption(Me, "MailTitle", tbMailTitle.Text)
            gDialogOptMgr.SetOption(Me, "MailMessage", tbMailMessage.Text)
        End If
    End Sub
    Protected Overrides Sub LoadDialogOptions()
        MyBase.LoadDialogOptions()
        If _saveContent Then
            tbMailTitle.Text = gDialogOptMgr.GetOption(Me, "MailTitle", "")
            tbMailMessage.Text = gDialogOptMgr.GetOption(Me, "MailMessage", "")
        End If
    End Sub

    Private Sub frmMailContent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblInstructions.Text = Instructions
        lblInstructions.Visible = Instructions.Length > 0
    End Sub
End Class


Public Class frmMailEdit
    Inherits slBase.frmBaseDlg
    Private dvMail As C1.Data.C1DataView
    Private pos As Integer

    Public Overloads Function ShowDialog(ByVal dvMail As C1.Data.C1DataView, ByVal pos As Integer) As DialogResult
        Me.dvMail = dvMail
        Me.pos = pos

        ' Item index i holds the name of TypeMail value i, so SelectedIndex equals the numeric
        ' type read from and written to the row's "type" column.
        For i As Byte = 0 To 5
            cbCategory.Items.Add(CType(i, slBase.TypeMail).ToString())
        Next
        ' A pos of -1 means a new contact; any other value indexes an existing row of dvMail whose
        ' fields prefill the controls.
        If pos = -1 Then
            cbCategory.SelectedIndex = 0
        Else
            With dvMail(pos)
                tbDest.Text = .Item("description")
                tbAddress.Text = .Item("adresse")
                cbCategory.SelectedIndex = CInt(.Item("type"))
            End With
        End If
        Return MyBase.ShowDialog
    End Function

    ''' <summary>
    ''' Returns the entered address, which stays readable after the dialog closes.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Return tbAddress.Text
        End Get
    End Property

    Private Sub SaveChanges()
        Dim row As C1.Data.C1DataRow
        ' Validation runs in order: both fields filled, then the address format, then name
        ' uniqueness. Each failure returns before any row is created or changed.
        If tbDest.Text Is Nothing OrElse tbDest.Text.Length = 0 OrElse tbAddress.Text Is Nothing OrElse tbAddress.Text.Length = 0 Then
            SyvozaMessage.Show("Vous devez entrer toutes les informations du contact", "Erreur de saisie")
            DialogResult = System.Windows.Forms.DialogResult.None
            Return
        End If
        ' The fax category skips the e-mail format check.
        If cbCategory.SelectedIndex <> slBase.TypeMail.Fax AndAlso Not cTools.IsEmail(tbAddress.Text) Then
            SyvozaMessage.Show("L'adresse e-mail n'est pas dans le bon format !", "Erreur de saisie")
            DialogResult = System.Windows.Forms.DialogResult.None
            Return
        End If
        If pos = -1 Then
            ' Find searches the view for the entered name; any index of 0 or more means that name
            ' is already present.
            If dvMail.Find(tbDest.Text) >= 0 Then
                SyvozaMessage.Show("Ce nom existe déjà dans le carnet d'adresse !", "Erreur de saisie")
                DialogResult = System.Windows.Forms.DialogResult.None
                Return
            End If
            row = dvMail.AddNew
        Else
            ' When editing, a match at the row's own index is allowed, so keeping the same name
            ' passes. For example, when editing row 3, a Find result of 3 proceeds and a result of
            ' 5 is rejected.
            If dvMail.Find(tbDest.Text) >= 0 AndAlso dvMail.Find(tbDest.Text) <> pos Then
                SyvozaMessage.Show("Ce nom existe déjà dans le carnet d'adresse !", "Erreur de saisie")
                DialogResult = System.Windows.Forms.DialogResult.None
                Return
            End If
            row = dvMail(pos)
        End If
        With row
            .Item("description") = tbDest.Text
            .Item("adresse") = tbAddress.Text
            .Item("type") = cbCategory.SelectedIndex
            ' Commits the field values for both a newly added row and an existing one.
            .EndEdit()
        End With
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btValiderF8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btValiderF8.Click
        SaveChanges()
    End Sub
    Private Sub frmMailEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Windows.Forms.Keys.F8 Then
            SaveChanges()
        End If
    End Sub

    Private Sub frmMailEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ' Enter acts like Tab from tbDest up to the control before cbCategory, and saves on
            ' cbCategory; Handled suppresses the default Enter behaviour.
            If ActiveControl.TabIndex >= tbDest.TabIndex And ActiveControl.TabIndex < cbCategory.TabIndex Then
                SendKeys.Send(vbTab)
                e.Handled = True
            ElseIf ActiveControl Is cbCategory Then
                SaveChanges()
                e.Handled = True
            End If
        End If
    End Sub
End Class

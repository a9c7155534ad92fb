''' <summary>
''' Base of every dialog: one tooltip for the designers, keys seen by the form before its
''' controls, remembered options loaded with the dialog and saved when it closes with OK.
''' </summary>
Public Class frmBaseDlg
    Inherits Form

    Protected Friend tTip As New ToolTip

    Public Sub New()
        KeyPreview = True
    End Sub

    Protected Overridable Sub LoadDialogOptions()
    End Sub

    Protected Overridable Sub SaveDialogOptions()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        LoadDialogOptions()
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)
        If Not e.Cancel AndAlso DialogResult = DialogResult.OK Then SaveDialogOptions()
    End Sub
End Class

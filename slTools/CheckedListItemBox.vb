''' <summary>An item of a list: the text shown and the id it stands for.</summary>
Public Class ListItem
    Public ReadOnly Property Text As String
    Public ReadOnly Property Id As Integer

    Public Sub New(ByVal text As String, ByVal id As Integer)
        Me.Text = text
        Me.Id = id
    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>A CheckedListBox of ListItems, ticked and read by their ids.</summary>
Public Class CheckedListItemBox
    Inherits CheckedListBox

    Public Sub New(ByVal container As ComponentModel.IContainer)
        container.Add(Me)
    End Sub

    Public Sub CheckListItems(ByVal ids As List(Of Integer))
        For i As Integer = 0 To Items.Count - 1
            If ids.Contains(CType(Items(i), ListItem).Id) Then SetItemChecked(i, True)
        Next
    End Sub

    Public ReadOnly Property CheckedListItemIds As List(Of Integer)
        Get
            Return CheckedItems.Cast(Of ListItem).Select(Function(item) item.Id).ToList
        End Get
    End Property

    Public Sub UncheckAll()
        For i As Integer = 0 To Items.Count - 1
            SetItemChecked(i, False)
        Next
    End Sub
End Class

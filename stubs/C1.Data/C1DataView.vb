' Stand-in for the commercial ComponentOne C1.Data library, which no registry serves: a view over
' a System.Data table with only what frmMailEdit calls, built on DataView and DataRowView.

''' <summary>Rows of a table in the order of one column, found by that column's value.</summary>
Public Class C1DataView
    Private ReadOnly view As DataView

    Public Sub New(ByVal table As DataTable, ByVal sortColumn As String)
        view = New DataView(table, "", sortColumn, DataViewRowState.CurrentRows)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataRow
        Get
            Return New C1DataRow(view(index))
        End Get
    End Property

    ''' <summary>Index of the row whose sort column holds key, or -1.</summary>
    Public Function Find(ByVal key As Object) As Integer
        Return view.Find(key)
    End Function

    Public Function AddNew() As C1DataRow
        Return New C1DataRow(view.AddNew)
    End Function
End Class

Public Class C1DataRow
    Private ReadOnly row As DataRowView

    Friend Sub New(ByVal row As DataRowView)
        Me.row = row
    End Sub

    Default Public Property Item(ByVal column As String) As Object
        Get
            Return row(column)
        End Get
        Set(ByVal value As Object)
            row(column) = value
        End Set
    End Property

    Public Sub EndEdit()
        row.EndEdit()
    End Sub
End Class

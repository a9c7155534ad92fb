''' <summary>
''' Tests frmRecherchePostFilter against the database named by gDBConfigMgr.cxString. xUnit builds a
''' new instance for each test, so the constructor empties FournMag and Categorie before every test.
''' It then inserts two suppliers of type 1, one client of type 2 and three categories. Each test
''' queues its reading and clicking with WhenShown before calling the modal ShowDialog. After
''' ShowDialog returns, the test checks what the handler captured and the id lists the dialog
''' exposes.
''' </summary>
Public Class FilterTests
    Inherits DialogTest

    Public Sub New()
        Using cn As New MySqlConnector.MySqlConnection(gDBConfigMgr.cxString)
            cn.Open()
            Dim cmd As New MySqlConnector.MySqlCommand("DELETE FROM FournMag; DELETE FROM Categorie", cn)
            cmd.ExecuteNonQuery()
            ' Item1 is the id, Item2 the name and Item3 the type.
            For Each row In {(1, "Zeta Vins", 1), (2, "Alpha Boissons", 1), (3, "Client Martin", 2)}
                cmd = New MySqlConnector.MySqlCommand("INSERT INTO FournMag (id, raison_sociale, type) VALUES (@id, @name, @type)", cn)
                cmd.Parameters.AddWithValue("@id", row.Item1)
                cmd.Parameters.AddWithValue("@name", row.Item2)
                cmd.Parameters.AddWithValue("@type", row.Item3)
                cmd.ExecuteNonQuery()
            Next
            For Each row In {(1, "Vins"), (2, "Bieres"), (3, "Alcools")}
                cmd = New MySqlConnector.MySqlCommand("INSERT INTO Categorie (id, nom) VALUES (@id, @name)", cn)
                cmd.Parameters.AddWithValue("@id", row.Item1)
                cmd.Parameters.AddWithValue("@name", row.Item2)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    Private Shared Function Listed(ByVal f As Form, ByVal name As String) As String
        Dim list As CheckedListItemBox = Find(Of CheckedListItemBox)(f, name)
        ' Items are listed in the box's order, each ticked one prefixed with "[x] ", e.g. "Alpha
        ' Boissons, [x] Zeta Vins".
        Return String.Join(", ", list.Items.Cast(Of ListItem).Select(Function(item) If(list.CheckedItems.Contains(item), "[x] ", "") & item.Text))
    End Function

    <Fact>
    Public Sub FiltersListTheDatabaseTickTheChoicesAndReturnTheTickedIds()
        ' ShowFourn persists in the settings store across tests, so each test sets it explicitly.
        gGlobalOptions.ShowFourn = True
        Dim suppliers As String = Nothing, categories As String = Nothing
        WhenShown("frmRecherchePostFilter", Sub(f)
                                                suppliers = Listed(f, "cFournList")
                                                categories = Listed(f, "cCategList")
                                                ' The categories are listed by name (Alcools,
                                                ' Bieres, Vins), so index 1 is Bieres, id 2.
                                                Find(Of CheckedListItemBox)(f, "cCategList").SetItemChecked(1, True)
                                                Click(f, "btOK")
                                            End Sub)
        Using dlg As New frmRecherchePostFilter
            Assert.Equal(DialogResult.OK, dlg.ShowDialog(New List(Of Integer) From {1}, New List(Of Integer) From {3}))
            ' The type 2 client is absent, and the two suppliers appear sorted by name.
            Assert.Equal("Alpha Boissons, [x] Zeta Vins", suppliers)
            Assert.Equal("[x] Alcools, Bieres, Vins", categories)
            Assert.Equal({1}, dlg.FournFilterList)
            ' Checked ids come in list order: Alcools (3), preselected, then Bieres (2), ticked by
            ' the handler.
            Assert.Equal({3, 2}, dlg.CategFilterList)
        End Using
    End Sub

    <Fact>
    Public Sub ClearUnticksAllAndSuppliersHideWhenTheOptionSaysSo()
        gGlobalOptions.ShowFourn = False
        Dim supplierListShown As Boolean = True
        WhenShown("frmRecherchePostFilter", Sub(f)
                                                ' The visibility is read before the clicks, while
                                                ' the dialog is still shown.
                                                supplierListShown = Find(Of CheckedListItemBox)(f, "cFournList").Visible
                                                Click(f, "btClearFilter")
                                                Click(f, "btOK")
                                            End Sub)
        Using dlg As New frmRecherchePostFilter
            dlg.ShowDialog(New List(Of Integer) From {1}, New List(Of Integer) From {1, 2})
            Assert.False(supplierListShown)
            ' btClearFilter unticks both categories that were passed in, so OK returns an empty
            ' category list.
            Assert.Empty(dlg.CategFilterList)
        End Using
    End Sub
End Class

''' <summary>
''' Checks that the contact edit dialog refuses incomplete, badly formed or duplicate entries, and
''' otherwise adds a row or saves over the row being edited. The constructor builds an in-memory
''' table with one existing contact, which gives the duplicate check and the edit case a target.
''' Each test arms a WhenShown handler before ShowDialog. The handler fills the form, clicks or
''' presses keys, and stores what it saw in captured locals that are asserted after the modal dialog
''' returns. ShowDialog takes the data view and a position, with -1 for a new contact.
''' </summary>
Public Class MailEditTests
    Inherits DialogTest

    Private ReadOnly book As New DataTable

    Public Sub New()
        book.Columns.Add("description", GetType(String))
        book.Columns.Add("adresse", GetType(String))
        book.Columns.Add("type", GetType(Integer))
        book.Rows.Add("Dupont", "dupont@syvoza.test", 0)
    End Sub

    ''' <summary>
    ''' SelectedIndex picks the category by position, so the number passed here is the value the
    ''' type column later holds, as the checks on "1" and "5" show.
    ''' </summary>
    Private Sub Fill(ByVal f As Form, ByVal name As String, ByVal address As String, ByVal category As Integer)
        Find(Of TextBox)(f, "tbDest").Text = name
        Find(Of TextBox)(f, "tbAddress").Text = address
        Find(Of ComboBox)(f, "cbCategory").SelectedIndex = category
    End Sub

    <Fact>
    Public Sub ContactsAreCheckedThenAddedOrWrittenBack()
        ' This local view shadows the table field, so Me.book is the table. Sorting the view by
        ' description is what lets Find look rows up by name.
        Dim book As New C1.Data.C1DataView(Me.book, "description")
        Dim messages As New List(Of Func(Of String)), openAfterEachRefusal As Boolean = True, categories As String() = Nothing
        WhenShown("frmMailEdit", Sub(f)
                                     categories = Find(Of ComboBox)(f, "cbCategory").Items.Cast(Of String).ToArray
                                     ' The three refused cases are an empty name, an address
                                     ' without an at sign, and a name already in the table. Their
                                     ' order matches the three message checks made after the
                                     ' dialog closes.
                                     For Each wrong In {({"", "x@syvoza.test"}, 0), ({"Martin", "martin.syvoza"}, 1), ({"Dupont", "d@syvoza.test"}, 0)}
                                         Fill(f, wrong.Item1(0), wrong.Item1(1), wrong.Item2)
                                         messages.Add(NextMessage())
                                         Click(f, "btValiderF8")
                                         ' Each refusal must leave the form visible and the table
                                         ' at its single original row.
                                         openAfterEachRefusal = openAfterEachRefusal AndAlso f.Visible AndAlso Me.book.Rows.Count = 1
                                     Next
                                     Fill(f, "Martin", "martin@syvoza.test", 1)
                                     Click(f, "btValiderF8")
                                 End Sub)
        Using dlg As New frmMailEdit
            Assert.Equal(DialogResult.OK, dlg.ShowDialog(book, -1))
        End Using
        ' The combo lists the TypeMail names in declaration order, which keeps the selected index
        ' equal to the stored type.
        Assert.Equal([Enum].GetNames(GetType(TypeMail)), categories)
        Assert.True(openAfterEachRefusal)
        Assert.Contains("toutes les informations", messages(0)())
        Assert.Contains("bon format", messages(1)())
        Assert.Contains("existe déjà", messages(2)())
        Dim added As C1.Data.C1DataRow = book(book.Find("Martin"))
        Assert.Equal({"martin@syvoza.test", "1"}, {added("adresse"), added("type").ToString})

        ' Category 5 takes an address that is not an e-mail; F8 saves over the row being edited.
        Dim position As Integer = book.Find("Dupont"), fieldsShown As String = Nothing
        WhenShown("frmMailEdit", Sub(f)
                                     fieldsShown = Find(Of TextBox)(f, "tbAddress").Text
                                     Fill(f, "Dupont", "04 78 00 00 00", 5)
                                     ' Pressing F8 while the address box has focus saves just as
                                     ' the button does.
                                     Press(Find(Of TextBox)(f, "tbAddress"), WM_KEYDOWN, Keys.F8)
                                 End Sub)
        Using dlg As New frmMailEdit
            Assert.Equal(DialogResult.OK, dlg.ShowDialog(book, position))
        End Using
        Assert.Equal("dupont@syvoza.test", fieldsShown)
        Assert.Equal({"04 78 00 00 00", "5"}, {book(position)("adresse"), book(position)("type").ToString})
        ' The edit overwrote the row in place, so two rows remain: the original and the one added
        ' above.
        Assert.Equal(2, Me.book.Rows.Count)
    End Sub

    <Fact>
    Public Sub EnterSavesOnlyOnTheCategory()
        Dim stayedOpen As Boolean
        WhenShown("frmMailEdit", Sub(f)
                                     Fill(f, "Durand", "durand@syvoza.test", 2)
                                     f.ActiveControl = Find(Of TextBox)(f, "tbDest")
                                     ' Enter in the name box must not save; only Enter on the
                                     ' category combo closes the dialog with OK and adds the
                                     ' second row.
                                     Press(f.ActiveControl, WM_CHAR, 13)
                                     stayedOpen = f.Visible AndAlso book.Rows.Count = 1
                                     f.ActiveControl = Find(Of ComboBox)(f, "cbCategory")
                                     Press(f.ActiveControl, WM_CHAR, 13)
                                 End Sub)
        Using dlg As New frmMailEdit
            Assert.Equal(DialogResult.OK, dlg.ShowDialog(New C1.Data.C1DataView(book, "description"), -1))
        End Using
        Assert.True(stayedOpen)
        Assert.Equal(2, book.Rows.Count)
    End Sub
End Class

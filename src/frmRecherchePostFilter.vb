Imports Syvoza.slTools
Imports Syvoza.slConnect

Public Class frmRecherchePostFilter

    ''' <summary>
    ''' Binds both checklists to database queries, checks the ids passed in, then shows the form
    ''' modally; afterwards callers read FournFilterList and CategFilterList.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal lstFourn As List(Of Integer), ByVal lstCat As List(Of Integer)) As DialogResult

        Using dc As New dcCommunDataContext(gDBConfigMgr.cxString)
            ' When suppliers are hidden, the supplier checklist is hidden and gets no data source.
            If gGlobalOptions.ShowFourn Then
                cFournList.DataSource = (From f As FournMag In dc.FournMag Where f.type = 1 Order By f.raison_sociale Select New ListItem(f.raison_sociale, f.id))
            Else
                Label1.Visible = False
                cFournList.Visible = False
            End If
            cCategList.DataSource = (From c As Categorie In dc.Categorie Order By c.nom Select New ListItem(c.nom, c.id))
        End Using

        ' Checking runs after binding, so the passed ids are matched against the newly bound
        ' items.
        cFournList.CheckListItems(lstFourn)
        cCategList.CheckListItems(lstCat)

        Return MyBase.ShowDialog()

    End Function

    Public ReadOnly Property FournFilterList As List(Of Integer)
        Get
            Return cFournList.CheckedListItemIds
        End Get
    End Property

    Public ReadOnly Property CategFilterList As List(Of Integer)
        Get
            Return cCategList.CheckedListItemIds
        End Get
    End Property

    ''' <summary>
    ''' Clears both checklists but leaves the dialog open.
    ''' </summary>
    Private Sub btClearFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearFilter.Click
        cCategList.UncheckAll()
        cFournList.UncheckAll()
    End Sub
End Class

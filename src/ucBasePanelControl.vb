''' <summary>
''' RefreshData does nothing here; panels must override it to requery.
''' </summary>
Public Class ucBasePanelControl
    ''' <summary>
    ''' Permet de redéclencher une requête de sélection des données
    ''' </summary>
    ''' <remarks>Overridable</remarks>
    Public Overridable Sub RefreshData()
    End Sub
End Class

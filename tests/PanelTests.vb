''' <summary>
''' Checks that RefreshData called through a ucBasePanelControl reference runs the subclass
''' override, which counts its calls in Requeried.
''' </summary>
Public Class PanelTests
    Private Class ArticlePanel
        Inherits ucBasePanelControl
        Public Requeried As Integer

        Public Overrides Sub RefreshData()
            Requeried += 1
        End Sub
    End Class

    <Fact>
    Public Sub RefreshDataRequeriesThePanelThatOverridesIt()
        Dim panel As New ArticlePanel
        Dim basePanel As ucBasePanelControl = panel
        basePanel.RefreshData()
        Assert.Equal(1, panel.Requeried)
    End Sub
End Class

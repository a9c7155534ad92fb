' Drives the library as the Syvoza program does: the mail dialogs, the address book, the supplier
' and category filters, then a ticket, a cash-drawer kick and a cheque on the screen printer.
Module Example
    ''' <summary>
    ''' Each dialog sits in its own Using block, so it is disposed as soon as its ShowDialog
    ''' returns.
    ''' </summary>
    Sub Main()
        Using dlg As New Syvoza.slCommun.frmMailContent With {.Instructions = "Texte du mail envoyé avec les factures"}
            dlg.ShowDialog()
        End Using

        ' The view below is sorted on description, so its Find looks rows up by that column; the
        ' table starts with no rows.
        Dim contacts As New DataTable
        contacts.Columns.Add("description", GetType(String))
        contacts.Columns.Add("adresse", GetType(String))
        contacts.Columns.Add("type", GetType(Integer))
        Using dlg As New Syvoza.slCommun.frmMailEdit
            dlg.ShowDialog(New C1.Data.C1DataView(contacts, "description"), -1)
        End Using

        Using dlg As New Syvoza.slCommun.frmRecherchePostFilter
            ' Both id lists are empty, so no supplier or category is preselected, and the chosen
            ' ids are read only when the dialog closes with OK.
            If dlg.ShowDialog(New List(Of Integer), New List(Of Integer)) = DialogResult.OK Then
                Console.WriteLine("Fournisseurs {0}, catégories {1}", String.Join(",", dlg.FournFilterList), String.Join(",", dlg.CategFilterList))
            End If
        End Using

        ' These two settings go to the per-user settings store, so they stay in force on later
        ' runs as well as for the three printers below.
        gTicketOptMgr.UseUSBPrinter = False
        gTicketOptMgr.PortName = "SCR"
        ' Each job uses its own cTicketPrinter, disposed at the end of its Using block.
        Using printer As New Syvoza.slCommun.cTicketPrinter
            printer.PrintHeader(Date.Today.ToShortDateString, Date.Now.ToShortTimeString, False)
            printer.PrintArt("Vin rouge", 12.5)
            printer.PrintTotal(12.5)
            printer.PrintBarCode("3012345678901")
            printer.EndTicket()
        End Using
        Using printer As New Syvoza.slCommun.cTicketPrinter
            printer.OpenDrawer()
        End Using
        Using printer As New Syvoza.slCommun.cTicketPrinter
            printer.PrintChq(12.5, Date.Today.ToShortDateString)
        End Using
    End Sub
End Module

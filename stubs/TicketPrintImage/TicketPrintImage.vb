' Stand-in for TicketPrintImage.exe, which prints the ticket's image on the USB ticket printer:
' called as TicketPrintImage.exe "printer" "image", it records the two in TicketPrintImage.log in
' the temp folder and prints nothing.
Module TicketPrintImage
    Sub Main(ByVal args() As String)
        IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetTempPath(), "TicketPrintImage.log"), String.Join(" | ", args) & vbLf)
    End Sub
End Module

' Stand-in for Windows' notepad.exe, which shows the screen-mode ticket of cTicketPrinter: prints
' the text file it is given to its standard output and appends it to notepad.log in the temp folder.
Module Notepad
    Sub Main(ByVal args() As String)
        Dim text As String = IO.File.ReadAllText(String.Join(" ", args))
        Console.Write(text)
        IO.File.AppendAllText(IO.Path.Combine(IO.Path.GetTempPath(), "notepad.log"), text)
    End Sub
End Module

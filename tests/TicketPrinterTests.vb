Imports Syvoza.slBase.SyvozaConstants

Public Class TicketPrinterTests
    Inherits DialogTest

    ''' <summary>
    ''' ESC/POS control characters used to build the expected byte sequences.
    ''' </summary>
    Private Const ESC As Char = ChrW(27), GS As Char = ChrW(29), LF As Char = ChrW(10)
    ''' <summary>
    ''' Sent tickets are expected to appear in this file. The constructor deletes it so each test
    ''' sees only its own output.
    ''' </summary>
    Private Shared ReadOnly Receipt As String = IO.Path.Combine(IO.Path.GetTempPath(), "syvoza-receipt.bin")

    Public Sub New()
        ' French culture gives the comma decimal that the expected amounts such as 12,50 EUR use.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        ' Every test starts from a USB printer with a LineFeed of 3 and Heure on. Labels 1 to 10
        ' are cleared, which keeps header and footer lines out unless a test sets them.
        With gTicketOptMgr
            .UseUSBPrinter = True
            .USBPrinterName = "SyvozaTicket"
            .PortName = "USB001"
            .LineFeed = 3
            .Thermique = True
            .ForceASCIIPrinter = True
            .Heure = True
            For i As Integer = 1 To 10
                .LblTicket(i) = ""
                .LblFacture(i) = ""
            Next
        End With
        IO.File.Delete(Receipt)
    End Sub

    ''' <summary>What the printer has written to its output file so far, a character a byte.</summary>
    Private Shared Function Written() As String
        Return Latin1(IO.File.ReadAllBytes(Application.StartupPath & "\ticket0.tmp"))
    End Function

    Private Shared Function Latin1(ByVal bytes() As Byte) As String
        Return Text.Encoding.GetEncoding(28591).GetString(bytes)
    End Function

    ''' <summary>Waits for what a stand-in (receipt printer, notepad.exe, TicketPrintImage.exe) writes to its file.</summary>
    Private Shared Function Awaited(ByVal path As String) As String
        ' Waits up to 100 times 100 ms, about ten seconds. On timeout it returns an empty string,
        ' so the caller's assertions fail instead of throwing.
        For i As Integer = 1 To 100
            If IO.File.Exists(path) Then Return Latin1(IO.File.ReadAllBytes(path))
            Threading.Thread.Sleep(100)
        Next
        Return ""
    End Function

    <Fact>
    Public Sub TicketGoesToTheUsbPrinterAsWrittenAfterItsImage()
        gTicketOptMgr.LblTicket(1) = "CAVE SYVOZA"
        gTicketOptMgr.LblTicket(6) = "Merci de votre visite"
        Dim image As String = IO.Path.Combine(Application.StartupPath, "TicketImage.bmp")
        Dim imageLog As String = IO.Path.Combine(IO.Path.GetTempPath(), "TicketPrintImage.log")
        ' An empty image file in the startup folder is enough to make the image print. The image
        ' step is expected to log the USB printer name and the image path.
        IO.File.WriteAllText(image, "")
        IO.File.Delete(imageLog)
        Try
            Using p As New cTicketPrinter
                p.PrintHeader("15/12/2026", "10:30", False)
                p.PrintArt("Vin rouge", 12.5)
                p.PrintSousTotal(12.5)
                p.PrintTotal(15)
                p.PrintSepLine()
                p.PrintBarCode("3012345678901")
                p.PrintFooter(False)
                ' The buffer is read before EndTicket, and the sent ticket must begin with it, so
                ' EndTicket only appends its closing commands.
                Dim body As String = Written()
                p.EndTicket()
                Dim ticket As String = Awaited(Receipt)
                Assert.StartsWith(body, ticket)
                ' Amounts are right-aligned with EUR and the separator is 40 dashes. The barcode
                ' goes out as GS k, with its 13-character length written before the digits.
                For Each part As String In {"15/12/2026 10:30" & LF, "CAVE SYVOZA" & LF, "Vin rouge", "12,50 EUR" & LF, "Sous-total", "Total      15,00 EUR" & LF,
                                            New String("-"c, 40) & LF, GS & "kC" & ChrW(13) & "3012345678901", "Merci de votre visite" & LF}
                    Assert.Contains(part, ticket)
                Next
                ' The ticket closes with a feed of LineFeed lines (here 3), then a reset of print
                ' mode and alignment, then the GS V cut.
                Assert.EndsWith(ESC & "d" & ChrW(3) & ESC & "!" & ChrW(0) & ESC & "a" & ChrW(0) & GS & "VB" & ChrW(0), ticket)
            End Using
            Assert.Equal("SyvozaTicket | " & image & LF, Awaited(imageLog))
        Finally
            IO.File.Delete(image)
        End Try
    End Sub

    <Fact>
    Public Sub ScreenTicketIsShownWithoutEscCommands()
        ' The SCR port sends the ticket to a text view. Line modes must leave no ESC byte there,
        ' lines end with CRLF, and the article line is padded to 32 characters: 9 for the label,
        ' 14 spaces and 9 for the amount.
        gTicketOptMgr.UseUSBPrinter = False
        gTicketOptMgr.PortName = "SCR"
        Dim shown As String = IO.Path.Combine(IO.Path.GetTempPath(), "notepad.log")
        IO.File.Delete(shown)
        Using p As New cTicketPrinter
            p.PrintLn("Bonjour", TicketLineMode.CENTER)
            p.PrintArt("Vin rouge", 12.5, TicketLineMode.FONTB)
            p.EndTicket()
        End Using
        Dim text As String = Awaited(shown)
        Assert.StartsWith("Bonjour" & vbCrLf & "Vin rouge" & Space(14) & "12,50 EUR" & vbCrLf, text)
        Assert.DoesNotContain(CStr(ESC), text)
    End Sub

    <Fact>
    Public Sub DrawerPulseReachesThePrinterAfterTheTicketAlone()
        Using p As New cTicketPrinter
            p.PrintLn("Vin rouge")
            p.EndTicket()
            Assert.Contains("Vin rouge", Awaited(Receipt))
            ' Deleting the file before OpenDrawer shows that the drawer pulse is a separate send
            ' that does not repeat the ticket.
            IO.File.Delete(Receipt)
            p.OpenDrawer()
        End Using
        Dim drawer As String = Awaited(Receipt)
        Assert.Contains(ESC & "p" & ChrW(0) & "<x", drawer)
        Assert.DoesNotContain("Vin rouge", drawer)
    End Sub

    <Fact>
    Public Sub ComPortThatCannotOpenIsNotReportedOpen()
        gTicketOptMgr.UseUSBPrinter = False
        gTicketOptMgr.PortName = "COM99"
        Using p As New cTicketPrinter
            ' A COM port that fails to open leaves IsOpen False instead of throwing from the
            ' constructor.
            Assert.False(p.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub ChequeIsPrintedRotatedAndMirrored()
        gTicketOptMgr.OrdreCheque = "Cave Syvoza"
        gTicketOptMgr.VilleCheque = "Lyon"
        Using p As New cTicketPrinter
            p.PrintChq(123.45, "15/12/2026")
        End Using
        Dim cheque As String = Awaited(Receipt)
        Assert.Contains(ESC & "V" & ChrW(1), cheque)
        Assert.Contains(ESC & "{" & ChrW(1), cheque)
        ' Each of the 36 rows holds one column of the four lines, the last column first.
        Dim rows() As String = cheque.Split(LF).Select(Function(r) r.Substring(Math.Max(0, r.Length - 9))).Where(Function(r) r.Length = 9 AndAlso r.StartsWith("     ")).ToArray
        Assert.Equal(36, rows.Length)
        ' Column j reads character 8 - j of each row, and reversing the rows undoes the
        ' last-column-first order. The 36 rows give 36-character lines, which is why right-aligned
        ' lines are padded to 36.
        Dim column = Function(j As Integer) New String(rows.Reverse.Select(Function(r) r(8 - j)).ToArray).TrimEnd
        Assert.Equal("     **123,45 EUR**", column(0))
        Assert.Equal("**123,45 EUR**".PadLeft(36), column(1))
        Assert.Equal("Cave Syvoza", column(2))
        Assert.Equal("Lyon, le 15/12/2026".PadLeft(36), column(3))
        ' Trailing NUL bytes are dropped before checking that the cheque ends with the cut
        ' command.
        Assert.EndsWith(GS & "VB", cheque.TrimEnd(ChrW(0)))
    End Sub

    <Fact>
    Public Sub ErrorsNameThePortOrTheUsbPrinter()
        Dim messages As New List(Of Func(Of String))
        messages.Add(NextMessage())
        ' With the USB setup, the error names the printer. After switching to COM7, both the
        ' printer error and the drawer error name the port.
        cTicketPrinter.DisplayPrinterError()
        gTicketOptMgr.UseUSBPrinter = False
        gTicketOptMgr.PortName = "COM7"
        messages.Add(NextMessage())
        cTicketPrinter.DisplayPrinterError()
        messages.Add(NextMessage())
        cTicketPrinter.DisplayDrawerError()
        Assert.Contains("imprimante ticket SyvozaTicket", messages(0)())
        Assert.Contains("port COM7", messages(1)())
        Assert.Contains("port COM7", messages(2)())
        Assert.Contains("tiroir-caisse", messages(2)())
    End Sub

    <Fact>
    Public Sub FailedSendsNameTheUsbPrinterOrThePort()
        gTicketOptMgr.USBPrinterName = "ImprimanteAbsente"
        Dim messages As New List(Of Func(Of String)) From {NextMessage()}
        Using p As New cTicketPrinter
            ' Sending to a printer name that does not exist fails, and the message names that
            ' printer.
            p.EndTicket()
        End Using
        ' The port is written through cmd.exe, which this machine lacks, so both sends fail.
        gTicketOptMgr.UseUSBPrinter = False
        gTicketOptMgr.PortName = "LPT1"
        For Each send As Action(Of cTicketPrinter) In {Sub(p As cTicketPrinter) p.EndTicket(), Sub(p As cTicketPrinter) p.OpenDrawer()}
            messages.Add(NextMessage())
            Using p As New cTicketPrinter
                send(p)
            End Using
        Next
        Assert.StartsWith("Erreur d'impression: Erreur d'impression vers ImprimanteAbsente.", messages(0)())
        Assert.Contains("port LPT1.", messages(1)())
        Assert.Contains("port LPT1.", messages(2)())
    End Sub

    <Fact>
    Public Sub ArticleLabelsAreCutToTheWidthOfTheFont()
        gTicketOptMgr.UseUSBPrinter = False
        gTicketOptMgr.PortName = "SCR"
        Dim label As New String("X"c, 50)
        Using p As New cTicketPrinter
            p.PrintArt(label, 1.5)
            p.PrintArt(label, 1.5, TicketLineMode.FONTB)
            p.PrintArt(label, 1.5, TicketLineMode.DBLWIDTH)
            p.PrintArt(label, 1.5, TicketLineMode.FONTB Or TicketLineMode.DBLWIDTH)
            p.PrintArt("Remise", 1.5, TicketLineMode.EMPHASIZED, True)
            ' Each value is the index of the space before the price, found by searching back from
            ' five characters before the end, which skips the space in " EUR". It shows where the
            ' label and padding stop: for example 31 in the default mode, and 7 with FONTB and
            ' DBLWIDTH combined.
            Assert.Equal({31, 23, 11, 7, 35}, Written.Replace(ChrW(0), "").Split(LF).Where(Function(l) l <> "").Select(Function(l) l.LastIndexOf(" "c, l.Length - 5)).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub HeaderLabelsStopAtTheFirstEmptyOne()
        ' With Heure off, the header prints the date alone.
        gTicketOptMgr.Heure = False
        gTicketOptMgr.LblTicket(1) = "L1"
        gTicketOptMgr.LblTicket(2) = "L2"
        gTicketOptMgr.LblTicket(4) = "L4"
        gTicketOptMgr.LblFacture(2) = "F2"
        Using p As New cTicketPrinter
            p.PrintHeader("15/12/2026", "10:30", False)
            Dim ticket As String = Written()
            Assert.Contains("15/12/2026" & LF, ticket)
            Assert.Contains("L1" & LF, ticket)
            Assert.Contains("L2" & LF, ticket)
            ' Label 3 is empty, so label 4 is never reached.
            Assert.DoesNotContain("L4", ticket)
            Assert.Equal(2, ticket.Split({ESC & "d" & ChrW(1)}, StringSplitOptions.None).Length - 1)
            p.PrintHeader("16/12/2026", "10:30", True)
            ' Cutting at the earlier length isolates what the second header added.
            ticket = Written().Substring(ticket.Length)
            ' The invoice header reads LblFacture, whose first entry is empty, so F2 is not
            ' printed and only one feed is written.
            Assert.DoesNotContain("F2", ticket)
            Assert.Equal(1, ticket.Split({ESC & "d" & ChrW(1)}, StringSplitOptions.None).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub TotalIsSplitIntoHtAndTtcOnlyWhenHtIsGiven()
        Using p As New cTicketPrinter
            p.PrintTotal(15, 12.5)
            Dim ticket As String = Written()
            ' When HT is given, both lines fill 40 characters: 8 + 23 + 9 for Total HT and 9 + 22
            ' + 9 for Total TTC.
            Assert.Contains(ESC & "!" & ChrW(8) & ESC & "a" & ChrW(0) & "Total HT" & Space(23) & "12,50 EUR" & LF, ticket)
            Assert.Contains("Total TTC" & Space(22) & "15,00 EUR" & LF, ticket)
            p.PrintTotal(15)
            ticket = Written().Substring(ticket.Length)
            ' Without HT, a single Total line is printed in a different print mode and no HT text
            ' appears.
            Assert.Contains(ESC & "!" & ChrW(48) & ESC & "a" & ChrW(0) & "Total      15,00 EUR" & LF, ticket)
            Assert.DoesNotContain("HT", ticket)
        End Using
    End Sub
End Class

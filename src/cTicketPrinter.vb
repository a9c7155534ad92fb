' Builds receipt output for an ESC/POS-style ticket printer: text lines, label-and-amount lines,
' totals, header and footer labels, an EAN-13 barcode and a rotated cheque layout. The constructor
' reads the shared ticket options to choose the output. A COM port gets every byte at once through
' a SerialPort. Any other setup appends bytes to a temporary file, which EndTicket or OpenDrawer
' later send as a raw USB print job, copy to the named port, or show in Notepad. Every Print call
' passes through SetMode, which emits style and alignment, and then SendCmd writes the text.
Imports System.Threading
Imports System.Text
Imports System.Drawing.Printing
Imports Syvoza.slTools
Imports Syvoza.slBase.defs
Imports Syvoza.slTools.cTools
Imports System.Xml.XPath
Imports Syvoza.slBase.SyvozaConstants

Public Class cTicketPrinter
    Implements IDisposable


    Private disposed As Boolean
    Private moRS232 As IO.Ports.SerialPort
    Private printOutputFile As String
    ''' <summary>
    ''' Counts PrintLn calls over the whole life of the instance. Nothing shown resets it, so the
    ''' pause in PrintLn falls on every 50th line across tickets, not within one ticket.
    ''' </summary>
    Private lineCounter As Integer = 0

    Private Const charEsc As Char = ChrW(27)
    Private Const charGS As Char = ChrW(29)
    Private Const charLF As Char = ChrW(10)

    Private tr As CBaseTrace = CBaseTrace.GetTracePtr
    ''' <summary>
    ''' Code table number that InitPrinter sends after ESC t. Setting CharSet re-initialises the
    ''' printer at once.
    ''' </summary>
    Private _charSet As Integer = 16    'WESTERN

    Public Property CharSet() As Integer
        Set(ByVal Value As Integer)
            _charSet = Value
            ' InitPrinter resets the printer with ESC @ before it selects the table, so any style
            ' set earlier is lost.
            InitPrinter()
        End Set
        Get
            Return _charSet
        End Get
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub New()
        tr.TraceFunctionEntry()
        Try
            ' Only a non-USB port name starting with COM, in any case, opens a serial port. Every
            ' other setup, including SCR for the screen, writes to a temp file that EndTicket
            ' later dispatches.
            If Not gTicketOptMgr.UseUSBPrinter AndAlso gTicketOptMgr.PortName.ToUpper.StartsWith("COM") Then
                tr.TraceVar("COM portName", gTicketOptMgr.PortName, TraceLevel.Verbose)
                moRS232 = My.Computer.Ports.OpenSerialPort(gTicketOptMgr.PortName)
                ' If the port did not open, the printer is not initialised. Exceptions are only
                ' traced, which can leave neither a port nor a file: SendCmd then drops all output
                ' and IsOpen reports False.
                If moRS232.IsOpen Then
                    ' The settings are applied after the port is already open, which SerialPort
                    ' permits. Encoding.Default maps text to the system ANSI code page, so
                    ' accented characters reach the printer as single bytes.
                    Dim cfg As New cCOMPortConfig(gTicketOptMgr.PortConfig)
                    With moRS232
                        .BaudRate = cfg.BaudRate
                        .DataBits = cfg.DataBits
                        .StopBits = cfg.StopBits
                        .Parity = cfg.Parity
                        .Handshake = cfg.Handshake
                        .WriteTimeout = 1500
                        .Encoding = Encoding.Default
                    End With
                    InitPrinter()
                End If
            Else
                ' The file exists only after the first append, because DefinePrintOutputFile
                ' deletes any old file of that name.
                DefinePrintOutputFile()
                InitPrinter()
            End If
        Catch ex As Exception
            tr.TraceMsg(Syvoza.slTools.cTools.GetFullExceptionText(ex))
        End Try
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Picks ticketN.tmp in the application folder, starting at 0. It takes a name that does not
    ''' exist, or whose old file can be deleted. If the delete throws, for example because a print
    ''' job still holds the file, it tries the next index: with ticket0.tmp locked and ticket1.tmp
    ''' absent, it picks ticket1.tmp.
    ''' </summary>
    Private Sub DefinePrintOutputFile()
        tr.TraceFunctionEntry()
        Dim i As Integer = 0
        Do
            printOutputFile = String.Format("{0}\ticket{1}.tmp", Application.StartupPath, i)
            If My.Computer.FileSystem.FileExists(printOutputFile) Then
                Try : My.Computer.FileSystem.DeleteFile(printOutputFile) : Catch ex As Exception : i += 1 : Continue Do : End Try
            End If
            Exit Do
        Loop

        tr.TraceVar("printOutputFile", printOutputFile, TraceLevel.Verbose)
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' The disposing argument is not consulted. Only the serial port is released, the temp file
    ''' stays on disk, and the disposed flag makes a second call do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If Not moRS232 Is Nothing Then
                moRS232.Close()
                moRS232.Dispose()
                moRS232 = Nothing
            End If
        End If
        disposed = True
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            ' With no serial port (file, USB or screen output) this is True when the output file
            ' is defined. A COM port that failed to open reports False.
            If moRS232 Is Nothing Then
                Return printOutputFile IsNot Nothing
            End If
            Return moRS232.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' Both commands go through Print, so SetMode also emits NORMAL style and left alignment ahead
    ''' of each one.
    ''' </summary>
    Public Sub InitPrinter()
        'Initialize the printer
        'Initialize the character code table
        Print(charEsc & "@")
        Print(charEsc & "t" & Chr(_charSet))
    End Sub

    Public Sub PrintLn(ByVal str As String)
        PrintLn(str, TicketLineMode.NORMAL)
    End Sub
    ''' <summary>
    ''' On calls 50, 100 and so on, the calling thread blocks for 5 seconds before the line is
    ''' written.
    ''' </summary>
    Public Sub PrintLn(ByVal str As String, ByVal mode As TicketLineMode)
        lineCounter += 1
        If (lineCounter Mod 50 = 0) Then
            System.Threading.Thread.Sleep(5000)
        End If

        Print(str & charLF, mode)
    End Sub
    Public Sub LineFeed()
        LineFeed(1)
    End Sub
    Public Sub LineFeed(ByVal n As Integer)
        ' Sends ESC d followed by n as a single character. The overload without arguments passes
        ' 1.
        Print(charEsc & "d" & Chr(n))
    End Sub

    Public Sub PrintBarCode(ByVal code As String)
        tr.TraceFunctionEntry()
        ' A code that is null or not exactly 13 characters long is ignored without a message, and
        ' no function exit is traced.
        If (code IsNot Nothing AndAlso code.Length = 13) Then 'EAN 13 only
            Print(charGS & "H" & Chr(2)) 'par db, en dessous
            Print(charGS & "h" & Chr(60)) 'taille code barre; max 255
            LineFeed()
            ' The CENTER mode makes SetMode send centre alignment before GS k. ChrW(13) matches
            ' the 13 characters checked above.
            Print(charGS & "kC" & ChrW(13) & code, TicketLineMode.CENTER) 'code EAN 13
            LineFeed()
            tr.TraceFunctionExit()
        End If
    End Sub

    ''' <summary>
    ''' Turns the raw file into readable text for screen output. Each byte becomes a character, ESC,
    ''' GS and NUL are dropped while the bytes after them stay, and LF becomes CRLF. The file is
    ''' rewritten in place and Notepad starts without waiting. The file name is not renewed
    ''' afterwards.
    ''' </summary>
    Private Sub DisplayTicket()
        Dim sb As New Text.StringBuilder
        Dim sChar As String

        For Each byteChar In My.Computer.FileSystem.ReadAllBytes(printOutputFile)
            sChar = Chr(byteChar)
            If sChar = charEsc OrElse sChar = charGS OrElse sChar = Chr(0) Then
                Continue For
            ElseIf sChar = charLF Then
                sb.Append(vbCrLf)
            Else
                sb.Append(sChar)
            End If
        Next
        My.Computer.FileSystem.WriteAllText(printOutputFile, sb.ToString, False)
        Shell("notepad.exe " & printOutputFile, AppWinStyle.NormalFocus, False)
    End Sub

    ''' <summary>
    ''' The configured feed lines and the GS V sequence are queued first. On a serial port they are
    ''' written at once and nothing more happens here.
    ''' </summary>
    Public Sub EndTicket()
        tr.TraceFunctionEntry()

        LineFeed(gTicketOptMgr.LineFeed)
        Print(charGS & "VB" & ChrW(0))

        If moRS232 Is Nothing Then
            ' Each successful send calls DefinePrintOutputFile, so the next ticket starts in a
            ' fresh file. After a failure the file is kept, and the next ticket is appended after
            ' the unsent bytes.
            If gTicketOptMgr.PortName.ToUpper.StartsWith("SCR") Then
                DisplayTicket()
            ElseIf gTicketOptMgr.UseUSBPrinter Then
                Try
                    ' When GetTicketImage returns a path, the helper program prints it first.
                    ' Shell waits for that program to exit, so the image comes out before the raw
                    ' ticket bytes.
                    Dim res As String = Utils.GetTicketImage()
                    If res IsNot Nothing Then
                        Shell(String.Format("TicketPrintImage.exe ""{0}"" ""{1}""", gTicketOptMgr.USBPrinterName, res), AppWinStyle.Hide, True)
                    End If
                    cRawPrinterHelper.SendFileToPrinter(gTicketOptMgr.USBPrinterName, printOutputFile)
                    DefinePrintOutputFile()
                Catch ex As Exception
                    Syvoza.slTools.SyvozaMessage.Show(String.Format("Erreur d'impression vers {0}. Vérifiez que l'imprimante est bien connectée sur un port USB.", gTicketOptMgr.USBPrinterName), ex.Message, My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                Try
                    ' The file is copied to the port name with cmd's type command and redirection.
                    ' Shell waits for cmd to exit before the file name is renewed.
                    Dim cmd As String = String.Format("{0}\cmd.exe /c type ""{1}"" > {2}", Environment.GetFolderPath(Environment.SpecialFolder.System), printOutputFile, gTicketOptMgr.PortName)
                    tr.TraceVar("cmd", cmd)
                    Shell(cmd, AppWinStyle.Hide, True)
                    DefinePrintOutputFile()
                Catch ex As Exception
                    Syvoza.slTools.SyvozaMessage.Show(String.Format(My.Resources.TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02, vbCrLf, gTicketOptMgr.PortName, ex.Message), My.Resources.TxtErreurDImpression, Syvoza.slTools.SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' These shared helpers only show an error dialog built from the shared options and need no
    ''' printer instance.
    ''' </summary>
    Public Shared Sub DisplayPrinterError()
        If gTicketOptMgr.UseUSBPrinter Then
            Syvoza.slTools.SyvozaMessage.Show(String.Format("Erreur d'impression. Vérifiez que l'imprimante ticket {0} est bien connectée sur un port USB.", gTicketOptMgr.USBPrinterName), My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Syvoza.slTools.SyvozaMessage.Show(My.Resources.TxtErreurDeConnexionALImprimanteTicket, String.Format(My.Resources.TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee, gTicketOptMgr.PortName), My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Public Shared Sub DisplayDrawerError()
        Syvoza.slTools.SyvozaMessage.Show(My.Resources.TxtErrorImpossibleDEnvoyerLOrdreDOuvertureDeTiroirCaisseALImprimanteTicket, String.Format(My.Resources.TxtVerifiezQueLImprimanteEstBrancheeSurLePort0EtQuElleEstAllumee, gTicketOptMgr.PortName), My.Resources.TxtVerifiezQuElleEstBienConnecteeAuTiroirCaisse, My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    Public Sub OpenDrawer()
        tr.TraceFunctionEntry()
        ' The drawer command is queued like any text. On a serial port it goes out immediately and
        ' the branches below are skipped.
        Print(charEsc & "p" & Chr(0) & "<x")
        ' Unlike EndTicket there is no screen branch here, so an SCR setup also takes the cmd copy
        ' path. No feed or cut is added.
        If moRS232 Is Nothing Then
            If gTicketOptMgr.UseUSBPrinter Then
                Try
                    cRawPrinterHelper.SendFileToPrinter(gTicketOptMgr.USBPrinterName, printOutputFile)
                    DefinePrintOutputFile()
                Catch ex As Exception
                    Syvoza.slTools.SyvozaMessage.Show(String.Format("Erreur d'impression vers {0}. Vérifiez que l'imprimante est bien connectée sur un port USB.", gTicketOptMgr.USBPrinterName), ex.Message, My.Resources.TxtErreurDImpression, SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                Try
                    Dim cmd As String = String.Format("{0}\cmd.exe /c type ""{1}"" > {2}", Environment.GetFolderPath(Environment.SpecialFolder.System), printOutputFile, gTicketOptMgr.PortName)
                    tr.TraceVar("cmd", cmd)
                    Shell(cmd, AppWinStyle.Hide, True)
                    DefinePrintOutputFile()
                Catch ex As Exception
                    Syvoza.slTools.SyvozaMessage.Show(String.Format(My.Resources.TxtErreurDImpressionSurLePort10VerifiezQueLImprimanteEstBienConnecteeSurCePort02, vbCrLf, gTicketOptMgr.PortName, ex.Message), My.Resources.TxtErreurDImpression, Syvoza.slTools.SyvozaMessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

        tr.TraceFunctionExit()
    End Sub

    ''' <summary>
    ''' Builds the ESC ! byte by adding bit values, then sends ESC a for alignment. EMPHASIZED Or
    ''' UNDERLINE on a thermal printer gives 8 + 128 = 136, and NORMAL on a non-thermal printer
    ''' gives 1. CENTER wins over RIGHT when both are set.
    ''' </summary>
    Private Sub SetMode(ByVal mode As TicketLineMode)

        'Default mode
        Dim sMode As Integer = 0
        ' The If tests below rely on a non-zero flag result converting to True.
        If (mode And TicketLineMode.FONTB) = 0 AndAlso Not gTicketOptMgr.Thermique Then sMode += 1

        'taille
        If (mode And TicketLineMode.EMPHASIZED) Then sMode += 8
        If (mode And TicketLineMode.DBLHEIGHT) Then sMode += 16
        If (mode And TicketLineMode.DBLWIDTH) Then sMode += 32
        'souligné
        If (mode And TicketLineMode.UNDERLINE) Then sMode += 128

        ' In screen mode SendCmd drops this command and the alignment command, because both start
        ' with ESC.
        SendCmd(charEsc & "!" & Chr(sMode))

        'Aligned
        If (mode And TicketLineMode.CENTER) Then
            SendCmd(charEsc & "a" & ChrW(1))
        ElseIf (mode And TicketLineMode.RIGHT) Then
            SendCmd(charEsc & "a" & ChrW(2))
        Else
            SendCmd(charEsc & "a" & Chr(0))
        End If
    End Sub

    Public Sub Print(ByVal str As String)

        Print(str, TicketLineMode.NORMAL)

    End Sub
    ''' <summary>
    ''' Every Print resends style and alignment, so no setting carries over from one Print call to
    ''' the next.
    ''' </summary>
    Public Sub Print(ByVal str As String, ByVal mode As TicketLineMode)

        SetMode(mode)
        SendCmd(str)

    End Sub

    Private Sub SendCmd(ByVal str As String)

        If moRS232 IsNot Nothing Then
            moRS232.Write(str)
        Else

            If printOutputFile IsNot Nothing Then
                ' In screen mode only strings that start with ESC are filtered out. GS sequences
                ' and plain text still reach the file.
                If Not gTicketOptMgr.PortName.ToUpper.StartsWith("SCR") OrElse Not str.StartsWith(charEsc) Then
                    ' Bytes are appended, never overwritten, so the file grows across calls until
                    ' DefinePrintOutputFile recreates it once it has gone to a printer or port.
                    Dim buf(Len(str) - 1) As Byte
                    Dim i As Integer
                    For i = 1 To Len(str)
                        ' Asc yields the ANSI code-page value, so each character becomes exactly
                        ' one byte.
                        buf(i - 1) = Asc(Mid(str, i, 1))
                    Next
                    My.Computer.FileSystem.WriteAllBytes(printOutputFile, buf, True)
                End If
            End If
        End If

    End Sub

    Public Sub PrintArt(ByVal str As String, ByVal amount As Double)
        PrintArt(str, amount, TicketLineMode.NORMAL, False)
    End Sub
    Public Sub PrintArt(ByVal str As String, ByVal amount As Double, ByVal mode As TicketLineMode)
        PrintArt(str, amount, mode, False)
    End Sub
    ''' <summary>
    ''' Pads the label so that label, space and amount fill one line of 40 columns, 32 in FONTB,
    ''' halved for DBLWIDTH. With Currency True, amount 1234.5 becomes "1,234.50" in en-US (8
    ''' characters). nbChar is then 40 − 9 = 31, the label is cut to 31 and left-aligned, and the
    ''' line totals 40. With DBLWIDTH the label gets 20 − 9 = 11.
    ''' </summary>
    Public Sub PrintArt(ByVal str As String, ByVal amount As Double, ByVal mode As TicketLineMode, ByVal Currency As Boolean)
        Dim nbChar As Integer
        If (mode And TicketLineMode.FONTB) Then nbChar = 32 Else nbChar = 40
        If (mode And TicketLineMode.DBLWIDTH) Then nbChar \= 2

        Dim strAmount As String
        ' Currency True gives a plain number. False adds a currency: the short name from resources
        ' when ASCII output is forced, otherwise the culture's "C" format.
        If Currency Then
            strAmount = amount.ToString("#,##0.00")
        Else
            If gTicketOptMgr.ForceASCIIPrinter Then
                strAmount = amount.ToString("#,##0.00 " & My.Resources.NomDeviseCourt)
            Else
                strAmount = amount.ToString("C")
            End If
        End If
        nbChar -= (strAmount.Length + 1)

        If str.Length > nbChar Then str = str.Substring(0, nbChar)

        ' In NORMAL mode the label prints plain and the amount emphasized. Any other mode applies
        ' to the whole line.
        If mode = TicketLineMode.NORMAL Then

            Print(String.Format("{0,-" & nbChar & "} ", str))
            Print(strAmount & charLF, TicketLineMode.EMPHASIZED)

        Else

            Print(String.Format("{0,-" & nbChar & "} {1}", str, strAmount) & charLF, mode)

        End If
    End Sub

    ''' <summary>
    ''' A line of 40 characters or fewer falls through, so the function returns False, the Boolean
    ''' default.
    ''' </summary>
    Public Function isTooLong(ByVal line As String) As Boolean
        If (line.Length > 40) Then
            Return True
        End If
    End Function

    Public Sub PrintSepLine()
        ' Forty dashes, matching the normal-font width that PrintArt uses.
        PrintLn("----------------------------------------")
    End Sub
    Public Sub PrintSousTotal(ByVal amount As Double)
        PrintSepLine()
        PrintArt(My.Resources.TxtSousTotal, amount, TicketLineMode.EMPHASIZED)
    End Sub

    Public Sub PrintTotal(ByVal amount As Double)
        PrintTotal(amount, 0)
    End Sub

    Public Sub PrintTotal(ByVal amount As Double, ByVal amountHT As Double)
        ' The Double converts to Boolean, so any non-zero net amount prints both the HT and TTC
        ' lines. The one-argument overload passes 0, which prints a single double-size total.
        If amountHT Then
            PrintSepLine()

            PrintArt(My.Resources.TxtTotalHT, amountHT, TicketLineMode.EMPHASIZED)
            PrintArt(My.Resources.TxtTotalTTC, amount, TicketLineMode.EMPHASIZED)
        Else
            PrintSepLine()
            PrintArt(My.Resources.TxtTotalLowercase, amount, TicketLineMode.DBLWIDTH Or TicketLineMode.DBLHEIGHT)
        End If
    End Sub

    ''' <summary>
    ''' Labels 1 to 5 are printed up to the first empty one. If label 1 is empty, i stays 1 and no
    ''' feed follows. After three labels i is 4, and after all five it is 6; both add a feed.
    ''' </summary>
    Public Sub PrintHeader(ByVal theDate As String, ByVal theTime As String, ByVal isFact As Boolean)
        If gTicketOptMgr.Heure Then
            PrintLn(theDate & " " & theTime, TicketLineMode.CENTER)
        Else
            PrintLn(theDate, TicketLineMode.CENTER)
        End If

        LineFeed()
        Dim i As Integer
        If isFact Then
            For i = 1 To 5
                If (gTicketOptMgr.LblFacture(i) = "") Then Exit For
                PrintLn(gTicketOptMgr.LblFacture(i), TicketLineMode.NORMAL)
            Next
        Else
            For i = 1 To 5
                If (gTicketOptMgr.LblTicket(i) = "") Then Exit For
                PrintLn(gTicketOptMgr.LblTicket(i), TicketLineMode.NORMAL)
            Next
        End If
        If i > 1 Then LineFeed()
    End Sub

    ''' <summary>
    ''' The footer uses labels 6 to 10. If label 6 is empty, nothing is printed, not even the
    ''' leading feed.
    ''' </summary>
    Public Sub PrintFooter(ByVal isFact As Boolean)
        Dim i As Integer
        If isFact Then
            If (gTicketOptMgr.LblFacture(6) = "") Then Return
            LineFeed()
            For i = 6 To 10
                If (gTicketOptMgr.LblFacture(i) = "") Then Exit For
                PrintLn(gTicketOptMgr.LblFacture(i), TicketLineMode.NORMAL)
            Next
        Else
            If (gTicketOptMgr.LblTicket(6) = "") Then Return
            LineFeed()
            For i = 6 To 10
                If (gTicketOptMgr.LblTicket(i) = "") Then Exit For
                PrintLn(gTicketOptMgr.LblTicket(i), TicketLineMode.NORMAL)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Prints four lines transposed. Each of the 36 rows sent carries one character position from
    ''' every line and starts with five spaces.
    ''' </summary>
    Public Sub PrintChq(ByVal montant As Double, ByVal dateChq As String)
        Dim w As Integer = 36
        SendCmd(charEsc & "c" & Chr(48) & Chr(4))
        SendCmd(charEsc & "c" & Chr(49) & Chr(4))
        ' Raw commands bypass SetMode. &H20 is the same bit value that SetMode adds for DBLWIDTH.
        SendCmd(charEsc & "!" & Chr(0))
        SendCmd(charEsc & "V" & Chr(1))
        SendCmd(charEsc & "{" & Chr(1))                'mirroir
        SendCmd(charEsc & "!" & Chr(&H20))
        Dim ligne(4) As String
        Dim strMontant As String
        If gTicketOptMgr.ForceASCIIPrinter Then
            strMontant = String.Format("**{0:#,##0.00 " & My.Resources.NomDeviseCourt & "}**", montant)
        Else
            strMontant = String.Format("**{0:c}**", montant)
        End If


        ligne(0) = String.Format("     {0}", strMontant)
        ligne(1) = strMontant.PadLeft(w)
        ligne(2) = String.Format("{0}", gTicketOptMgr.OrdreCheque)
        ligne(3) = String.Format(My.Resources.Txt0VilleCheque1DateCheque, gTicketOptMgr.VilleCheque, dateChq).PadLeft(w)

        Dim strLn As String, i As Integer, j As Integer
        ' Rows run from index 35 down to 0, and within a row from ligne(3) to ligne(0). The first
        ' row holds the last character of each padded line. A line no longer than i contributes a
        ' space, and characters past index 35 are never printed.
        For i = w - 1 To 0 Step -1
            strLn = "     "
            For j = 3 To 0 Step -1
                If ligne(j).Length > i Then
                    strLn &= ligne(j)(i)
                Else
                    strLn &= " "
                End If
            Next
            SendCmd(strLn & charLF)
        Next
        ' EndTicket adds the feed and the cut, and in file mode it dispatches the file.
        EndTicket()
    End Sub

End Class

''' <summary>Serial settings of a COM port from its configuration text "baud,parity,data bits,stop bits[,handshake]", as "9600,N,8,1" or "19200,E,7,2,X".</summary>
Public Class cCOMPortConfig
    Public ReadOnly BaudRate As Integer = 9600
    Public ReadOnly Parity As IO.Ports.Parity = IO.Ports.Parity.None
    Public ReadOnly DataBits As Integer = 8
    Public ReadOnly StopBits As IO.Ports.StopBits = IO.Ports.StopBits.One
    Public ReadOnly Handshake As IO.Ports.Handshake = IO.Ports.Handshake.None

    Public Sub New(ByVal config As String)
        Dim parts() As String = (config & "").ToUpperInvariant.Split(","c).Select(Function(p) p.Trim).ToArray
        If parts.Length > 0 AndAlso parts(0) <> "" Then BaudRate = CInt(parts(0))
        If parts.Length > 1 AndAlso parts(1) <> "" Then
            Parity = {IO.Ports.Parity.None, IO.Ports.Parity.Odd, IO.Ports.Parity.Even, IO.Ports.Parity.Mark, IO.Ports.Parity.Space}("NOEMS".IndexOf(parts(1)(0)))
        End If
        If parts.Length > 2 AndAlso parts(2) <> "" Then DataBits = CInt(parts(2))
        If parts.Length > 3 Then
            Select Case parts(3)
                Case "1.5" : StopBits = IO.Ports.StopBits.OnePointFive
                Case "2" : StopBits = IO.Ports.StopBits.Two
            End Select
        End If
        If parts.Length > 4 Then
            Select Case parts(4)
                Case "X" : Handshake = IO.Ports.Handshake.XOnXOff
                Case "R", "H" : Handshake = IO.Ports.Handshake.RequestToSend
            End Select
        End If
    End Sub
End Class

''' <summary>
''' Sends a file's bytes unchanged to a printer. Here the system's print spooler is CUPS: the file
''' goes to the queue of that name as a raw job.
''' </summary>
Public NotInheritable Class cRawPrinterHelper
    Public Shared Sub SendFileToPrinter(ByVal printerName As String, ByVal fileName As String)
        Dim psi As New ProcessStartInfo("lp", String.Format("-d ""{0}"" -o raw ""{1}""", printerName, fileName)) With
            {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim err As String = p.StandardError.ReadToEnd
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New IO.IOException(String.Format("{0}: {1}", printerName, err.Trim))
        End Using
    End Sub
End Class

Public NotInheritable Class Utils
    ''' <summary>The image printed above each ticket, TicketImage.bmp beside the program, or Nothing when there is none.</summary>
    Public Shared Function GetTicketImage() As String
        Dim path As String = IO.Path.Combine(Application.StartupPath, "TicketImage.bmp")
        If IO.File.Exists(path) Then Return path
        Return Nothing
    End Function
End Class

''' <summary>Traces of the program, written to System.Diagnostics.Trace at or below the level of the switch "Syvoza".</summary>
Public Class CBaseTrace
    Private Shared ReadOnly instance As New CBaseTrace
    Private ReadOnly level As New TraceSwitch("Syvoza", "Traces de Syvoza")

    Public Shared Function GetTracePtr() As CBaseTrace
        Return instance
    End Function

    Private Sub Write(ByVal text As String, ByVal messageLevel As TraceLevel)
        Trace.WriteLineIf(level.Level >= messageLevel, text, messageLevel.ToString)
    End Sub

    Public Sub TraceFunctionEntry(<Runtime.CompilerServices.CallerMemberName> Optional ByVal name As String = "")
        Write("> " & name, TraceLevel.Verbose)
    End Sub

    Public Sub TraceFunctionExit(<Runtime.CompilerServices.CallerMemberName> Optional ByVal name As String = "")
        Write("< " & name, TraceLevel.Verbose)
    End Sub

    Public Sub TraceVar(ByVal name As String, ByVal value As Object, Optional ByVal messageLevel As TraceLevel = TraceLevel.Info)
        Write(String.Format("{0} = {1}", name, value), messageLevel)
    End Sub

    Public Sub TraceMsg(ByVal text As String)
        Write(text, TraceLevel.Info)
    End Sub
End Class

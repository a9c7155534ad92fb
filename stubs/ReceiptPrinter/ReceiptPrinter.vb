' Stand-in for the receipt printer behind the USB ticket queue: listens on 127.0.0.1 at the port
' given (9100, where the spooler's socket:// device sends its jobs) and writes the bytes of each
' job it receives, unchanged, to the file given.
' Usage: ReceiptPrinter.exe port file
Module ReceiptPrinter
    Sub Main(ByVal args() As String)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client As Net.Sockets.TcpClient = listener.AcceptTcpClient, job As New IO.MemoryStream
                client.GetStream.CopyTo(job)
                IO.File.WriteAllBytes(args(1) & ".part", job.ToArray)
                IO.File.Delete(args(1))
                IO.File.Move(args(1) & ".part", args(1))
            End Using
        Loop
    End Sub
End Module

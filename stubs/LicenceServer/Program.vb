' Stand-in licence server (the real licence server is not part of this repository and is not rebuilt).
' It listens on 127.0.0.1, port 25000 or the port given as first argument, speaks the framing of
' stubs/btLMServer (channel: 1 byte, length: Int32, the bytes) and answers every message it receives
' with the plain text "Licence is not valid." on channel 1. It never answers anything else.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Module Program
    Public Const Answer As String = "Licence is not valid."

    Public Sub Main(ByVal args() As String)
        Dim port As Integer = 25000
        If args.Length > 0 Then port = CInt(args(0))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Stand-in licence server listening on 127.0.0.1:" & port & " (refuses every licence)")
        Do
            Dim tcp As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(tcp))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal tcp As TcpClient)
        Dim answerBytes() As Byte = Encoding.UTF8.GetBytes(Answer)
        Try
            Using tcp
                Dim reader As New BinaryReader(tcp.GetStream())
                Dim writer As New BinaryWriter(tcp.GetStream())
                Do
                    reader.ReadByte()
                    reader.ReadBytes(reader.ReadInt32())
                    writer.Write(CByte(1))
                    writer.Write(answerBytes.Length)
                    writer.Write(answerBytes)
                    writer.Flush()
                Loop
            End Using
        Catch ex As Exception
            ' the client has gone
        End Try
    End Sub
End Module

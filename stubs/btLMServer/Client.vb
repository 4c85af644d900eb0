' Stand-in for the client of the outside library btLMServer (the licence server's TCP communication).
' A real TCP client: every message goes as one frame (channel: 1 byte, length: Int32, the bytes),
' and every frame received is handed, on a background reader, to the callback.
Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Client
    Public Delegate Sub MessageCallback(ByVal bytes() As Byte, ByVal dataChannel As Byte)

    Private ReadOnly callback As MessageCallback
    Private tcp As TcpClient
    Private writer As BinaryWriter

    Public Sub New(ByVal callback As MessageCallback)
        Me.callback = callback
    End Sub

    ' name: the name this client goes by on the server (not sent by this stand-in)
    Public Function Connect(ByVal host As String, ByVal port As Integer, ByVal name As String, ByRef errMsg As String) As Boolean
        Try
            If tcp IsNot Nothing Then tcp.Close()
            tcp = New TcpClient()
            tcp.Connect(host, port)
            Dim stream As NetworkStream = tcp.GetStream()
            writer = New BinaryWriter(stream)
            Dim reader As New Thread(Sub() ReadFrames(New BinaryReader(stream)))
            reader.IsBackground = True
            reader.Start()
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    Private Sub ReadFrames(ByVal reader As BinaryReader)
        Try
            Do
                Dim channel As Byte = reader.ReadByte()
                Dim bytes() As Byte = reader.ReadBytes(reader.ReadInt32())
                callback(bytes, channel)
            Loop
        Catch ex As Exception
            ' connection closed
        End Try
    End Sub

    Public Function SendText(ByVal text As String, ByVal channel As Byte, ByRef errMsg As String) As Boolean
        Try
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(text)
            SyncLock writer
                writer.Write(channel)
                writer.Write(bytes.Length)
                writer.Write(bytes)
                writer.Flush()
            End SyncLock
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ' The first IPv4 address of an active network adapter of this machine, else the loopback address.
    Public Function GetLocalIpAddress() As IPAddress
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then
                For Each addr As UnicastIPAddressInformation In nic.GetIPProperties().UnicastAddresses
                    If addr.Address.AddressFamily = AddressFamily.InterNetwork Then Return addr.Address
                Next
            End If
        Next
        Return IPAddress.Loopback
    End Function
End Class

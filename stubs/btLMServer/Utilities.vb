' Stand-in for the utilities of the outside library btLMServer.
Imports System.Text

Public Class Utilities
    Public Shared Function BytesToString(ByVal bytes() As Byte) As String
        Return Encoding.UTF8.GetString(bytes)
    End Function

    ' Recognises the frames of a large-array transfer: they travel on the transfer channel
    ' and begin with the transfer's header bytes.
    Public Class LargeArrayTransferHelper
        Public Const DefaultChannel As Byte = 254
        Private ReadOnly client As Client

        Public Sub New(ByVal client As Client)
            Me.client = client
        End Sub

        ' channel: the channel of the transfer, -1 for DefaultChannel; header: the bytes each transfer frame begins with.
        ' True when the bytes belong to a large-array transfer (the caller then leaves them alone).
        Public Function HandleIncomingBytes(ByVal bytes() As Byte, ByVal dataChannel As Byte, ByVal channel As Integer, ByVal header() As Byte) As Boolean
            If channel = -1 Then channel = DefaultChannel
            If dataChannel <> channel OrElse bytes.Length < header.Length Then Return False
            For i As Integer = 0 To header.Length - 1
                If bytes(i) <> header(i) Then Return False
            Next
            Return True
        End Function
    End Class
End Class

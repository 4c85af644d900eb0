Imports System.IO

' Volume serial number of the drive the program runs from: the drive letter of its path on Windows,
' the root "/" of the path where there are no drive letters.
Public Class VolInfo
    Public ReadOnly Property VolSerialNo() As String
        Get
            Dim sys As New Systeem
            Return sys.SerialNumber(Left(Path.GetPathRoot(Application.StartupPath), 1))
        End Get
    End Property
End Class

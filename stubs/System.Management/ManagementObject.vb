' Stand-in for System.Management.ManagementObject of the framework's WMI client (WMI needs a Windows host).
' A path Win32_LogicalDisk.DeviceID="X:" names a drive; here the drives are the mount points (as IO.DriveInfo
' lists them on this machine), and VolumeSerialNumber is the mount's device number from /proc/self/mountinfo.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class ManagementObject
    Private ReadOnly mPath As String
    Private ReadOnly mProperties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal path As String)
        mPath = path
    End Sub

    Friend Sub New(ByVal properties As Dictionary(Of String, Object))
        mProperties = properties
    End Sub

    ' Loads the properties of the instance the path names.
    Public Sub [Get]()
        Dim m As Match = Regex.Match(mPath, "^Win32_LogicalDisk\.DeviceID=""(.+):""$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New ManagementException("Not found")
        For Each line As String In File.ReadAllLines("/proc/self/mountinfo")
            ' Fields: mount ID, parent ID, major:minor, root, mount point, ...; a later mount on the same point hides an earlier one.
            Dim f() As String = line.Split(" "c)
            If f(4) = m.Groups(1).Value Then
                Dim dev() As String = f(2).Split(":"c)
                mProperties("DeviceID") = f(4) & ":"
                mProperties("VolumeSerialNumber") = ((CUInt(dev(0)) << 20) Or CUInt(dev(1))).ToString("X8")
            End If
        Next
        If mProperties.Count = 0 Then Throw New ManagementException("Not found")
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            If Not mProperties.ContainsKey(propertyName) Then Throw New ManagementException("Not found")
            Return mProperties(propertyName)
        End Get
    End Property
End Class

' Collects facts about the local machine: drive sizes, counts, kinds, labels and serial numbers,
' memory load, keyboard details, processor data, standard folders and the Windows version. Drive
' methods walk IO.DriveInfo.GetDrives and match strRoot against each ready drive's volume label,
' not its letter, while SerialNumber instead treats strRoot as a drive letter. Memory and keyboard
' data come from kernel32 and user32 calls, with structures passed by reference so the native side
' fills them. Processor and version data come from WMI, through late binding and through
' System.Management. Methods keep no state between calls, so they may be called in any order, and
' most results come back through ByRef parameters.
Imports System.IO

Public Class Systeem
    ''' <summary>
    ''' Laid out for GetVersionExA; the MarshalAs attribute makes szCSDVersion a 128-character
    ''' buffer stored inline, as the ANSI call expects.
    ''' </summary>
    Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)> Dim szCSDVersion As String
    End Structure
    ''' <summary>
    ''' The layout must match the native MEMORYSTATUSEX: two 32-bit fields, then seven 64-bit
    ''' fields in this order.
    ''' </summary>
    Private Structure MEMORYSTATUSEX
        Dim dwLength As Integer
        Dim dwMemoryLoad As Integer
        Dim dwTotalPhys As Long
        Dim dwAvailPhys As Long
        Dim dwTotalPageFile As Long
        Dim dwAvailPageFile As Long
        Dim dwTotalVirtual As Long
        Dim dwAvailVirtual As Long
        Dim dwAvailExtendedVirtual As Long
    End Structure
    ''' <summary>
    ''' ByRef passes the structure's address, so the native call writes its results straight into
    ''' the caller's MEMORYSTATUSEX.
    ''' </summary>
    Private Declare Sub apiMemStatus Lib "kernel32" Alias "GlobalMemoryStatusEx" (ByRef lpBuffer As MEMORYSTATUSEX)
    Private Declare Function apiGetVersion Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer
    ''' <summary>
    ''' The flag picks what GetKeyboardType reports: 0 gives the keyboard type and 2 the number of
    ''' function keys.
    ''' </summary>
    Private Declare Function apiKeyboardType Lib "user32" Alias "GetKeyboardType" (ByVal nTypeFlag As Integer) As Integer

    ''' <summary>
    ''' The loop never exits early, so if several ready drives share the label, the last one wins;
    ''' if none matches, both outputs keep the caller's values.
    ''' </summary>
    Public Sub DriveInfo(strRoot As String, ByRef lngTotalSpace As Long, ByRef lngFreeSpace As Long)
        Dim allDrives() As DriveInfo = IO.DriveInfo.GetDrives()

        For Each d As DriveInfo In allDrives
            If d.IsReady = True Then
                If strRoot = d.VolumeLabel Then
                    lngFreeSpace = d.TotalFreeSpace
                    lngTotalSpace = d.TotalSize
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' All five counters are reset first, so callers need not clear them. Drives are counted
    ''' whether or not they are ready, and kinds outside the five cases, such as Unknown, are not
    ''' counted at all.
    ''' </summary>
    Public Sub Drives(ByRef intRemovable As Short, ByRef intNotRemovable As Short, ByRef intCD As Short, ByRef intRAM As Short, ByRef intNetwork As Short)
        Dim allDrives() As DriveInfo = IO.DriveInfo.GetDrives()

        intRemovable = 0
        intNotRemovable = 0
        intNetwork = 0
        intCD = 0
        intRAM = 0

        For Each d As DriveInfo In allDrives
            Select Case d.DriveType
                Case IO.DriveType.Removable
                    intRemovable = intRemovable + 1
                Case IO.DriveType.Fixed
                    intNotRemovable = intNotRemovable + 1
                Case IO.DriveType.Network
                    intNetwork = intNetwork + 1
                Case IO.DriveType.CDRom
                    intCD = intCD + 1
                Case IO.DriveType.Ram
                    intRAM = intRAM + 1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns an empty string when no ready drive has the label, or when the matched drive's kind
    ''' is outside the five named cases.
    ''' </summary>
    Public Function DriveType(strRoot As String) As String
        Dim allDrives() As DriveInfo = IO.DriveInfo.GetDrives()

        DriveType = String.Empty

        For Each d As DriveInfo In allDrives
            If d.IsReady = True Then
                If strRoot = d.VolumeLabel Then
                    Select Case d.DriveType
                        Case IO.DriveType.Removable
                            DriveType = "Removable drive"
                        Case IO.DriveType.Fixed
                            DriveType = "Fixed drive"
                        Case IO.DriveType.Network
                            DriveType = "Network drive"
                        Case IO.DriveType.CDRom
                            DriveType = "CD-ROM drive"
                        Case IO.DriveType.Ram
                            DriveType = "RAM-disk"
                        Case Else
                            DriveType = String.Empty
                    End Select
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Inserts a dot between each group of three digits, taken from the right; for example, 1234567
    ''' becomes "1.234.567". A leading minus sign is kept but not counted as a digit.
    ''' </summary>
    Public Function PutPoints(lngNumber As Integer) As String
        Dim strTemp As String, strNumeric As String = String.Empty
        Dim intPart As Short, intCount As Short, intPosition As Integer

        If Len(lngNumber) > 3 Then
            intPart = Len(CStr(lngNumber).TrimStart("-"c)) \ 3
            ' When the digit count (a minus sign aside) is an exact multiple of three, one fewer
            ' group is split off, so no leading dot appears. For example, six digits give one
            ' group, not two.
            If intPart = Len(CStr(lngNumber).TrimStart("-"c)) / 3 Then intPart = intPart - 1

            ' Each pass takes the next three characters from the right and puts them, with a dot,
            ' in front of what was built so far. For 1234567, pass 0 starts at 7 - 2 = 5 and takes
            ' "567", then pass 1 starts at 2 and takes "234", which gives ".234.567".
            For intCount = 0 To intPart - 1
                strTemp = "." & Mid(lngNumber, Len(CStr(lngNumber)) - ((intCount * 3) + 2), 3) & strNumeric
                strNumeric = strTemp
            Next

            ' After the loop, intCount equals the number of groups split off, so this is the count
            ' of leading characters, digits and sign. For 1234567: 7 - (3 + 2) - 1 = 1, giving "1".
            intPosition = Len(CStr(lngNumber)) - (((intCount - 1) * 3) + 2) - 1
            ' For -123456, the six digits give one group, ".456". intPosition is 7 - 2 - 1 = 4, so
            ' "-123" is prepended to give "-123.456".
            strTemp = Left(lngNumber, intPosition) & strNumeric
        Else
            strTemp = lngNumber
        End If

        Return strTemp
    End Function

    ''' <summary>
    ''' Unlike DriveInfo, this returns AvailableFreeSpace, which is the free space available to the
    ''' current user, and it stops at the first ready match. It returns 0 when no drive matches.
    ''' </summary>
    Public Function FastDiskSpace(strRoot As String) As Long
        Dim allDrives() As DriveInfo = IO.DriveInfo.GetDrives()

        FastDiskSpace = 0

        For Each d As DriveInfo In allDrives
            If d.IsReady = True Then
                If strRoot = d.VolumeLabel Then
                    FastDiskSpace = d.AvailableFreeSpace
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Total and free RAM are given in kilobytes, rounded to the nearest whole value when the
    ''' Double quotient is stored in an Integer. btePercentUsed is the memory load from 0 to 100.
    ''' </summary>
    Public Sub FreeMemory(ByRef btePercentUsed As Byte, ByRef lngTotalRam As Integer, ByRef lngFreeRam As Integer)
        Dim MemStat As MEMORYSTATUSEX

        ' Two 4-byte and seven 8-byte fields make 64 bytes, which is the size GlobalMemoryStatusEx
        ' expects in dwLength.
        MemStat.dwLength = 64
        Call apiMemStatus(MemStat)
        btePercentUsed = MemStat.dwMemoryLoad
        lngTotalRam = MemStat.dwTotalPhys / 1024
        lngFreeRam = MemStat.dwAvailPhys / 1024
    End Sub

    ''' <summary>
    ''' GetKeyboardType with flag 2 returns the number of function keys.
    ''' </summary>
    Public Function FunctionKeys() As Byte
        FunctionKeys = apiKeyboardType(2)
    End Function

    ''' <summary>
    ''' Codes 1 to 7 map to named types; any other code, including 0, gives the same text as code 1.
    ''' </summary>
    Public Function KeyboardType() As String
        Select Case apiKeyboardType(0)
            Case 1 : KeyboardType = "IBM PC/XT or compatible (83 key)"
            Case 2 : KeyboardType = "Olivetti ""ico"" (102 key)"
            Case 3 : KeyboardType = "IBM PC/AT or compatible (84 key)"
            Case 4 : KeyboardType = "IBM enhanced (101 or 102 key)"
            Case 5 : KeyboardType = "Nokia 1050 or compatible"
            Case 6 : KeyboardType = "Nokia 9140 or compatible"
            Case 7 : KeyboardType = "Japanese"
            Case Else : KeyboardType = "IBM PC/XT or compatible (83 key)"
        End Select
    End Function

    Public Sub SystemInfo(ByRef strProcessor As String, ByRef lngNumOfProcessors As Integer, ByRef lngActiveProcessor As Integer)
        lngNumOfProcessors = System.Environment.ProcessorCount

        Dim objWMIService As Object
        Dim objProcessor As Object

        ' The "WinMgmts:" moniker returns a WMI service object, and the calls after it are
        ' late-bound, resolved only at run time.
        objWMIService = GetObject("WinMgmts:")

        ' Only the first processor instance is read. strProcessor is assigned only for the three
        ' listed processor family codes and otherwise keeps the caller's value.
        For Each objProcessor In objWMIService.instancesof("Win32_Processor")
            lngActiveProcessor = objProcessor.CpuStatus

            Select Case objProcessor.Family
                Case 5 : strProcessor = "80386"
                Case 6 : strProcessor = "80486"
                Case 11 : strProcessor = "Intel Pentium"
            End Select

            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Returns the temporary folder path, or an empty string when the path is empty. GetTempPath is
    ''' called twice.
    ''' </summary>
    Public Function TempDir() As String
        If Path.GetTempPath = String.Empty Then
            TempDir = String.Empty
        Else
            TempDir = Path.GetTempPath
        End If
    End Function

    ''' <summary>
    ''' Returns the system folder, which is read a second time when it is not empty.
    ''' </summary>
    Public Function SystemDir() As String
        If System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) = String.Empty Then
            SystemDir = String.Empty
        Else
            SystemDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
        End If
    End Function

    ''' <summary>
    ''' Returns the machine name, or an empty string when it is empty.
    ''' </summary>
    Public Function ComputerName() As String
        If System.Environment.MachineName = String.Empty Then
            ComputerName = String.Empty
        Else
            ComputerName = System.Environment.MachineName
        End If
    End Function

    ''' <summary>
    ''' Returns the name of the user the process runs as.
    ''' </summary>
    Public Function UserName() As String
        If System.Environment.UserName = String.Empty Then
            UserName = String.Empty
        Else
            UserName = System.Environment.UserName
        End If
    End Function

    ''' <summary>
    ''' strRoot is a bare drive letter; "C" builds the key Win32_LogicalDisk.DeviceID="C:". Get()
    ''' loads the instance before its property is read.
    ''' </summary>
    Public Function SerialNumber(strRoot As String) As String
        Dim diskobj As New System.Management.ManagementObject("Win32_LogicalDisk.DeviceID=""" & strRoot & ":""")
        diskobj.Get()

        SerialNumber = diskobj("VolumeSerialNumber").ToString
    End Function

    ''' <summary>
    ''' Writes a report on every drive to the console, and on each ready drive also its label, file
    ''' system and three space figures. It returns strRoot's label if a ready drive carries it, and
    ''' otherwise an empty string.
    ''' </summary>
    Public Function VolumeLabel(strRoot As String) As String
        Dim allDrives() As DriveInfo = IO.DriveInfo.GetDrives()

        VolumeLabel = String.Empty

        For Each d As DriveInfo In allDrives
            Console.WriteLine("Drive {0}", d.Name)
            Console.WriteLine("  Drive type: {0}", d.DriveType)
            If d.IsReady = True Then
                Console.WriteLine("  Volume label: {0}", d.VolumeLabel)
                Console.WriteLine("  File system: {0}", d.DriveFormat)
                Console.WriteLine("  Available space to current user:{0, 15} bytes", d.AvailableFreeSpace)
                Console.WriteLine("  Total available space:          {0, 15} bytes", d.TotalFreeSpace)
                Console.WriteLine("  Total size of drive:            {0, 15} bytes ", d.TotalSize)
                If strRoot = d.VolumeLabel Then VolumeLabel = d.VolumeLabel
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the Windows folder, or an empty string when none is reported.
    ''' </summary>
    Public Function WinDirectory() As String
        If System.Environment.GetFolderPath(System.Environment.SpecialFolder.Windows) = String.Empty Then
            WinDirectory = String.Empty
        Else
            WinDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Windows)
        End If
    End Function

    ''' <summary>
    ''' Both numbers are reset to 0, but strPlatform is only assigned for known major and minor
    ''' pairs, so for others it keeps the caller's value.
    ''' </summary>
    Public Sub WinVersion(ByRef intMajor As Short, ByRef intMinor As Short, ByRef strPlatform As String)
        Dim strVersion As String = String.Empty

        intMajor = 0
        intMinor = 0

        Try
            Dim searcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_OperatingSystem")

            ' Every instance is read, and the last one's version is kept. For "6.3.9600", the part
            ' before the first dot gives major 6 and the part between the dots gives minor 3.
            For Each wmitem As System.Management.ManagementObject In searcher.Get
                strVersion = wmitem("Version").ToString()

                If InStr(strVersion, ".") > 0 Then
                    intMajor = CInt(Left(strVersion, InStr(strVersion, ".") - 1))
                    strVersion = Mid(strVersion, InStr(strVersion, ".") + 1)

                    If InStr(strVersion, ".") > 0 Then
                        intMinor = CInt(Left(strVersion, InStr(strVersion, ".") - 1))
                    Else
                        intMinor = CInt(strVersion)
                    End If
                Else
                    intMajor = CInt(strVersion)
                End If
            Next

        Catch er As System.Management.ManagementException
            ' A WMI failure is shown to the user in a message box rather than thrown, and the
            ' method goes on with whatever numbers it had set by then.
            MessageBox.Show("Ein Fehler ist aufgetreten, während für WMI-Daten abfragen: " & er.Message)
        End Try

        ' Major 6 with minor 3 gives "Windows 8.1". Major 10 maps to "Windows 10" whatever the
        ' minor number.
        Select Case intMajor
            Case 4 : strPlatform = "Windows NT 4.0"
            Case 5
                If intMinor = 0 Then
                    strPlatform = "Windows 2000"
                ElseIf intMinor = 1 Then
                    strPlatform = "Windows XP"
                ElseIf intMinor = 2 Then
                    strPlatform = "Windows Server 2003"
                End If
            Case 6
                If intMinor = 0 Then
                    strPlatform = "Windows Vista"
                ElseIf intMinor = 1 Then
                    strPlatform = "Windows 7"
                ElseIf intMinor = 2 Then
                    strPlatform = "Windows 8"
                ElseIf intMinor = 3 Then
                    strPlatform = "Windows 8.1"
                End If
            Case 10 : strPlatform = "Windows 10"
        End Select
    End Sub

End Class

' Stand-in for System.Management.ManagementObjectSearcher of the framework's WMI client (WMI needs a Windows host).
' It answers "SELECT ... FROM <class>" on this machine only, from this machine's own data, for exactly:
' Win32_OperatingSystem.Version (Environment.OSVersion) and Win32_Processor.ProcessorId and MaxClockSpeed
' (/proc/cpuinfo: one instance per physical processor).
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Public Class ManagementObjectSearcher
    Private ReadOnly mScope As String
    Private ReadOnly mQuery As String

    ' CPUID leaf 1 EDX bits in the order /proc/cpuinfo names them ("" for reserved bits).
    Private Shared ReadOnly EdxFlags() As String = {"fpu", "vme", "de", "pse", "tsc", "msr", "pae", "mce", "cx8", "apic", "", "sep",
        "mtrr", "pge", "mca", "cmov", "pat", "pse36", "pn", "clflush", "", "dts", "acpi", "mmx", "fxsr", "sse", "sse2", "ss", "ht",
        "tm", "ia64", "pbe"}

    Public Sub New(ByVal scope As String, ByVal queryString As String)
        mScope = scope
        mQuery = queryString
    End Sub

    ''' <summary>
    ''' Returns a filled List(Of ManagementObject), while the framework's Get returns a
    ''' ManagementObjectCollection.
    ''' </summary>
    Public Function [Get]() As List(Of ManagementObject)
        ' Only the root\cimv2 namespace is accepted here, though WMI also serves other namespaces.
        Dim s As Match = Regex.Match(mScope, "^(\\\\([^\\]+)\\)?root\\cimv2$", RegexOptions.IgnoreCase)
        If Not s.Success Then Throw New ManagementException("Invalid namespace")
        Dim host As String = s.Groups(2).Value
        ' Any other host is refused here, whereas the framework's WMI client would connect to that
        ' remote machine.
        If host <> "" And host <> "." And host.ToLower <> "localhost" And host.ToLower <> Environment.MachineName.ToLower Then
            Throw New ManagementException("The RPC server is unavailable: this stand-in answers for this machine only.")
        End If
        ' The property list after SELECT is ignored and a query with a WHERE clause fails this
        ' pattern, whereas WQL filters by WHERE and returns only the selected properties.
        Dim q As Match = Regex.Match(mQuery, "^\s*SELECT\s+.+\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
        If Not q.Success Then Throw New ManagementException("Invalid query")

        Dim result As New List(Of ManagementObject)
        Select Case q.Groups(1).Value.ToLower
            Case "win32_operatingsystem"
                Dim v As Version = Environment.OSVersion.Version
                result.Add(New ManagementObject(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                    {"Version", v.Major & "." & v.Minor & "." & Math.Max(v.Build, 0)}}))
            Case "win32_processor"
                Dim seen As New List(Of String)
                For Each block As String In Regex.Split(File.ReadAllText("/proc/cpuinfo").Trim, "\n\s*\n")
                    Dim cpu As New Dictionary(Of String, String)
                    For Each line As String In block.Split(ControlChars.Lf)
                        If line.Contains(":") Then cpu(line.Substring(0, line.IndexOf(":")).Trim) = line.Substring(line.IndexOf(":") + 1).Trim
                    Next
                    Dim socket As String = If(cpu.ContainsKey("physical id"), cpu("physical id"), "0")
                    If Not seen.Contains(socket) Then
                        seen.Add(socket)
                        result.Add(New ManagementObject(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                            {"ProcessorId", ProcessorId(cpu)}, {"MaxClockSpeed", MaxClockSpeed(cpu)}}))
                    End If
                Next
            Case Else
                Throw New ManagementException("Invalid class")
        End Select
        Return result
    End Function

    ' As WMI gives it: CPUID leaf 1 EDX (feature flags) and EAX (signature: stepping, model, family) in hex.
    Private Shared Function ProcessorId(ByVal cpu As Dictionary(Of String, String)) As String
        Dim edx As UInteger = 0
        If cpu.ContainsKey("flags") Then
            Dim flags As New List(Of String)(cpu("flags").Split(" "c))
            For bit As Integer = 0 To 31
                If EdxFlags(bit) <> "" AndAlso flags.Contains(EdxFlags(bit)) Then edx = edx Or (1UI << bit)
            Next
        End If
        Dim family As UInteger = Value(cpu, "cpu family"), model As UInteger = Value(cpu, "model")
        Dim eax As UInteger = Value(cpu, "stepping") Or ((model And &HFUI) << 4) Or ((model >> 4) << 16)
        If family >= 15 Then eax = eax Or (15UI << 8) Or ((family - 15UI) << 20) Else eax = eax Or (family << 8)
        Return edx.ToString("X8") & eax.ToString("X8")
    End Function

    ' In MHz: the kernel's maximum frequency where it reports one, else the "cpu MHz" of /proc/cpuinfo.
    Private Shared Function MaxClockSpeed(ByVal cpu As Dictionary(Of String, String)) As UInteger
        Dim maxFreq As String = "/sys/devices/system/cpu/cpu" & If(cpu.ContainsKey("processor"), cpu("processor"), "0") & "/cpufreq/cpuinfo_max_freq"
        If File.Exists(maxFreq) Then Return CUInt(UInteger.Parse(File.ReadAllText(maxFreq).Trim) \ 1000)
        If cpu.ContainsKey("cpu MHz") Then Return CUInt(Math.Round(Double.Parse(cpu("cpu MHz"), CultureInfo.InvariantCulture)))
        Return 0
    End Function

    Private Shared Function Value(ByVal cpu As Dictionary(Of String, String), ByVal key As String) As UInteger
        If cpu.ContainsKey(key) Then Return UInteger.Parse(cpu(key), CultureInfo.InvariantCulture)
        Return 0
    End Function
End Class

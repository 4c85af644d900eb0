' Stand-in for the outside library btLogging: StoreDebugInfoFile appends its six strings as one
' line to the log file "<program name>.log" in the user's temp folder.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Module clsEventLogger

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub StoreDebugInfoFile(ByVal Info1 As String, ByVal Info2 As String, ByVal Info3 As String,
                                  ByVal Info4 As String, ByVal Info5 As String, ByVal Info6 As String)
        Dim program As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetCallingAssembly())
        Dim logFile As String = Path.Combine(Path.GetTempPath(), program.GetName().Name & ".log")
        Dim line As String = Format(Now, "dd.MM.yyyy HH:mm:ss") & " " & Info1 & Info2 & Info3 & Info4 & Info5 & Info6
        File.AppendAllText(logFile, line & Environment.NewLine)
    End Sub

End Module

' Stand-in for the outside update service cls_Check4Update, which can't be had: the latest version
' is read from a local text file that the environment variable CHECK4UPDATE_SOURCE names, and is
' compared with the running program's version.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Class cls_Check4Update

    Public Const SourceSetting As String = "CHECK4UPDATE_SOURCE"

    Private ReadOnly program As Assembly

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New()
        program = If(Assembly.GetEntryAssembly(), Assembly.GetCallingAssembly())
    End Sub

    ''' <summary>Compares the versions and, when ShowResult is set, tells the user which is newer.</summary>
    Public Function Check4Update(ByVal ShowResult As Boolean) As String
        Dim result As String = Compare(Nothing)
        If ShowResult Then MsgBox(result, MsgBoxStyle.Information, "Check for Updates")
        Return result
    End Function

    ''' <summary>The check at start: when Enabled, the user is told only of a newer version.</summary>
    Public Sub AutoUpdateCheck(ByVal Enabled As Boolean)
        Dim newer As Boolean
        If Not Enabled Then Return
        Dim result As String = Compare(newer)
        If newer Then MsgBox(result, MsgBoxStyle.Information, "Check for Updates")
    End Sub

    Private Function Compare(ByRef Newer As Boolean) As String
        Dim source As String = Environment.GetEnvironmentVariable(SourceSetting)
        Dim current As Version = program.GetName().Version
        Dim latest As Version = Nothing
        Newer = False
        If String.IsNullOrEmpty(source) Then
            Return "No update source is set (" & SourceSetting & "); version " & current.ToString() & " cannot be compared."
        ElseIf Not File.Exists(source) Then
            Return "The update source " & source & " was not found."
        ElseIf Not Version.TryParse(File.ReadAllText(source).Trim(), latest) Then
            Return "The update source " & source & " holds no version number."
        End If
        Newer = latest > current
        If Newer Then Return "Version " & latest.ToString() & " is newer than this version " & current.ToString() & "."
        Return "This version " & current.ToString() & " is up to date (latest: " & latest.ToString() & ")."
    End Function

End Class

' Stand-in for the outside library btINIhelper: a small INI reader and writer in managed code.
' Section and key names match case-insensitively, as with the Windows profile functions.
Imports System.IO

Public Class INIhelper

    Public Function ReadIniValue(ByVal Section As String, ByVal Key As String, ByVal FileName As String) As String
        Dim inSection As Boolean = False
        Dim sectionFound As Boolean = False
        If Not File.Exists(FileName) Then Return "<Section not found!>"
        For Each line As String In File.ReadAllLines(FileName)
            Dim t As String = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionFound = True
            ElseIf inSection AndAlso t.Contains("=") Then
                If String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                    Return t.Substring(t.IndexOf("=") + 1).Trim()
                End If
            End If
        Next
        If sectionFound Then Return ""
        Return "<Section not found!>"
    End Function

    Public Sub WriteIniValue(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FileName As String)
        Dim lines As New List(Of String)
        If File.Exists(FileName) Then lines.AddRange(File.ReadAllLines(FileName))
        Dim sectionLine As Integer = -1
        Dim lastLine As Integer = -1
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                If sectionLine >= 0 Then Exit For
                If String.Equals(t.Substring(1, t.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase) Then
                    sectionLine = i
                    lastLine = i
                End If
            ElseIf sectionLine >= 0 Then
                If t.Contains("=") AndAlso String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = Key & "=" & Value
                    File.WriteAllLines(FileName, lines)
                    Return
                End If
                If t <> "" Then lastLine = i
            End If
        Next
        If sectionLine < 0 Then
            lines.Add("[" & Section & "]")
            lines.Add(Key & "=" & Value)
        Else
            lines.Insert(lastLine + 1, Key & "=" & Value)
        End If
        File.WriteAllLines(FileName, lines)
    End Sub

End Class

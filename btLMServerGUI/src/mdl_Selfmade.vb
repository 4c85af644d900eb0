' Finds the program's home folder from its startup path and wraps INIhelper calls that read and
' write INI values. Both search routines blank a 1-based array before filling it, and they use the
' shared field SuchKeyValueAnzahl as their loop counter, so after either call it holds MaxNoOfAttr
' + 1.
Imports btINIhelper
Module mdl_Selfmade
    'Client side Limits
    Public Const MaxNoOfAttr As Short = 400
    Public Const MaxNoOfTbl As Short = 150
    '
    ' Sucheanzahl
    Public SuchKeyValueAnzahl As Short
    ' Suchposition
    Public SuchKeyValueTxt(MaxNoOfAttr) As String
    ''' <summary>
    ''' Upper bound MaxNoOfAttr gives MaxNoOfAttr + 1 slots; the search routines fill indices 1 to
    ''' MaxNoOfAttr and never touch index 0.
    ''' </summary>
    Public SuchKeyValue(MaxNoOfAttr) As String
    Public INIfile As String
    Public DevEnviron As Boolean
    Public HOMEPath As String

    Public Function IsInIDE() As Boolean
        ' Only the presence of Dev.txt in the home folder counts; its content is not read.
        If IO.File.Exists(GetHOMEPath() + IO.Path.DirectorySeparatorChar + "Dev.txt") Then Return True Else Return False
    End Function

    Public Function GetHOMEPath() As String
        Dim RET As String = String.Empty
        ' The path is already upper-cased, so \BIN matches any casing; e.g. C:\APP\BIN\DEBUG gives
        ' C:\APP. Without a \BIN segment InStr returns 0, Left receives -1 and throws.
        RET = Left(GetStartupPath(), InStr(GetStartupPath(), IO.Path.DirectorySeparatorChar & "BIN") - 1)
        Return RET
    End Function

    Public Function GetStartupPath() As String
        Dim RET As String = String.Empty
        RET = UCase(Application.StartupPath)
        Return RET
    End Function

    Public Sub SucheKeyInSYSDirect(ByRef sName As String, ByRef KName As String, ByRef SuchKeyValue() As String, ByRef Datei As String)
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = ""
        Next
        Dim API2 As New INIhelper
        ' Only index 1 receives a value, read from key KName itself.
        SuchKeyValue(1) = API2.ReadIniValue(sName, KName, Datei)
    End Sub

    Public Sub SucheKeyInSYS(ByRef sName As String, ByRef KName As String, ByRef SuchKeyValue() As String, ByRef Datei As String)
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            SuchKeyValue(SuchKeyValueAnzahl) = ""
        Next
        Dim API2 As New INIhelper
        '' 1 Based Array!
        For SuchKeyValueAnzahl = 1 To MaxNoOfAttr
            ' Keys are KName plus the index, e.g. KName "Attr" reads Attr1 to Attr400 of section
            ' sName.
            SuchKeyValue(SuchKeyValueAnzahl) = API2.ReadIniValue(sName, KName & SuchKeyValueAnzahl, Datei)
        Next
    End Sub

    Public Sub PutKeyInSYSDirect(ByRef sName As String, ByRef KName As String, ByRef Def As String, ByRef Datei As String)
        Dim API2 As New INIhelper
        API2.WriteIniValue(sName, KName, Trim(Def), Datei)
    End Sub

End Module

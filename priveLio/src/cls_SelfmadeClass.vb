Imports btINIhelper

''' <summary>
''' INI lookups as in mdl_Selfmade, over btINIhelper.INIhelper, and the file dialog of the Load
''' button.
''' </summary>
Public Class cls_SelfmadeClass

    ''' <summary>Puts the value of KName in section sName into SuchKeyValue(1) and clears slots 1 to 400 first.</summary>
    Public Sub SucheKeyInSYSDirect(ByRef sName As String, ByRef KName As String, ByRef SuchKeyValue() As String, ByRef Datei As String)
        Dim i As Short
        For i = 1 To 400
            SuchKeyValue(i) = ""
        Next
        Dim API2 As New INIhelper
        SuchKeyValue(1) = API2.ReadIniValue(sName, KName, Datei)
    End Sub

    ''' <summary>Puts the values of the numbered keys KName1 to KName400 into slots 1 to 400; slot 0 stays untouched.</summary>
    Public Sub SucheKeyInSYS(ByRef sName As String, ByRef KName As String, ByRef SuchKeyValue() As String, ByRef Datei As String)
        Dim i As Short
        Dim API2 As New INIhelper
        For i = 1 To 400
            SuchKeyValue(i) = API2.ReadIniValue(sName, KName & i, Datei)
        Next
    End Sub

    Public Sub PutKeyInSYSDirect(ByRef sName As String, ByRef KName As String, ByRef Def As String, ByRef Datei As String)
        Dim API2 As New INIhelper
        API2.WriteIniValue(sName, KName, Trim(Def), Datei)
    End Sub

    ''' <summary>Asks for a licence file; "" when the dialog is cancelled.</summary>
    Public Function GetFileName() As String
        Using dlg As New OpenFileDialog
            dlg.Filter = "INI files (*.ini)|*.ini;*.INI|All files (*.*)|*.*"
            If Not String.IsNullOrEmpty(LicenceFile) Then dlg.InitialDirectory = IO.Path.GetDirectoryName(LicenceFile)
            If dlg.ShowDialog() = DialogResult.OK Then Return dlg.FileName
        End Using
        Return ""
    End Function

End Class

Imports Microsoft.Win32

' Registry access: values below the hives LMC's HKEY_* constants name, and the application's own
' values below HKEY_CURRENT_USER\Software\<product name of the application>.
Public Class RegClass

    ' Value comes back "" when the key or the value is missing.
    Public Sub GetKeyValue(ByVal hKey As Integer, ByVal KeyPath As String, ByVal ValueName As String, ByRef Value As String)
        Dim Hive As RegistryKey
        Select Case hKey
            Case LMC.HKEY_CLASSES_ROOT : Hive = Registry.ClassesRoot
            Case LMC.HKEY_CURRENT_USER : Hive = Registry.CurrentUser
            Case LMC.HKEY_LOCAL_MACHINE : Hive = Registry.LocalMachine
            Case LMC.HKEY_USERS : Hive = Registry.Users
            Case LMC.HKEY_CURRENT_CONFIG : Hive = Registry.CurrentConfig
            Case Else : Throw New ArgumentOutOfRangeException("hKey")
        End Select
        Value = ""
        Using RegKey As RegistryKey = Hive.OpenSubKey(KeyPath)
            If RegKey IsNot Nothing Then Value = CStr(RegKey.GetValue(ValueName, ""))
        End Using
    End Sub

    ' Reads Section\Key of the application into SuchKeyValue(1) ("" when none); SuchKeyValueAnzahl is the number found.
    Public Sub SucheKeyInRegDirect(ByVal Section As String, ByVal Key As String, ByVal Reserved As Short,
                                   ByRef SuchKeyValue() As String, ByRef SuchKeyValueAnzahl As Short)
        SuchKeyValue(1) = ""
        Using RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & Application.ProductName & "\" & Section)
            If RegKey IsNot Nothing Then SuchKeyValue(1) = CStr(RegKey.GetValue(Key, ""))
        End Using
        SuchKeyValueAnzahl = If(SuchKeyValue(1) = "", 0, 1)
    End Sub

    ' Stores Value as Section\Key of the application.
    Public Sub PutKeyInRegDirect(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Using RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\" & Application.ProductName & "\" & Section)
            RegKey.SetValue(Key, Value)
        End Using
    End Sub

End Class

Imports System.Runtime.InteropServices

''' <summary>
''' The state that the form files and modLicGen share: INI lookup results, the paths of the
''' settings and licence files, flags, and the texts indexed by MsgFlag (0 English, 1 German).
''' </summary>
Module LICGEN1

    ' Results of the INI lookups, used from index 1 to 400 as in mdl_Selfmade.
    Public SuchKeyValue(400) As String

    Public INIfile As String
    Public HOMEPath As String
    Public BINPath As String
    Public CheckFile As String
    Public LicenceFile As String
    Public LicFileName As String
    Public LicCheck As Boolean
    Public LicCheckGenLic As Boolean
    Public DevEnviron As Boolean
    Public DebugOutputOn As Boolean
    ' Debug output is on while a file of this name is in the user's temp folder.
    Public DebugOutputFile As String = "priveLio_Debug.txt"
    Public HelpFilePath As String = String.Empty
    ' Index of the message language: 0 English, 1 German. Nothing changes it.
    Public MsgFlag As Short = 0
    Public Msg As String
    Public PlatformType As String

    Public LicGen_HelpFile() As String = {"The help file was not found in the doc folder nor in a folder of the PATH.",
                                          "Die Hilfedatei wurde weder im Ordner doc noch in einem Ordner des PATH gefunden."}
    Public LicGen_frm_caption_About() As String = {"About ", "Über "}
    Public LicGen_TempLicenceRange() As String = {"A trial licence may run for 30 days at most.",
                                                  "Eine Testlizenz darf höchstens 30 Tage laufen."}
    Public LicGen_SharewareVersion() As String = {"This version is not registered: the company is set to SHAREWARE.",
                                                  "Diese Version ist nicht registriert: als Firma wird SHAREWARE eingetragen."}
    Public LicGen_frm_lbl_LicType1_2() As String = {"User name", "Benutzername"}
    Public LicGen_frm_lbl_LicType1_3() As String = {"Number of users", "Anzahl Benutzer"}
    Public LicGen_frm_lbl_LicType1_4() As String = {"Number of CPUs", "Anzahl CPUs"}
    Public LicGen_frm_lbl_LicType1_5() As String = {"Number of roles", "Anzahl Rollen"}
    Public LicGen_frm_lbl_LicType1_6() As String = {"Max. users at once", "Max. gleichz. Benutzer"}
    Public LicGen_frm_lbl_LicType1_7() As String = {"Service", "Dienst"}
    Public LicGen_frm_lbl_LicType1_8() As String = {"Total CPU MHz", "CPU-MHz gesamt"}
    Public LicGen_frm_lbl_LicType2_2() As String = {"Host name", "Hostname"}
    Public LicGen_frm_lbl_LicType2_3() As String = {"Server host name", "Server-Hostname"}
    Public LicGen_frm_lbl_LicType3_2() As String = {"Licence server", "Lizenzserver"}

    ' advapi32 registry functions and types used by SetRegValue.
    Public Const REG_SZ As Integer = 1

    <StructLayout(LayoutKind.Sequential)>
    Public Structure SECURITY_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Integer
    End Structure

    Public Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Public Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegDeleteValue Lib "advapi32.dll" Alias "RegDeleteValueA" (ByVal hKey As Integer, ByVal lpValueName As String) As Integer
    Public Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

End Module

' Fills and resets the licence form frm_Licence, and runs the licence check for the running
' application. ClearFields gives every field its default value, LoadLicData fills the fields from
' the "<application> - Licence" section of an INI file, and TrimUserFields shortens the user
' entries. CheckVersion and CheckVersion4Dummies point LicFileName at Licence.INI below HOMEPath
' and call CheckLicence. CheckLicence and CreateLicenceTemplate both load the same module
' constants into a btLMClient.LMC. The methods share variables such as SuchKeyValue, Msg,
' LicFileName, LicCheck and HelpFilePath, which hold results from one call to the next.
#Region "Imports"

Imports System.IO
Imports System.Security.AccessControl
Imports System.Management
Imports System.Globalization
Imports btAbout.clsSystemInfo

Imports btLogging.clsEventLogger

#End Region

Module modLicGen

#Region "Constants"

    ''' <summary>
    ''' CheckLicence and CreateLicenceTemplate both load these three values into their LMC, so a
    ''' template written by one uses the same values the other checks against. Changing one value
    ''' changes both paths.
    ''' </summary>
    Private Const LicGenericVolSerialNo As String = "4969773161"
    Private Const LicFactor1 As Decimal = 4.232
    Private Const LicFactor2 As Decimal = 8.584

#End Region

#Region "Sub ClearFields"

    ''' <summary>
    ''' Puts every control on frm_Licence back to its default value, rebuilds the application list
    ''' from INIfile, and writes 0 to the registry value Internal\ExecLimit. The default expiry date
    ''' is 30 days after today, and the default execution limit is 300.
    ''' </summary>
    Public Sub ClearFields()

        Dim intI As Short
        Dim objSelfmadeClass As New cls_SelfmadeClass
        Dim objCultureInfoDisplayItem As Object

        ' Needs a language selected in cmbLanguage. With no selection the object is Nothing, and
        ' every later late-bound access to CultureInfo throws.
        objCultureInfoDisplayItem = CType(frm_Licence.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        With frm_Licence
            .txtUsr.Text = ""
            .txtCompany.Text = ""
            .txtSerienNr.Text = ""
            .txtVSN.Text = "0000000000"
            .txtLizenzNr.Text = ""
            .txtExpDate.Text = Format(Date.FromOADate(Today.ToOADate + 30), "dd.MM.yyyy")
            .txtExecLimit.Text = "300"
            ' Setting Checked to False and then back to True raises CheckedChanged even when the
            ' option was already checked, so its handler runs again on every reset.
            .optTypeOfKey_0.Checked = False
            .optTypeOfKey_0.Checked = True
            .optMatchType_0.Checked = False
            .optMatchType_0.Checked = True
            .cmbAppl.Items.Clear()
            ' The first entry is the localized Message13 placeholder, and it is also shown as the
            ' combo text until a real application is picked.
            .cmbAppl.Items.Add(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message13", objCultureInfoDisplayItem.CultureInfo))
            .cmbAppl.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message13", objCultureInfoDisplayItem.CultureInfo)
            ' SucheKeyInSYS fills SuchKeyValue from INIfile. The loop reads from index 1 and stops
            ' at the first empty entry, so index 0 and any values after a gap are never added.
            objSelfmadeClass.SucheKeyInSYS("Application", "Application", SuchKeyValue, INIfile)
            For intI = 1 To UBound(SuchKeyValue)
                If SuchKeyValue(intI) = String.Empty Then Exit For
                .cmbAppl.Items.Add(SuchKeyValue(intI))
            Next
            .cmbApplVersion.Items.Clear()
            .cmbApplVersion.Items.Add(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message14", objCultureInfoDisplayItem.CultureInfo))
            .cmbApplVersion.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message14", objCultureInfoDisplayItem.CultureInfo)
            .txtMulti.Text = ""
            .txtDivi.Text = ""
            .chkUseLicenceServer.Checked = False
            .grpLicServerConfig.Enabled = False
            .cmbNumOfLicences.Text = "1"
            .cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "LicModel1", objCultureInfoDisplayItem.CultureInfo)
            .cmbLicType.Items.Clear()
            ' The licence type list is left empty and only shows the same Message13 placeholder
            ' text as cmbAppl.
            .cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message13", objCultureInfoDisplayItem.CultureInfo)
            HideLicTypes()
            .imgTLred.Visible = False
            .imgTLgreen.Visible = False
            .stbStatus.Text = ""

            Dim objRegClass As New btLMClient.RegClass

            ' Writes 0 to the registry value "ExecLimit" under "Internal" through
            ' btLMClient.RegClass, each time the form is reset.
            objRegClass.PutKeyInRegDirect("Internal", "ExecLimit", "0")
        End With
    End Sub

#End Region

#Region "Sub HideLicTypes"

    Public Sub HideLicTypes()
        With frm_Licence
            .lblLicType1.Visible = False
            .txtLicType1.Visible = False
            .lblLicType2.Visible = False
            .txtLicType2.Visible = False
            .lblLicType3.Visible = False
            .txtLicType3.Visible = False
        End With
    End Sub

#End Region

#Region "Sub ClearLicTypes"

    ''' <summary>
    ''' Clears only the text of the three licence type boxes. Their visibility stays as HideLicTypes
    ''' or other code left it.
    ''' </summary>
    Public Sub ClearLicTypes()
        With frm_Licence
            .txtLicType1.Text = ""
            .txtLicType2.Text = ""
            .txtLicType3.Text = ""
        End With
    End Sub

#End Region

#Region "Sub LoadLicData"

    ''' <summary>
    ''' Fills the form from the licence file whose path is held in btnLoadKey.Tag. Only a path
    ''' ending in "INI", in any case, is read. Any other path leaves the form unchanged. Each key is
    ''' read from the section "&lt;cmbAppl.Text&gt; - Licence" into SuchKeyValue(1).
    ''' </summary>
    Public Sub LoadLicData()

        Dim strFilename As String
        Dim objSelfmadeClass As New cls_SelfmadeClass
        Dim objCultureInfoDisplayItem As Object

        objCultureInfoDisplayItem = CType(frm_Licence.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Try

            With frm_Licence

                strFilename = CStr(.btnLoadKey.Tag)

                If UCase$(Right$(CStr(.btnLoadKey.Tag), 3)) = "INI" Then

                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "Application", SuchKeyValue, strFilename)

                    ' The lookup returns this text when the section is missing. The form is then
                    ' reset and shows the localized Message17, and nothing more is read.
                    If SuchKeyValue(1) = "<Section not found!>" Then
                        ClearFields()
                        Msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message17", objCultureInfoDisplayItem.CultureInfo)
                        .stbStatus.Text = Msg
                        Exit Sub
                    Else
                        ' The rest of the section names are built from cmbAppl.Text. Writing the
                        ' stored Application value here decides which section the following
                        ' lookups read.
                        .cmbAppl.Text = SuchKeyValue(1)
                    End If

                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "ApplicationVersion", SuchKeyValue, strFilename)
                    .cmbApplVersion.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "Name", SuchKeyValue, strFilename)
                    .txtUsr.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "Company", SuchKeyValue, strFilename)
                    .txtCompany.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "SerialNo", SuchKeyValue, strFilename)
                    .txtSerienNr.Text = SuchKeyValue(1)

                    ' When chkSerialNo is checked, the serial number just loaded is replaced by
                    ' the application version text.
                    If .chkSerialNo.Checked Then .txtSerienNr.Text = .cmbApplVersion.Text

                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "ExpirationDate", SuchKeyValue, strFilename)
                    .txtExpDate.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "ExecutionsLimit", SuchKeyValue, strFilename)
                    ' An empty ExecutionsLimit falls back to the ExecutionsLimit key in the
                    ' General section of INIfile.
                    If SuchKeyValue(1) = "" Then
                        objSelfmadeClass.SucheKeyInSYSDirect("General", "ExecutionsLimit", SuchKeyValue, INIfile)
                    End If
                    .txtExecLimit.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicenceType", SuchKeyValue, strFilename)
                    ' CInt throws on text that is not numeric. The Catch block then shows the
                    ' error, and fields filled so far keep their new values. Numbers outside 0 to
                    ' 2 leave the key type options unchanged.
                    If CInt(SuchKeyValue(1)) = 0 Then
                        .optTypeOfKey_0.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 1 Then
                        .optTypeOfKey_1.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 2 Then
                        .optTypeOfKey_2.Checked = True
                    End If
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "MatchType", SuchKeyValue, strFilename)
                    ' Only values 0 to 5 select a match type option. Any other number keeps the
                    ' option already checked.
                    If CInt(SuchKeyValue(1)) = 0 Then
                        .optMatchType_0.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 1 Then
                        .optMatchType_1.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 2 Then
                        .optMatchType_2.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 3 Then
                        .optMatchType_3.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 4 Then
                        .optMatchType_4.Checked = True
                    ElseIf CInt(SuchKeyValue(1)) = 5 Then
                        .optMatchType_5.Checked = True
                    End If
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "VolumeSerialNo", SuchKeyValue, strFilename)
                    .txtVSN.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicenceNo", SuchKeyValue, strFilename)
                    .txtLizenzNr.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "UseLicenceServer", SuchKeyValue, strFilename)
                    ' CBool accepts "True", "False" or a number, where 0 gives False. Any other
                    ' text throws into the Catch block.
                    .chkUseLicenceServer.Checked = CBool(SuchKeyValue(1))
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicNumOfLicences", SuchKeyValue, strFilename)
                    .cmbNumOfLicences.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicModel", SuchKeyValue, strFilename)
                    .cmbLicModel.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicType", SuchKeyValue, strFilename)
                    .cmbLicType.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicType1", SuchKeyValue, strFilename)
                    .txtLicType1.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicType2", SuchKeyValue, strFilename)
                    .txtLicType2.Text = SuchKeyValue(1)
                    objSelfmadeClass.SucheKeyInSYSDirect(.cmbAppl.Text & " - Licence", "LicType3", SuchKeyValue, strFilename)
                    .txtLicType3.Text = SuchKeyValue(1)
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message & "in SUB: LoadLicData", MsgBoxStyle.Exclamation) : Exit Sub
        End Try
    End Sub

#End Region

#Region "Function GetHOMEPath"

    Public Function GetHOMEPath() As String

        Dim strPath As String

        ' Keeps everything before the first directory separator plus "bin" in the startup path, e.g.
        ' "C:\Tools\LicGen\bin\Release" gives "C:\Tools\LicGen". Without such a part InStr
        ' returns 0, Left$ gets a length of -1 and throws ArgumentException.
        strPath = Microsoft.VisualBasic.Left$(Application.StartupPath, InStr(Application.StartupPath, System.IO.Path.DirectorySeparatorChar & "bin") - 1)

        Return strPath

    End Function

#End Region

#Region "Sub TrimUserFields"

    ''' <summary>
    ''' Trims each field and keeps at most 15 characters. For example, "  Example Industries Ltd "
    ''' becomes "Example Industr".
    ''' </summary>
    Public Sub TrimUserFields()
        With frm_Licence
            .txtUsr.Text = Left$(.txtUsr.Text.Trim(), 15)
            .txtCompany.Text = Left$(.txtCompany.Text.Trim(), 15)
        End With
    End Sub

#End Region

#Region "Function IsInIDE"

    ''' <summary>
    ''' Returns True when Dev.txt sits in the folder from GetHOMEPath. It therefore throws in the
    ''' same case GetHOMEPath does, when the startup path has no "\bin" part.
    ''' </summary>
    Public Function IsInIDE() As Boolean
        If IO.File.Exists(GetHOMEPath() & System.IO.Path.DirectorySeparatorChar & "Dev.txt") Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Function GetStartupPath"

    ''' <summary>
    ''' Returns the startup path in upper case, so any text compared with it must also be upper
    ''' case.
    ''' </summary>
    Public Function GetStartupPath() As String

        Dim strPath As String

        strPath = UCase$(Application.StartupPath)

        Return strPath

    End Function

#End Region

#Region "Sub GetHelp"

    ''' <summary>
    ''' The empty Then branch is intended: a successful search has already set HelpFilePath.
    ''' Otherwise the localized message from LicGen_HelpFile(MsgFlag) is shown.
    ''' </summary>
    Public Sub GetHelp()
        If Help_File_In_Path() Then
        Else
            MsgBox(LicGen_HelpFile(MsgFlag), MsgBoxStyle.Exclamation)
        End If
    End Sub

#End Region

#Region "Function Help_File_In_Path"

    ''' <summary>
    ''' On Error Resume Next carries on after any error. A failing step therefore does not throw,
    ''' and the function returns whatever blnFileExists holds at the end.
    ''' </summary>
    Public Function Help_File_In_Path() As Boolean

        On Error Resume Next

        Dim strPath As String
        Dim strEnviron As String
        Dim lngPos As Integer
        Dim blnFileExists As Boolean

        Dim strFilename As String

        strPath = HOMEPath

        ' The German manual is chosen only when the language combo text is exactly "Deutsch".
        ' Every other language gets the English guide.
        If frm_Licence.cmbLanguage.Text = "Deutsch" Then
            strFilename = "btLM_Benutzerhandbuch.CHM"
        Else
            strFilename = "btLM_UserGuide.CHM"
        End If

        If Right(strPath, 1) <> System.IO.Path.DirectorySeparatorChar Then
            strPath = strPath & System.IO.Path.DirectorySeparatorChar
        End If

        ' The help file is searched first in the doc folder below HOMEPath, then in each PATH
        ' directory. strPath is left at the folder that holds the file.
        strPath = strPath & "doc" & System.IO.Path.DirectorySeparatorChar
        blnFileExists = IO.File.Exists(strPath & strFilename)

        If blnFileExists = False Then
            ' A ";" is added so the last PATH entry is also terminated. Example: "C:\A;C:\B"
            ' becomes "C:\A;C:\B;". The loop then checks "C:\A\", keeps "C:\B;", checks "C:\B\",
            ' and stops once no ";" is left or the file is found.
            strEnviron = Environ("PATH")
            If strEnviron <> "" Then
                If Right(strEnviron, 1) <> ";" Then
                    strEnviron = strEnviron & ";"
                End If
                lngPos = InStr(strEnviron, ";")
                Do
                    strPath = Microsoft.VisualBasic.Left$(strEnviron, lngPos - 1)
                    If Right(strPath, 1) <> System.IO.Path.DirectorySeparatorChar Then
                        strPath = strPath & System.IO.Path.DirectorySeparatorChar
                    End If
                    blnFileExists = IO.File.Exists(strPath & strFilename)
                    strEnviron = Right$(strEnviron, Len(strEnviron) - lngPos)
                    lngPos = InStr(strEnviron, ";")
                Loop Until lngPos = 0 Or blnFileExists = True
            End If
        End If

        If blnFileExists = True Then
            ' At this point strPath is the folder where the file was found. When the file is not
            ' found, HelpFilePath keeps its earlier value.
            HelpFilePath = strPath & strFilename
        End If

        Return blnFileExists

    End Function

#End Region

#Region "Sub CheckOS_Plattform"

    ''' <summary>
    ''' Asks Systeem.WinVersion for the Windows version and keeps only the platform text in
    ''' PlatformType. Major and Minor are discarded. On an error, the message and stack trace are
    ''' shown and PlatformType is left unchanged.
    ''' </summary>
    Public Sub CheckOS_PlattForm()

        Dim Major As Short, Minor As Short
        Dim Platform As String = ""
        Dim objSystem As Systeem

        objSystem = New Systeem

        Try
            objSystem.WinVersion(Major, Minor, Platform)
            PlatformType = Platform
        Catch ex As Exception
            Msg = ex.Message & vbCrLf
            Msg = Msg & ex.StackTrace
            MsgBox(Msg, MsgBoxStyle.Critical) : Exit Sub
        End Try

    End Sub

#End Region

#Region "Sub SetRegValue"

    Public Sub SetRegValue(ByRef func As Short,
                            ByRef hKey As Integer,
                            ByRef SrcRegPath As String,
                            ByRef NewRegPath As String,
                            ByRef RegKey As String, ByRef RegValue As String)

        On Error GoTo ERROR_HANDLER

        'Diese Function legt einen neuen registry-path an, oder fügt einen neuen Key in einen
        'angegebenen Registry-Path ein --> bzw. ändert den Wert des Keys, falls er bereits existiert.

        'Parameters: func    --> Datatype: Short --> 1 für neuen Path, 2 für neuen Key, der einen Wert erhält
        '                                                   3 zur Veränderung des Keys und des Keywerts
        '                    hKey    --> Datatype: Integer --> einer der folgenden vordefinierten Werte
        '                                               HKEY_CLASSES_ROOT               &H80000000
        '                                               HKEY_CURRENT_USER               &H80000001
        '                                               HKEY_LOCAL_MACHINE              &H80000002
        '                                               HKEY_USERS                      &H80000003
        '                                               HKEY_PERFORMANCE_DATA           &H80000004
        '                                               HKEY_CURRENT_CONFIG             &H80000005
        '                    SrcRegPath --> Datatype: String --> der Pfad, in dem der neue Path angelegt werden soll.
        '                    NewRegPath --> Datatype: String --> der Name des Path-entries, der neu sein soll.
        '                    RegKey   --> Datatype: String --> der Name des neuen Keys
        '                    RegValue --> Datatype: String --> der Wert, der dem neuen Key zugewiesen werden soll.

        Dim lngRetVal As Integer, lngResult As Integer
        Dim hNewKey As Integer
        Dim lpSecAttr As SECURITY_ATTRIBUTES

        ' SrcRegPath and NewRegPath are joined with no separator between them, so SrcRegPath must
        ' end with "\". For example, "Software\Tool\" and "Settings" give
        ' "Software\Tool\Settings\".
        Select Case func
            Case Is = 1 'Create Path
                ' Erstellt einen neuen Schlüssel, oder öffnet einen existierenden:
                lngRetVal = RegCreateKeyEx(hKey, SrcRegPath & NewRegPath & "\", 0, "", 0, &H3F, lpSecAttr, hNewKey, lngResult)

            Case Is = 2 'Create Key
                'opens an exisitng key OR
                'creates a new key for the given path
                lngRetVal = RegCreateKeyEx(hKey, SrcRegPath & NewRegPath & "\", 0, "", 0, &H3F, lpSecAttr, hNewKey, lngResult)

                ' Setzt den Wert des Keys fest:
                lngRetVal = RegSetValueEx(hNewKey, RegKey, 0, REG_SZ, RegValue, Len(RegValue) + 1)

            Case Is = 3 'Change Key --> both the key itself and its value

                lngRetVal = RegCreateKeyEx(hKey, SrcRegPath & NewRegPath & "\", 0, "", 0, &H3F, lpSecAttr, hNewKey, lngResult)
                lngRetVal = RegSetValueEx(hNewKey, RegKey, 0, REG_SZ, RegValue, Len(RegValue) + 1)

            ' Case 4 opens or creates the full path, then removes the value named RegKey from it.
            Case Is = 4 'Delete Key

                lngRetVal = RegCreateKeyEx(hKey, SrcRegPath & NewRegPath & "\", 0, "", 0, &H3F, lpSecAttr, hNewKey, lngResult)
                lngRetVal = RegDeleteValue(hNewKey, RegKey)

            ' Case 5 opens SrcRegPath itself, not the joined path, and deletes its subkey
            ' NewRegPath.
            Case Is = 5 'Delete Path

                lngRetVal = RegCreateKeyEx(hKey, SrcRegPath, 0, "", 0, &H3F, lpSecAttr, hNewKey, lngResult)
                lngRetVal = RegDeleteKey(hNewKey, NewRegPath)

        End Select

        ' The key opened by any case is closed here. For a func value outside 1 to 5, no key has
        ' been opened and hNewKey is still 0.
        RegCloseKey(hNewKey)

        Exit Sub

ERROR_HANDLER:

        MsgBox("ERROR #" & Str(Err.Number) & " : " & ErrorToString() & vbCrLf & "Please exit and try again.", MsgBoxStyle.OkOnly)
    End Sub

#End Region

#Region "Sub CheckVersion"

    ''' <summary>
    ''' Sets the form caption from the product name, checks Licence.INI below HOMEPath, and on
    ''' failure adds the unregistered suffix and writes a licence template. LicFileName must be set
    ''' before CheckLicence and CreateLicenceTemplate run, because both read it.
    ''' </summary>
    Public Sub CheckVersion(ByRef frm As Form, ByRef lmc As btLMClient.LMC)

        Dim strTitle As String

        Dim objAssemblyInfo As New AssemblyInfo

        strTitle = objAssemblyInfo.Product

        LicFileName = HOMEPath & System.IO.Path.DirectorySeparatorChar & "Licence.INI"

        If IO.File.Exists(LicFileName) Then
            LicCheck = CheckLicence(lmc)
        Else
            LicCheck = False
        End If

        ' DevEnviron overrides the result only after CheckLicence has run. A -1 result from the
        ' licence server still ends the application first.
        If DevEnviron = True Then LicCheck = True

        If LicCheck = False Then
            strTitle = AddTitle(objAssemblyInfo.Product)
            CreateLicenceTemplate()
        End If

        frm.Text = strTitle
    End Sub

#End Region

#Region "Sub CheckVersion4Dummies"

    ''' <summary>
    ''' Runs the same check as CheckVersion but only reports the result. It shows the localized
    ''' Message11 when the check fails and Message12 when it passes. It changes no caption and
    ''' writes no template.
    ''' </summary>
    Public Sub CheckVersion4Dummies(ByRef lmc As btLMClient.LMC)

        Dim objCultureInfoDisplayItem As Object

        objCultureInfoDisplayItem = CType(frm_Licence.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        LicFileName = HOMEPath & System.IO.Path.DirectorySeparatorChar & "Licence.INI"

        If IO.File.Exists(LicFileName) Then
            LicCheck = CheckLicence(lmc)
        Else
            LicCheck = False
        End If

        If DevEnviron = True Then LicCheck = True

        If LicCheck = False Then
            MsgBox(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message11", objCultureInfoDisplayItem.CultureInfo))
        Else
            MsgBox(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(frm_Licence, "Message12", objCultureInfoDisplayItem.CultureInfo))
        End If

    End Sub

#End Region

#Region "Function AddTitle"

    ''' <summary>
    ''' The language is chosen by comparing the About caption text for MsgFlag with "Über ". The
    ''' suffix is upper-cased, so "Tool" becomes "Tool - [UNREGISTERED VERSION]".
    ''' </summary>
    Public Function AddTitle(ByRef Title As String) As String
        If LicGen_frm_caption_About(MsgFlag) = "Über " Then
            Return Title & UCase$(" - [Nicht registrierte Version]")
        Else
            Return Title & UCase$(" - [Unregistered Version]")
        End If
    End Function

#End Region

#Region "Sub CreateLicenceTemplate"

    ''' <summary>
    ''' Writes an empty licence file to LicFileName through a new LMC. It uses the same constants as
    ''' CheckLicence, the product name, today as the expiry date, and an execution limit of "999".
    ''' </summary>
    Public Sub CreateLicenceTemplate()

        Dim i As Short
        Dim lmc As New btLMClient.LMC

        ' Zeilenzähler zurücksetzen
        '
        i = 2

        lmc.GenericVolSerialNo = LicGenericVolSerialNo
        lmc.Factor1 = LicFactor1
        lmc.Factor2 = LicFactor2
        lmc.LicenceFile = LicFileName
        lmc.ApplName = Application.ProductName
        ' Major and minor file version parts are padded and cut to two digits each. Version 3.7
        ' gives "03.07", and a minor part of 105 gives "05".
        lmc.ApplVersion = Microsoft.VisualBasic.Right$("00" & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileMajorPart, 2) & "." & Microsoft.VisualBasic.Right$("00" & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).FileMinorPart, 2)
        lmc.strExpDate = Format$(DateTime.Now, "dd.MM.yyyy")
        lmc.ExecLimit = "999"

        lmc.CreateEmptyLicenceFile()

    End Sub

#End Region

#Region "Function CheckLicence"

    ''' <summary>
    ''' Loads the module constants, LicFileName and the product name into the caller's LMC, then
    ''' turns the code from GenLicence into a Boolean. Only 0 gives True. Codes 1 to 3 and any code
    ''' not listed give False.
    ''' </summary>
    Public Function CheckLicence(ByRef lmc As btLMClient.LMC) As Boolean

        Dim blnCheckLicReturn As Boolean

        Dim intmc As Short

        intmc = 1

        lmc.GenericVolSerialNo = LicGenericVolSerialNo
        lmc.Factor1 = LicFactor1
        lmc.Factor2 = LicFactor2
        lmc.LicenceFile = LicFileName
        lmc.ApplName = Application.ProductName

        Select Case lmc.GenLicence(intmc, DebugOutputOn)
            Case Is = 0
                blnCheckLicReturn = True
            Case Is = 1
                blnCheckLicReturn = False
            Case Is = 2
                blnCheckLicReturn = False
            Case Is = 3
                blnCheckLicReturn = False
            ' -1 shows a German message that the licence server cannot be reached, then calls
            ' Application.Exit. The function still returns False to its caller afterwards.
            Case Is = -1
                Msg = "Der Lizenzserver ist nicht erreichbar." & vbCrLf
                Msg = Msg & "Lösen Sie das Problem und starten anschließend die Anwendung neu."
                MsgBox(Msg, MsgBoxStyle.Exclamation)
                Application.Exit()
        End Select

        Return blnCheckLicReturn

    End Function

#End Region

End Module

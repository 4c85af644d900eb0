' Prepares the licence form when it loads and routes every close request to the exit handler. The
' Load handler works out the program and home folders, builds the INI file paths from them, and
' switches debug output on when a marker file is present. It then loads and applies the language,
' creates the licence client and starts the status and keep-alive timers only when that client
' uses a licence server. Finally it fills the check boxes and combo boxes from the generator INI,
' runs the update check and shows the form. Any exception is written to the debug file instead of
' stopping the load.
Imports System.Globalization
Imports btLogging
Partial Public Class frm_Licence
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind event handlers to these controls.
    ''' </summary>
    Public WithEvents btnExit As System.Windows.Forms.Button
    Public WithEvents lblExpDate As System.Windows.Forms.Label
    Public WithEvents lblApplVersion As System.Windows.Forms.Label
    Public WithEvents lblVSN As System.Windows.Forms.Label
    Public WithEvents lblLizenzNr As System.Windows.Forms.Label
    Public WithEvents lblSerienNr As System.Windows.Forms.Label
    Public WithEvents lblCompany As System.Windows.Forms.Label
    Public WithEvents lblUsr As System.Windows.Forms.Label
    Public WithEvents btnLicCheck As System.Windows.Forms.Button
    Public WithEvents lblLicNumLicences As System.Windows.Forms.Label
    Public WithEvents cmbNumOfLicences As System.Windows.Forms.ComboBox
    Public WithEvents btnLicServerKeepAlive As System.Windows.Forms.Button
    Public WithEvents btnLicServerReConnect As System.Windows.Forms.Button
    Private WithEvents conMenu As System.Windows.Forms.MainMenu
    Private WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Public WithEvents btnApplyLanguage As System.Windows.Forms.Button
    Private WithEvents lblLanguage As System.Windows.Forms.Label
    Public WithEvents lblTrialPeriod As System.Windows.Forms.Label
    Public WithEvents cmbTrialPeriod As System.Windows.Forms.ComboBox
    Public WithEvents lblNumberLicences As System.Windows.Forms.Label
    Public WithEvents cmbLicFileCount As System.Windows.Forms.ComboBox

    Private Sub frm_Licence_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iCount As Short
        Try
            Dim clsSelfMadeClass As New cls_SelfmadeClass


            DevEnviron = IsInIDE()

            btnLicCheck.Visible = False
            BINPath = GetStartupPath()
            If DevEnviron Then
                ' In the IDE, home is the part of the path before "\SOURCE\", e.g.
                ' "C:\Proj\SOURCE\bin" gives InStr 8, so Left keeps 7 characters, "C:\Proj"; if
                ' the marker is missing, InStr returns 0 and Left(-1) throws, which the Catch
                ' handles.
                HOMEPath = Strings.Left(BINPath, InStr(BINPath, "\SOURCE\") - 1)
            Else
                HOMEPath = GetHOMEPath()
            End If

            ' All three file paths depend on HOMEPath, so they must be built after it is set.
            CheckFile = HOMEPath & System.IO.Path.DirectorySeparatorChar & "LicCheck.INI"
            INIfile = HOMEPath & System.IO.Path.DirectorySeparatorChar & "LicGen.INI"
            LicenceFile = HOMEPath & System.IO.Path.DirectorySeparatorChar & "Licence_Key" & System.IO.Path.DirectorySeparatorChar & "Licence.INI"

            ' Debug output is switched on only by the presence of this file in the user's temp
            ' folder, not by its content.
            If System.IO.File.Exists(My.Computer.FileSystem.SpecialDirectories.Temp & System.IO.Path.DirectorySeparatorChar & DebugOutputFile) = True Then
                DebugOutputOn = True
            Else
                DebugOutputOn = False
            End If

            ' The splash screen is shown modally, so loading pauses until it closes.
            If DevEnviron = False Then
                Dim SplashScreen As New frm_SplashScreen
                SplashScreen.ShowDialog()
                btnLicServerKeepAlive.Visible = False
                btnLicServerReConnect.Visible = False
            End If

            ' Language data is loaded and applied before cmbLanguage.SelectedItem is cast below,
            ' since those lookups read its CultureInfo.
            LoadLanguageData()
            btnApplyLanguage_Click(eventSender, eventArgs)
            lmc = New btLMClient.LMC
            CheckVersion(Me, lmc)

            ' Without a licence server only the status checker is switched off here; timKeepAlive
            ' is left as it was.
            If lmc.UseLicServer = False Then
                timLicStatusChecker.Enabled = False
            End If

            If lmc.UseLicServer = True Then
                ' Both timers fire every 10,000 ms, i.e. every 10 seconds.
                timLicStatusChecker.Interval = 10000
                timLicStatusChecker.Enabled = True
                timKeepAlive.Interval = 10000
                timKeepAlive.Enabled = True
            End If

            Dim applInfo As New AssemblyInfo
            Me.Text = Me.Text & " - " & "Version: " & applInfo.Version

            lmc.CreateFolder(CheckFile)
            lmc.CreateFolder(INIfile)
            lmc.CreateFolder(LicenceFile)

            btnHelp.Enabled = True
            ClearFields()
            ' The lookup fills SuchKeyValue and the value in slot 1 is read; it is converted to
            ' Boolean implicitly, and a value that won't convert raises an exception caught below.
            clsSelfMadeClass.SucheKeyInSYSDirect("General", "VersionNoEqSerialNo", SuchKeyValue, INIfile)
            chkSerialNo.Checked = SuchKeyValue(1)
            clsSelfMadeClass.SucheKeyInSYSDirect("General", "UseLicenceServer", SuchKeyValue, INIfile)
            chkUseLicenceServer.Checked = SuchKeyValue(1)
            ' If no item is selected, or it is not a cls_CultureInfoDisplayItem, reading
            ' CultureInfo fails and the load ends in the Catch.
            Dim objCultureInfoDisplayItem = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
            cmbLicModel.Items.AddRange(New Object() {
                cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", objCultureInfoDisplayItem.CultureInfo),
                cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", objCultureInfoDisplayItem.CultureInfo)
                })

            cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", objCultureInfoDisplayItem.CultureInfo)

            HideLicTypes()
            clsSelfMadeClass.SucheKeyInSYSDirect("General", "NumberOfLicence", SuchKeyValue, INIfile)
            cmbNumOfLicences.Text = SuchKeyValue(1)
            ' Keys are numbered with two digits, e.g. iCount 4 gives "005", then Right keeps "05",
            ' so the key is "NumberOfLicence05".
            For iCount = 0 To 99
                clsSelfMadeClass.SucheKeyInSYSDirect("NumberOfLicence", "NumberOfLicence" & Strings.Right("00" & CStr(iCount + 1), 2), SuchKeyValue, INIfile)
                ' A "DONE" entry or a missing key ends the list, so only the entries before it are
                ' added.
                If SuchKeyValue(1) = "DONE" Or SuchKeyValue(1) = Nothing Then Exit For
                cmbNumOfLicences.Items.Add(SuchKeyValue(1))
            Next
            clsSelfMadeClass.SucheKeyInSYSDirect("General", "TrialPeriod", SuchKeyValue, INIfile)
            cmbTrialPeriod.Text = SuchKeyValue(1)
            clsSelfMadeClass.SucheKeyInSYSDirect("General", "AutoUpdateCheck", SuchKeyValue, INIfile)
            mnuSetAutoUpdateCheck.Checked = SuchKeyValue(1)

            Dim clsCheck4Update As New cls_Check4Update
            ' The update check takes the menu state just read from the INI.
            clsCheck4Update.AutoUpdateCheck(mnuSetAutoUpdateCheck.Checked)
            Me.Show()
            GetHelp()
        Catch ex As Exception
            StoreDebugInfoFile("Sub: frm_LogFileAnonymizer_Load - Message   : ", ex.Message, "", "", "", "")
            StoreDebugInfoFile("Sub: frm_LogFileAnonymizer_Load - Source    : ", ex.Source, "", "", "", "")
            StoreDebugInfoFile("Sub: frm_LogFileAnonymizer_Load - StackTrace: ", ex.StackTrace, "", "", "", "")
            Dim objCultureInfoDisplayItem = DirectCast(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
            ' The localized Message10 text is also written to the debug file.
            Msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message10", objCultureInfoDisplayItem.CultureInfo)
            StoreDebugInfoFile("Sub: frm_LogFileAnonymizer_Load - Message   : ", Msg, "", "", "", "")

        End Try
    End Sub

    Private Sub frmLicence_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close is cancelled here, and cmdExit_Click decides what happens next.
        e.Cancel = True
        cmdExit_Click(sender, e)
    End Sub

End Class

' Collects licence details from the form's controls and either writes them as key/value entries
' into licence and check files, or passes them to the lmc licence client to generate, check or
' create licence files. GenLicenceInit is the central path: the generate, check and create-file
' buttons call it with 0, 1 or 2. It validates the application and version choices, then for each
' requested file copies the form values onto lmc and calls GenLicence or CreateEmptyLicenceFile.
' The key-type radio handlers set LicenceType and adjust the expiry and volume-serial fields.
' cmbAppl_SelectedIndexChanged sets ApplName and refills the version list, which GenLicenceInit
' then requires to hold a real choice.
Imports priveLio.LICGEN1
Imports btLMClient
Imports System.Globalization
Partial Public Class frm_Licence
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Copies the form fields into shared variables, then writes each one under the section
	''' "&lt;ApplName&gt; - Licence" with PutKeyInSYSDirect. CreationDate goes to CheckFile and
	''' every other entry goes to LicenceFile. LicenceType and MatchType are assigned only when a
	''' matching radio button is checked, so with none checked they keep their earlier values.
	''' </summary>
	Private Sub cmdBrand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrand.Click
		Dim cls_regkey As New cls_SelfmadeClass
		Dim regkey As RegClass


		User = txtUsr.Text
		Company = txtCompany.Text
		SerialNo = txtSerienNr.Text
		VolSerialNo = txtVSN.Text
		strExpDate = txtExpDate.Text
		ExecLimit = txtExecLimit.Text
		LizenzNr = txtLizenzNr.Text

		If optTypeOfKey_0.Checked Then
			LicenceType = 0
		ElseIf optTypeOfKey_1.Checked Then
			LicenceType = 1
		ElseIf optTypeOfKey_2.Checked Then
			LicenceType = 2
		End If

		'MatchType
		If optMatchType_0.Checked Then
			MatchType = 0
		ElseIf optMatchType_1.Checked Then
			MatchType = 1
		ElseIf optMatchType_2.Checked Then
			MatchType = 2
		ElseIf optMatchType_3.Checked Then
			MatchType = 3
		ElseIf optMatchType_4.Checked Then
			MatchType = 4
		ElseIf optMatchType_5.Checked Then
			MatchType = 5
		End If

		' These fixed values describe a non-OEM key with no server. GenLicenceInit sets the same
		' literals on lmc, so the two places should stay in step.
		OEMType = "noOEM"
		IPaddr = "n/a"
		ServerName = "n/a"
		ID = "-9999"
		' Stored as the Boolean's string form, "True" or "False".
		UseLicServer = chkUseLicenceServer.Checked.ToString
		LicNumLicences = cmbNumOfLicences.Text
		LicModel = cmbLicModel.Text
		LicType = cmbLicType.Text
		LicType1 = txtLicType1.Text
		LicType2 = txtLicType2.Text
		LicType3 = txtLicType3.Text

		'write Creation Date
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "CreationDate", Format(System.DateTime.FromOADate(Today.ToOADate()), "dd.MM.yyyy"), CheckFile)

		'write Appname
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "Application", ApplName, LicenceFile)

		'Write ApplVersion
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "ApplicationVersion", ApplVersion, LicenceFile)

		'Write User
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "Name", User, LicenceFile)

		'Write Company
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "Company", Company, LicenceFile)

		'Write SerialNo
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "SerialNo", SerialNo, LicenceFile)

		'Write Expirationdate
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "ExpirationDate", strExpDate, LicenceFile)

		'Write ExecLimit
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "ExecutionsLimit", ExecLimit, LicenceFile)

		'Write Licencetype
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicenceType", CStr(LicenceType), LicenceFile)

		'Write MatchType
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "MatchType", CStr(MatchType), LicenceFile)

		'Write VolumeSerialNo
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "VolumeSerialNo", VolSerialNo, LicenceFile)

		'Write LicenceNo
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicenceNo", LizenzNr, LicenceFile)

		'Write OEMTtype
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "OEMType", OEMType, LicenceFile)

		'Write IPAddress
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "IPaddress", IPaddr, LicenceFile)

		'Write ServerName
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "ServerName", ServerName, LicenceFile)

		'Write ID
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "ID", ID, LicenceFile)

		'Write UseLicenceServer
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "UseLicenceServer", UseLicServer, LicenceFile)

		'Write Nr of Licencefiles
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicNumOfLicences", LicNumLicences, LicenceFile)

		'Write LicenceModel
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicModel", LicModel, LicenceFile)

		'Write Licence type
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicType", LicType, LicenceFile)

		'Write LicType1
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicType1", LicType1, LicenceFile)

		'Write LicType2
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicType2", LicType2, LicenceFile)

		'Write LicType3
		cls_regkey.PutKeyInSYSDirect(ApplName & " - Licence", "LicType3", LicType3, LicenceFile)


		regkey = New RegClass
		' After the file entries are written, the Internal/ExecLimit registry value is reset to
		' "0" through RegClass.
		regkey.PutKeyInRegDirect("Internal", "ExecLimit", "0")

	End Sub

	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExit.Click
		End
	End Sub

	Private Sub btnLicServerKeepAlive_Click(sender As Object, e As EventArgs) Handles btnLicServerKeepAlive.Click
		' Runs the keep-alive timer's handler directly, so a keep-alive happens on demand rather
		' than at the next timer tick.
		Call timKeepAlive_Tick(sender, e)
	End Sub

	Private Sub btnLicServerReConnect_Click(sender As Object, e As EventArgs) Handles btnLicServerReConnect.Click
		lmc.Reconnect2LicenceServer()
	End Sub

	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
		Call ShowHelp(0)
	End Sub

	Private Sub cmdAbout_Click(sender As Object, e As EventArgs) Handles btnAbout.Click
		Call ShowHelp(6)
	End Sub

	Private Sub cmdLoadKey_Click(sender As Object, e As EventArgs) Handles btnLoadKey.Click
		Dim cls_inihelper As New cls_SelfmadeClass
		Dim Lang As Object = CType(Me.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

		' Refuses to load while the application combo is empty or still shows its localized
		' Message13 placeholder. The error is shown beside cmbAppl through ErrorProvider1 rather
		' than in a message box.
		If cmbAppl.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message13", Lang.CultureInfo) Or _
			Trim(cmbAppl.Text) = "" Then
			ErrorProvider1.SetError(cmbAppl, cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message13", Lang.CultureInfo))
			Exit Sub
		End If

		' The status-check timer is switched off while GetFileName runs, then restored to its
		' earlier state, so a timer that was already off stays off.
		Dim ltime_lockstate As Boolean = timLicStatusChecker.Enabled
		timLicStatusChecker.Enabled = False
		btnLoadKey.Tag = cls_inihelper.GetFileName
		timLicStatusChecker.Enabled = ltime_lockstate

		' The chosen file name is kept in the button's Tag. An empty Tag means no file was chosen,
		' so LoadLicData is skipped.
		If btnLoadKey.Tag <> "" Then
			Call LoadLicData()
		End If
	End Sub

	Private Sub cmdGenKey_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenKey.Click

		TrimUserFields()
		GenLicenceInit(0)


	End Sub

	Private Sub cmdCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCheck.Click

		' The flag is raised only for the duration of the check call and lowered right after it.
		LicCheckGenLic = True
		GenLicenceInit(1)
		LicCheckGenLic = False
	End Sub

	Private Sub btnCreateLicFile_Click(sender As Object, e As EventArgs) Handles btnCreateLicFile.Click

		GenLicenceInit(2)
	End Sub

	''' <summary>
	''' func selects the mode: 0 generates, 1 checks and reports the result, 2 creates an empty
	''' licence file. Cnt comes from cmbLicFileCount; CShort throws on non-numeric text, and a count
	''' of 0 or less runs no iterations.
	''' </summary>
	Public Sub GenLicenceInit(func As Short)

		Dim GenRet As Short
		Dim Cnt As Short = CShort(cmbLicFileCount.Text)
		Dim LicCount As Short
		Dim lastLicFile As String
		Dim lastUserName As String

		Dim cls_inihelper As New cls_SelfmadeClass
		Dim Lang As Object = CType(Me.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

		If Trim(cmbAppl.Text) = "" Or cmbAppl.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message13", Lang.CultureInfo) Then
			MsgBox(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message8", Lang.CultureInfo), MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		If Trim(cmbApplVersion.Text) = "" Or Trim(cmbApplVersion.Text) = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", Lang.CultureInfo) Then
			MsgBox(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message9", Lang.CultureInfo), MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		For LicCount = 1 To Cnt

			' From the second iteration on, the user name and file name get a numeric suffix.
			' Example: Cnt = 3 with user "Name" gives "Name", "Name-2", "Name-3" and files
			' Licence.INI, Licence-2.INI, Licence-3.INI. If LicenceFile does not contain
			' "Licence.INI", every iteration uses the same path.
			If LicCount > 1 Then
				lastUserName = txtUsr.Text & "-" & LicCount.ToString
				lastLicFile = Replace(LicenceFile, "Licence.INI", "Licence-" & LicCount.ToString & ".INI")
			Else
				lastUserName = txtUsr.Text
				lastLicFile = LicenceFile
			End If

			lmc.User = lastUserName
			lmc.Company = txtCompany.Text
			lmc.SerialNo = txtSerienNr.Text
			lmc.strExpDate = txtExpDate.Text
			lmc.ExecLimit = txtExecLimit.Text
			lmc.VolSerialNo = txtVSN.Text
			lmc.ApplName = cmbAppl.Text
			lmc.ApplVersion = cmbApplVersion.Text
			lmc.Factor1 = CStr(Factor1)
			lmc.Factor2 = CStr(Factor2)
			lmc.LicenceFile = lastLicFile
			lmc.OEMType = "noOEM"
			lmc.IPaddr = "n/a"
			lmc.ServerName = "n/a"
			lmc.IDD = "-9999"

			If optTypeOfKey_0.Checked Then
				lmc.LicenceType = CStr(0)
			ElseIf optTypeOfKey_1.Checked Then
				lmc.LicenceType = CStr(1)
			ElseIf optTypeOfKey_2.Checked Then
				lmc.LicenceType = CStr(2)
			End If

			'MatchType
			If optMatchType_0.Checked Then
				lmc.MatchType = CStr(0)
			ElseIf optMatchType_1.Checked Then
				lmc.MatchType = CStr(1)
			ElseIf optMatchType_2.Checked Then
				lmc.MatchType = CStr(2)
			ElseIf optMatchType_3.Checked Then
				lmc.MatchType = CStr(3)
			ElseIf optMatchType_4.Checked Then
				lmc.MatchType = CStr(4)
			ElseIf optMatchType_5.Checked Then
				lmc.MatchType = CStr(5)
			End If

			lmc.UseLicServer = chkUseLicenceServer.Checked
			lmc.LicNumLicences = cmbNumOfLicences.Text
			lmc.LicModel = cmbLicModel.Text
			lmc.LicType = cmbLicType.Text
			lmc.LicType1 = txtLicType1.Text
			lmc.LicType2 = txtLicType2.Text
			lmc.LicType3 = txtLicType3.Text
			lmc.LicStatusMessage = String.Empty

			'Get GenericVolSerialNo
			cls_inihelper.SucheKeyInSYSDirect("General", "GenericVolSerialNo", SuchKeyValue, INIfile)
			' The helper fills SuchKeyValue; element 1 holds the GenericVolSerialNo value read
			' from INIfile.
			lmc.GenericVolSerialNo = SuchKeyValue(1)

			'Add Empty License file
			If Not System.IO.File.Exists(LicenceFile) Then
				Dim fs As System.IO.FileStream = System.IO.File.Create(LicenceFile)
				fs.Close()
			End If

			' In mode 2, GenRet keeps its default of 0, but results are reported only when func is
			' 1.
			If func = 0 Or func = 1 Then

				'Generate Licence

				GenRet = lmc.GenLicence(func, DebugOutputOn)

			ElseIf func = 2 Then

				'Generate an empty license file
				lmc.CreateEmptyLicenceFile()
			End If

			'Status zurückmelden
			'0 = alles O.K.
			'1 = keine Lizenz vorhanden
			'2 = die Lizenz ist abgelaufen
			'3 = die Lizenz ist gesperrt
			If func = 1 And GenRet = 0 Then

				' Only check mode updates the status bar and the traffic-light images. GenRet 0
				' shows green with Message4, and 1 to 3 show red with Message5 to Message7. Any
				' other code leaves the display unchanged.
				Msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message4", Lang.CultureInfo)
				stbStatus.Text = Msg
				imgTLred.Visible = False
				imgTLgreen.Visible = True

			ElseIf func = 1 And GenRet = 1 Then

				Msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message5", Lang.CultureInfo)
				stbStatus.Text = Msg
				imgTLred.Visible = True
				imgTLgreen.Visible = False

			ElseIf func = 1 And GenRet = 2 Then

				Msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message6", Lang.CultureInfo)
				stbStatus.Text = Msg
				imgTLred.Visible = True
				imgTLgreen.Visible = False

			ElseIf func = 1 And GenRet = 3 Then

				Msg = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message7", Lang.CultureInfo)
				stbStatus.Text = Msg
				imgTLred.Visible = True
				imgTLgreen.Visible = False

			End If

			' Shows the licence number lmc produced. With several files the box ends up showing
			' the last one. DoEvents lets the form repaint between iterations.
			txtLizenzNr.Text = lmc.LizenzNr
			System.Windows.Forms.Application.DoEvents()

		Next

	End Sub


	Private Sub cmdNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNew.Click
		ClearFields()
	End Sub

	''' <summary>
	''' Shared handler for the three key-type buttons. It acts only for the button that becomes
	''' checked, because CheckedChanged also fires for the button being unchecked. Type 0 sets the
	''' expiry to today plus 30 days and locks the volume serial to zeros. Type 1 uses the
	''' trial-period days instead. Type 2 sets the expiry to "00:00:00".
	''' </summary>
	Private Sub optTypeOfKey_CheckedChanged(ByVal eventSender As Object, ByVal Index As Short)

		If eventSender.Checked Then
			If Index = 0 Then
				txtExpDate.Text = Format(System.DateTime.FromOADate(Today.ToOADate() + 30), "dd.MM.yyyy")
				txtVSN.Text = "0000000000"
				txtVSN.Enabled = False
				cmbTrialPeriod.Enabled = False
			ElseIf Index = 1 Then
				' Example: trial period "14" on 1 March gives an expiry of 15 March. CInt throws
				' if the trial-period text is not numeric.
				txtExpDate.Text = Format(System.DateTime.FromOADate(Today.ToOADate() + CInt(Me.cmbTrialPeriod.Text)), "dd.MM.yyyy")
				txtVSN.Text = "0000000000"
				txtVSN.Enabled = False
				cmbTrialPeriod.Enabled = True
			ElseIf Index = 2 Then
				txtExpDate.Text = "00:00:00"
				' Clears only the zero placeholder, so a volume serial typed earlier is kept. The
				' field stays disabled while match type 0 is selected.
				If txtVSN.Text = "0000000000" Then txtVSN.Text = ""
				If Not optMatchType_0.Checked Then txtVSN.Enabled = True
				cmbTrialPeriod.Enabled = False
			End If

			LicenceType = Index
		End If

	End Sub

	Private Sub optTypeOfKey_0_CheckedChanged(sender As Object, e As EventArgs) Handles optTypeOfKey_0.CheckedChanged
		Call optTypeOfKey_CheckedChanged(sender, 0)
	End Sub

	Private Sub optTypeOfKey_1_CheckedChanged(sender As Object, e As EventArgs) Handles optTypeOfKey_1.CheckedChanged
		Call optTypeOfKey_CheckedChanged(sender, 1)
	End Sub

	Private Sub optTypeOfKey_2_CheckedChanged(sender As Object, e As EventArgs) Handles optTypeOfKey_2.CheckedChanged
		Call optTypeOfKey_CheckedChanged(sender, 2)
	End Sub


	Private Sub txtExpDate_LostFocus(sender As Object, e As EventArgs) Handles txtExpDate.LostFocus
		' Warns when the expiry is more than 30 days after the current time. Example: now is 1
		' March at noon and the expiry is 15 April; the difference is about 44.5 days, minus 30 is
		' above 0, so the warning appears. The permanent value "00:00:00" converts to OADate 0 and
		' never warns.
		If CDate(txtExpDate.Text).ToOADate - 30 - Now.ToOADate > 0 Then
			Msg = LicGen_TempLicenceRange(MsgFlag)
			MsgBox(Msg, MsgBoxStyle.Exclamation)
		End If
	End Sub


	Private Sub txtUsr_LostFocus(sender As Object, e As EventArgs) Handles txtUsr.LostFocus
		TrimUserFields()
	End Sub

	Private Sub txtCompany_Leave(sender As Object, e As EventArgs) Handles txtCompany.Leave
		' Text here is the form's caption, not the company box. When the caption contains either
		' upper-cased unregistered marker, the company is forced to "SHAREWARE" and a notice is
		' shown.
		If txtCompany.Text <> "SHAREWARE" And (InStr(Text, UCase("[Nicht registrierte Version]")) > 0 Or InStr(Text, UCase("[Unregistered Version]")) > 0) Then
			txtCompany.Text = "SHAREWARE"
			MsgBox(LicGen_SharewareVersion(MsgFlag), MsgBoxStyle.Exclamation)
		End If
	End Sub

	Private Sub txtCompany_LostFocus(sender As Object, e As EventArgs) Handles txtCompany.LostFocus
		TrimUserFields()
	End Sub

	Private Sub cmbAppl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAppl.SelectedIndexChanged

		Dim i As Short

		Dim cls_inihelper As New cls_SelfmadeClass
		Dim Lang As Object = CType(Me.cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)


		' Selecting the localized placeholder changes nothing.
		If cmbAppl.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message13", Lang.CultureInfo) Then Exit Sub

		ApplName = cmbAppl.Text

		' The version list is rebuilt from scratch, starting with the Message14 placeholder, which
		' GenLicenceInit rejects until a real version is picked.
		cmbApplVersion.Items.Clear()
		cmbApplVersion.Items.Add(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", Lang.CultureInfo))
		cmbApplVersion.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", Lang.CultureInfo)
		ErrorProvider1.SetError(cmbAppl, "")


		cls_inihelper.SucheKeyInSYS(ApplName & " VersionNo", "VersionNo", SuchKeyValue, INIfile)

		' Reads entries from index 1 up to the first empty value. Each value keeps only the text
		' before its first "|"; for example "2.1|abc" adds "2.1". A value must contain "|" for
		' Strings.Left to receive a valid length.
		For i = 1 To UBound(SuchKeyValue)
			If SuchKeyValue(i) = "" Then Exit Sub
			cmbApplVersion.Items.Add(Strings.Left(SuchKeyValue(i), InStr(SuchKeyValue(i), "|") - 1))
		Next

	End Sub


End Class

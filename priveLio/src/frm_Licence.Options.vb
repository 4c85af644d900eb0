' Event handlers for the licence form's option controls: application version, serial number,
' licence model and type, match type, licence server, language and update checks, plus help/about
' display and two timers. Several handlers save a checkbox or menu state to the INI file through
' cls_SelfmadeClass.PutKeyInSYSDirect and read values back into the shared SuchKeyValue array.
' Combo texts are compared with localized strings from cls_FormLanguageSwitchSingleton for the
' culture selected in cmbLanguage, so cmbLanguage must hold a cls_CultureInfoDisplayItem before
' these handlers run. The licence model handler fills the licence type list, and the type handler
' then shows the input fields for each model/type pair. The status timer ends the process on some
' status texts from lmc, or once five missing or busy results have built up since the last valid
' one.
Imports System.Globalization
Imports System.IO

Partial Public Class frm_Licence
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the chosen version among the VersionNo entries of the INI file, each read as
    ''' "name|multiplier|divisor", and fills txtMulti/Factor1 and txtDivi/Factor2 from the matching
    ''' entry.
    ''' </summary>
    Private Sub cmbApplVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbApplVersion.SelectedIndexChanged
        Dim cls_Reg As New cls_SelfmadeClass
        Dim cif
        Dim i As Int16
        Dim k As Int16

        ' cif is declared without a type, so cif.CultureInfo is resolved at run time and needs the
        ' selected item to be a cls_CultureInfoDisplayItem.
        cif = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        ' While the combo still shows the localized Message14 text, nothing is looked up and
        ' ApplVersion keeps its old value.
        If cmbApplVersion.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", cif.CultureInfo) Then Return

        ApplVersion = cmbApplVersion.Text
        Call cls_Reg.SucheKeyInSYS(ApplName & " VersionNo", "VersionNo", SuchKeyValue, INIfile)

        ' The scan starts at index 1 and stops at the first empty entry.
        For i = 1 To UBound(SuchKeyValue)
            If SuchKeyValue(i) = String.Empty Then Exit For
            ' Compares only the text before the first "|", e.g. "Version 1.2" from "Version
            ' 1.2|3|4".
            If Trim(cmbApplVersion.Text) = Strings.Left(SuchKeyValue(i), InStr(SuchKeyValue(i), "|") - 1) Then '<<< Finding friendly name like Version 1.2 >>>
                ' Cuts off the name, so "Version 1.2|3|4" becomes "3|4" and the multiplier "3" is
                ' the text up to the next "|".
                SuchKeyValue(i) = Mid(SuchKeyValue(i), InStr(SuchKeyValue(i), "|") + 1)
                txtMulti.Text = Strings.Left(SuchKeyValue(i), InStr(SuchKeyValue(i), "|") - 1)
                ' The Decimal conversion uses the current culture, so a multiplier that isn't a
                ' number there makes the conversion fail.
                Factor1 = CType(txtMulti.Text, Decimal)

                ' The second cut leaves "4", so the divisor is everything after the second "|".
                SuchKeyValue(i) = Mid(SuchKeyValue(i), InStr(SuchKeyValue(i), "|") + 1)
                txtDivi.Text = SuchKeyValue(i)
                Factor2 = CType(txtDivi.Text, Decimal)

                '------------------------------------
                ' Put the version no into serial
                '------------------------------------
                If chkSerialNo.Checked = True Then
                    ' With chkSerialNo checked, the version name also becomes the serial number
                    ' shown and stored in SerialNo.
                    txtSerienNr.Text = cmbApplVersion.Text
                    SerialNo = cmbApplVersion.Text
                End If

                k = i
                Exit For
            Else
                ' Set on every mismatch, but a match exits the loop right after setting k, so -99
                ' survives only when the last entry examined did not match; if the first entry is
                ' already empty, k stays 0 and no message is shown.
                k = -99
            End If
        Next

        If k = -99 Then
            Msg = "No valid version no selected."
            MsgBox(Msg, MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Saves the checkbox as "True" or "False" under General/VersionNoEqSerialNo; unchecking leaves
    ''' txtSerienNr unchanged.
    ''' </summary>
    Private Sub chkSerialNo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSerialNo.CheckedChanged
        Dim cls_Reg As New cls_SelfmadeClass
        Dim cif

        cif = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Call cls_Reg.PutKeyInSYSDirect("General", "VersionNoEqSerialNo", CStr(chkSerialNo.Checked), INIfile)

        ' And evaluates both sides, so the Message14 lookup runs even when the box is unchecked.
        If chkSerialNo.Checked = True And cmbApplVersion.Text <> cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", cif.CultureInfo) Then
            txtSerienNr.Text = cmbApplVersion.Text
        End If
    End Sub

    ''' <summary>
    ''' Hides and clears every licence type field first, then shows one to three label/textbox pairs
    ''' for the matching model/type combination, with label texts looked up by MsgFlag. A
    ''' combination not listed leaves every field hidden.
    ''' </summary>
    Private Sub cmbLicType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbLicType.SelectedIndexChanged
        Dim cif

        cif = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        Call HideLicTypes()
        Call ClearLicTypes()
        If cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType1", cif.CultureInfo) Then
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_2(MsgFlag) : txtLicType1.Visible = True
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType2", cif.CultureInfo) Then
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_6(MsgFlag) : txtLicType1.Visible = True
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType3", cif.CultureInfo) Then
            ' LicType3 is the only type that needs three inputs.
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_7(MsgFlag) : txtLicType1.Visible = True
            lblLicType2.Visible = True : lblLicType2.Text = LicGen_frm_lbl_LicType2_2(MsgFlag) : txtLicType2.Visible = True
            lblLicType3.Visible = True : lblLicType3.Text = LicGen_frm_lbl_LicType3_2(MsgFlag) : txtLicType3.Visible = True
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType4", cif.CultureInfo) Then
            ' Every LicModel2 type shows two inputs and shares the same second label.
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_3(MsgFlag) : txtLicType1.Visible = True
            lblLicType2.Visible = True : lblLicType2.Text = LicGen_frm_lbl_LicType2_3(MsgFlag) : txtLicType2.Visible = True
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType5", cif.CultureInfo) Then
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_5(MsgFlag) : txtLicType1.Visible = True
            lblLicType2.Visible = True : lblLicType2.Text = LicGen_frm_lbl_LicType2_3(MsgFlag) : txtLicType2.Visible = True
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType6", cif.CultureInfo) Then
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_4(MsgFlag) : txtLicType1.Visible = True
            lblLicType2.Visible = True : lblLicType2.Text = LicGen_frm_lbl_LicType2_3(MsgFlag) : txtLicType2.Visible = True
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", cif.CultureInfo) And cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType7", cif.CultureInfo) Then
            lblLicType1.Visible = True : lblLicType1.Text = LicGen_frm_lbl_LicType1_8(MsgFlag) : txtLicType1.Visible = True
            lblLicType2.Visible = True : lblLicType2.Text = LicGen_frm_lbl_LicType2_3(MsgFlag) : txtLicType2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the licence type list for the chosen model: LicModel1 offers LicType1 to LicType3,
    ''' LicModel2 offers LicType4 to LicType7, and any other text leaves the list empty.
    ''' </summary>
    Private Sub cmbLicModel_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbLicModel.SelectedIndexChanged
        Dim cif

        cif = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

        cmbLicType.Items.Clear()
        ' After clearing the items, the combo text shows the localized Message16 text until a type
        ' is picked.
        cmbLicType.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message16", cif.CultureInfo)

        If cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", cif.CultureInfo) Then
            cmbLicType.Items.AddRange(New Object() {cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType1", cif.CultureInfo),
                                                    cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType2", cif.CultureInfo),
                                                    cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType3", cif.CultureInfo)
                                                    })
        ElseIf cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", cif.CultureInfo) Then
            cmbLicType.Items.AddRange(New Object() {cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType4", cif.CultureInfo),
                                                    cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType5", cif.CultureInfo),
                                                    cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType6", cif.CultureInfo),
                                                    cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicType7", cif.CultureInfo)
                                                    })
        End If

        ' Only hides the type fields; their contents are cleared by the type handler.
        Call HideLicTypes()
    End Sub

    ''' <summary>
    ''' Index 6 opens the about box; any other value opens the help file's table of contents. Index
    ''' is not changed despite ByRef.
    ''' </summary>
    Public Sub ShowHelp(ByRef Index As Int16)
        If Index = 6 Then
            Dim ah As New AssemblyInfo, StrReadAll As String, ixroRixPath As String = String.Empty
            btAboutBox.lblTitle.Text = ah.Product
            btAboutBox.lblJobDescr.Text = ah.Description
            btAboutBox.lblTitle2.Text = "for Windows 7, 8, 8.1, 10, 11"
            btAboutBox.lblVersion.Text = ah.Version
            btAboutBox.lblBT.Text = ah.Copyright
            btAboutBox.lblWWW.Text = "http://www.licence-tools.example"
            btAboutBox.lblINIFileName.Text = HOMEPath & Path.DirectorySeparatorChar & "Licence.INI" '<<< Path to licence file
            btAboutBox.lblRegTitle.Text = "ixroRix Manager"
            '-------------------------------------------------------------------------------------
            ixroRixPath = HOMEPath & Path.DirectorySeparatorChar & "Licence.INI" '<<< Path to licence file
            ' A missing file shows a notice in the text box rather than an empty box.
            If System.IO.File.Exists(ixroRixPath) Then
                Using StrReader As New StreamReader(ixroRixPath)
                    StrReadAll = StrReader.ReadToEnd
                    btAboutBox.txtLicence.Text = StrReadAll
                End Using
            Else
                btAboutBox.txtLicence.Text = "Licence file not found."
            End If
            ' All about box fields are filled before the box is shown.
            btAboutBox.Visible = True
            btAboutBox.Show()
        Else
            Help.ShowHelp(Me, HelpFilePath, HelpNavigator.TableOfContents)
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all six match type buttons; the label takes the sender's text through a
    ''' late-bound call, and only optMatchType_0 disables the VSN input.
    ''' </summary>
    Private Sub optMatchType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMatchType_3.CheckedChanged, optMatchType_5.CheckedChanged, optMatchType_4.CheckedChanged, optMatchType_0.CheckedChanged, optMatchType_2.CheckedChanged, optMatchType_1.CheckedChanged
        lblVSN.Text = sender.text
        If optMatchType_0.Checked Then
            txtVSN.Enabled = False
        Else
            txtVSN.Enabled = True
        End If
    End Sub

    Private Sub btnLicCheck_Click(sender As System.Object, e As System.EventArgs) Handles btnLicCheck.Click
        CheckVersion4Dummies(lmc)
    End Sub

    ''' <summary>
    ''' Saves the checkbox under General/UseLicenceServer. Using the server forces the licence file
    ''' count to "1" and locks it, and either way the number of licences and the licence model are
    ''' reset.
    ''' </summary>
    Private Sub chkUseLicenceServer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseLicenceServer.CheckedChanged
        Dim cls_Licence As New cls_SelfmadeClass
        Dim cif

        cif = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        Call cls_Licence.PutKeyInSYSDirect("General", "UseLicenceServer", CStr(chkUseLicenceServer.Checked), INIfile)

        If chkUseLicenceServer.Checked = True Then
            grpLicServerConfig.Enabled = True
            cmbLicFileCount.Enabled = False
            cmbLicFileCount.Text = "1"
        Else
            grpLicServerConfig.Enabled = False
            cmbLicFileCount.Enabled = True
        End If

        cmbNumOfLicences.Text = "1"
        cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", cif.CultureInfo)
        ' Called directly so the type list is rebuilt even if setting the model text raises no
        ' selection event.
        Call cmbLicModel_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Points lmc at the licence file and this product, then keeps pumping window messages until
    ''' lmc has a status message, so the tick does not return before a status arrives.
    ''' </summary>
    Private Sub timLicStatusChecker_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timLicStatusChecker.Tick
        Dim LicTestResult As String = String.Empty

        lmc.LicenceFile = LicFileName ' (PfadToLizenzDatei)
        lmc.ApplName = Application.ProductName

        While lmc.LicStatusMessage = vbNullString
            Application.DoEvents()
        End While
        LicTestResult = lmc.ReadLicStatusMessage
        ' Results are matched as exact strings: a valid licence resets the count, a missing or
        ' busy file raises it, and the listed failure texts end the application at once.
        If LicTestResult = "Licence is valid." Then
            LicCheckCount = 0
        ElseIf LicTestResult = "Licence file doesn't exists." Or LicTestResult = "Licence file is still in use by write process, guessing it is Okay." Then
            LicCheckCount += 1
        ElseIf LicTestResult = "Licence is not valid." Or LicTestResult = "Licence server not found." Or LicTestResult = "Max number of licences exceeded." Or InStr(LicTestResult, "Licence is not O.K.") > 0 Then
            End
        End If

        ' The End statement stops the application abruptly once five missing or busy results have
        ' built up without a valid one in between.
        If LicCheckCount = 5 Then End
    End Sub

    ''' <summary>
    ''' Reads PingTimeOut from the INI on every tick, so a changed value takes effect without a
    ''' restart; only a result of "Success" shows the connected icon.
    ''' </summary>
    Private Sub timKeepAlive_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timKeepAlive.Tick
        Dim rc As String, PingTimeOut As Integer

        Dim cls_Setup As New cls_SelfmadeClass
        Call cls_Setup.SucheKeyInSYSDirect("General", "PingTimeOut", SuchKeyValue, INIfile)
        ' Takes entry 1 of the lookup result; a value that is not a whole number makes CInt fail.
        PingTimeOut = CInt(SuchKeyValue(1))

        rc = lmc.KeepAliveCheck(lmc.LicenceServer, PingTimeOut)
        If rc = "Success" Then
            picConnected.Visible = True
        Else
            picConnected.Visible = False
        End If
    End Sub

    Private Sub mnuCheck4Updates_Click(sender As System.Object, e As System.EventArgs) Handles mnuCheck4Updates.Click
        Dim cls_btUpdater As New cls_Check4Update
        Call cls_btUpdater.Check4Update(True)
    End Sub

    Private Sub mnuSetAutoUpdateCheck_Click(sender As System.Object, e As System.EventArgs) Handles mnuSetAutoUpdateCheck.Click
        Dim cls_Setup As New cls_SelfmadeClass, Flag As Boolean
        '-----------------------------------------------------------------------------------------
        Flag = Not mnuSetAutoUpdateCheck.Checked
        ' The menu item's check is toggled here by hand, and the new state is saved as "True" or
        ' "False" under General/AutoUpdateCheck.
        mnuSetAutoUpdateCheck.Checked = Flag
        '-----------------------------------------------------------------------------------------
        Call cls_Setup.PutKeyInSYSDirect("General", "AutoUpdateCheck", Flag.ToString, INIfile)
        '-----------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Switches the form's controls to the selected culture, reloads the menu texts and combos in
    ''' that language, lets the form repaint, and then saves the language name under
    ''' General/Language.
    ''' </summary>
    Private Sub btnApplyLanguage_Click(sender As System.Object, e As System.EventArgs) Handles btnApplyLanguage.Click
        Dim cif

        cif = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
        '-----------------------------------------------
        ' set new culture for Control and MessageBox
        '-----------------------------------------------
        cls_FormLanguageSwitchSingleton.Instance.ChangeLanguage(Me, cif.CultureInfo)
        Call LoadMenuText()
        Call LoadCombos()
        '-----------------------------------------------
        Application.DoEvents()
        '-------------------------
        ' save selection
        '-------------------------
        Dim cls_Setup As New cls_SelfmadeClass
        Call cls_Setup.PutKeyInSYSDirect("General", "Language", cmbLanguage.Text, INIfile)
        '-------------------------
    End Sub

End Class

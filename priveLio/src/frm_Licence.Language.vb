' Fills the language combo box from the language collector and keeps the chosen language in the
' INI key General/Language, writing the first language there as a default when the key is empty.
' The menu and combo box texts are then looked up through the language switch singleton for the
' culture of the item selected in cmbLanguage. LoadMenuText and LoadCombos read that selected
' item, so they depend on a language having been chosen, as LoadLanguageData does. The INI lookups
' return their values through the shared SuchKeyValue array.
Imports btLanguage
Imports btLogging
Imports System.Globalization
Imports System.Resources

Partial Public Class frm_Licence
    Inherits System.Windows.Forms.Form

#Region "Offene Prozeduren"
        Public Sub LoadLanguageData()
            Dim Selfmade As New cls_SelfmadeClass
            Dim LanguageCollector As New cls_LanguageCollector
            Dim Languages As Object
            Dim LanguageCount As Integer

            ' LanguageCount is passed so the collector can fill in the number of languages found.
            Languages = LanguageCollector.GetLanguages(cls_LanguageCollector.LanguageNameDisplay.DisplayName, LanguageCount)

            cmbLanguage.Items.AddRange(Languages)

            With Selfmade
                Call .SucheKeyInSYSDirect("General", "Language", SuchKeyValue, INIfile)
                ' An empty SuchKeyValue(1) after the lookup means the key is missing, so the first
                ' collected language becomes the stored default and the shown choice.
                If SuchKeyValue(1).Length = 0 Then  'Key nicht vorhanden
                    Call .PutKeyInSYSDirect("General", "Language", Languages(0).DisplayName, INIfile)
                    cmbLanguage.Text = Languages(0).DisplayName
                Else
                    cmbLanguage.Text = SuchKeyValue(1)
                End If
            End With
        End Sub

        Public Sub LoadMenuText()
            Dim MsgValue As String
            Dim _CInfo As Object

            ' _CInfo is typed Object, so CultureInfo is resolved late, at run time.
            _CInfo = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)
            MsgValue = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Menu1", _CInfo.CultureInfo)
            mnuOptions.Text = MsgValue
            MsgValue = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Menu2", _CInfo.CultureInfo)
            mnuCheck4Updates.Text = MsgValue
            MsgValue = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Menu3", _CInfo.CultureInfo)
            mnuSetAutoUpdateCheck.Text = MsgValue
        End Sub


        Public Sub LoadCombos()
            Dim _Selfmade As New cls_SelfmadeClass
            Dim i As Short
            Dim _CInfo As Object


            _CInfo = CType(cmbLanguage.SelectedItem, cls_CultureInfoDisplayItem)

            With cmbLicModel.Items
                ' The two licence models are added in the selected language, and the first is
                ' preselected below.
                .AddRange(New Object() {cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", _CInfo.CultureInfo), _
                                        cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel2", _CInfo.CultureInfo)})
            End With

            cmbLicModel.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "LicModel1", _CInfo.CultureInfo)

            cmbAppl.Items.Clear()
            ' A localized placeholder entry comes first, ahead of the application names read from
            ' the INI file.
            cmbAppl.Items.Add(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message13", _CInfo.CultureInfo))
            cmbAppl.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message13", _CInfo.CultureInfo)

            Call _Selfmade.SucheKeyInSYS("Application", "Application", SuchKeyValue, INIfile)
            ' Index 0 is skipped, and the loop stops at the first empty value, so names after a
            ' gap are not listed.
            For i = 1 To UBound(SuchKeyValue)
                If SuchKeyValue(i) = String.Empty Then Exit For
                Call cmbAppl.Items.Add(SuchKeyValue(i))
            Next i
            cmbApplVersion.Items.Clear()
            Call cmbApplVersion.Items.Add(cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", _CInfo.CultureInfo))
            cmbApplVersion.Text = cls_FormLanguageSwitchSingleton.Instance.GetMessageInfo(Me, "Message14", _CInfo.CultureInfo)
            ' Runs the licence model handler once for the preselected model, passing Nothing for
            ' sender and event arguments.
            Call cmbLicModel_SelectedIndexChanged(Nothing, Nothing)

        End Sub
#End Region
    Private Sub cmbTrialPeriod_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTrialPeriod.SelectedIndexChanged
        Dim Selfmade As New cls_SelfmadeClass

        With Selfmade
            ' The chosen trial period is saved to General/TrialPeriod before the expiry date is
            ' computed.
            .PutKeyInSYSDirect("General", "TrialPeriod", cmbTrialPeriod.Text, INIfile)
        End With

        ' The expiry date is today plus the trial days in OLE date numbers, for example 45000 + 30
        ' = 45030, shown as dd.MM.yyyy.
        txtExpDate.Text = Format$(Date.FromOADate(Today.ToOADate + CInt(cmbTrialPeriod.Text)), "dd.MM.yyyy")
    End Sub
End Class

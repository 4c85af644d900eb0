Imports System.IO
Imports System.Threading
Imports priveLio
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>One test a job of the main form, driven as a user drives it.</summary>
Public Class JobTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    <Fact>
    Public Sub Start_ProgramRunsUnregisteredWritesTemplateAndLoadsWithoutError()
        Dim home As String = NewHome()
        For Each source As String In Directory.GetFiles(Path.Combine(TestDir, "program"), "*", SearchOption.AllDirectories)
            ' The path relative to the program folder (minus its separator) is kept, so subfolders
            ' are recreated under bin.
            Dim target As String = Path.Combine(home, "bin", source.Substring(Path.Combine(TestDir, "program").Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(source, target)
        Next
        ' The path is quoted so spaces survive; UseShellExecute must be False for the environment
        ' variables below to apply.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(home, "bin", "priveLio.exe") & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("TMPDIR") = home ' its debug log goes there
        Using p As Process = Process.Start(psi)
            Try
                Dim limit As Date = Now.AddSeconds(60)
                ' The Licence_Key folder is taken as the sign the program got through start-up;
                ' waits at most 60 seconds, or less if the process ends.
                Do Until Directory.Exists(Path.Combine(home, "Licence_Key")) OrElse p.HasExited OrElse Now > limit
                    Thread.Sleep(200)
                Loop
                ' A further 3 seconds give the load time to fail and log before the checks.
                Thread.Sleep(3000)
                Assert.False(p.HasExited)
                Assert.Equal("priveLio", Ini("priveLio - Licence", "Application", Path.Combine(home, "Licence.INI")))
                ' Application is set but LicenceNo is empty: the program wrote itself an
                ' unregistered template.
                Assert.Equal("", Ini("priveLio - Licence", "LicenceNo", Path.Combine(home, "Licence.INI")))
                Assert.False(File.Exists(Path.Combine(home, "priveLio.log")), "Load logged an error")
            Finally
                ' The process is killed even when an assert fails, so no program keeps running
                ' after the test.
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(10000)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Start_TitleSaysUnregistered()
        Dim f As frm_Licence = Start()
        Assert.EndsWith(" - [UNREGISTERED VERSION]", f.Text)
        Assert.Equal("priveLio", Ini("priveLio - Licence", "Application", Path.Combine(HOMEPath, "Licence.INI")))
    End Sub

    <Fact>
    Public Sub Language_SwitchIsAppliedAndSaved()
        Dim f As frm_Licence = Start()
        ' "Deutsch" is the display text cls_CultureInfoDisplayItem builds from the German
        ' culture's NativeName with its first letter upper-cased.
        f.cmbLanguage.Text = "Deutsch"
        f.btnApplyLanguage.PerformClick()
        ' The combo's prompt text comes from the German resources after the switch.
        Assert.Equal("Anwendung auswählen", f.cmbAppl.Text)
        Assert.Equal("Deutsch", Ini("General", "Language", INIfile))
    End Sub

    <Fact>
    Public Sub ApplicationAndVersion_GiveFactorsAndSerialNo()
        Dim f As frm_Licence = Start()
        f.chkSerialNo.Checked = True
        Choose(f, "DemoApp", "1.0")
        ' Factors show with a decimal comma in the test's culture; with chkSerialNo checked the
        ' serial number takes the version.
        Assert.Equal({"3,5", "7,25", "1.0"}, {f.txtMulti.Text, f.txtDivi.Text, f.txtSerienNr.Text})
        Assert.Equal("True", Ini("General", "VersionNoEqSerialNo", INIfile))
    End Sub

    <Fact>
    Public Sub KeyTypeMatchTypeAndTrialPeriod_SetTheirFields()
        Dim f As frm_Licence = Start()
        f.optTypeOfKey_1.Checked = True
        f.cmbTrialPeriod.SelectedItem = "10"
        ' Key type 1 with a 10-day trial sets expiry to today plus 10 and stores the trial period.
        Assert.Equal(Today.AddDays(10).ToString("dd.MM.yyyy"), f.txtExpDate.Text)
        Assert.Equal("10", Ini("General", "TrialPeriod", INIfile))
        f.optMatchType_1.Checked = True
        f.optTypeOfKey_2.Checked = True
        ' Key type 2 sets the expiry to "00:00:00"; match type 1 empties and enables the volume
        ' serial number field.
        Assert.Equal({"00:00:00", "", "Volume S/N"}, {f.txtExpDate.Text, f.txtVSN.Text, f.lblVSN.Text})
        Assert.True(f.txtVSN.Enabled)
    End Sub

    <Fact>
    Public Sub Generate_ShowsKeyAndWritesAsManyFilesAsChosen()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "1.0")
        f.txtUsr.Text = "Alice"
        ' With 3 files, the extra ones are Licence-2.INI and Licence-3.INI in Licence_Key, each
        ' with its number appended to the user name.
        f.cmbLicFileCount.Text = "3"
        f.btnGenKey.PerformClick()
        Assert.Matches("^[0-9]{15}$", f.txtLizenzNr.Text)
        Dim second As String = Path.Combine(HOMEPath, "Licence_Key", "Licence-2.INI")
        Assert.Equal("Alice-2", Ini("DemoApp - Licence", "Name", second))
        Assert.True(File.Exists(Path.Combine(HOMEPath, "Licence_Key", "Licence-3.INI")))
        ' The main licence file gets the key too.
        Assert.Matches("^[0-9]{15}$", Ini("DemoApp - Licence", "LicenceNo", LicenceFile))
    End Sub

    <Fact>
    Public Sub Check_ValidKeyShowsGreenLight()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "2.0")
        f.btnGenKey.PerformClick()
        f.btnCheck.PerformClick()
        Assert.True(f.imgTLgreen.Visible)
        Assert.False(f.imgTLred.Visible)
        Assert.Equal("The licence key is valid.", f.stbStatus.Text)
    End Sub

    <Fact>
    Public Sub Template_WritesLicenceFileWithoutKey()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "1.0")
        f.btnCreateLicFile.PerformClick()
        Assert.Equal("1.0", Ini("DemoApp - Licence", "ApplicationVersion", LicenceFile))
        Assert.Equal("", Ini("DemoApp - Licence", "LicenceNo", LicenceFile))
    End Sub

    <Fact>
    Public Sub Brand_WritesTheFieldsIntoTheLicenceFile()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoTool", "3.1")
        f.txtUsr.Text = "Bob"
        f.btnBrand.PerformClick()
        Assert.Equal("Bob", Ini("DemoTool - Licence", "Name", LicenceFile))
        ' Brand also writes the creation date, today, into CheckFile.
        Assert.Equal(Today.ToString("dd.MM.yyyy"), Ini("DemoTool - Licence", "CreationDate", CheckFile))
    End Sub

    <Fact>
    Public Sub Load_MarksMissingApplicationElseAsksForFile()
        Dim f As frm_Licence = Start()
        f.btnLoadKey.PerformClick()
        ' Without an application the combo is marked and no dialog opens.
        Assert.Equal("Choose an application", f.ErrorProvider1.GetError(f.cmbAppl))
        Choose(f, "DemoApp", "1.0")
        ' Once an application is chosen, one dialog asks for the file and the mark is cleared.
        Assert.Equal(1, Dialogs(Sub() f.btnLoadKey.PerformClick()))
        Assert.Equal("", f.ErrorProvider1.GetError(f.cmbAppl))
    End Sub

    <Fact>
    Public Sub New_ClearsTheFields()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "1.0")
        f.txtUsr.Text = "Alice"
        f.btnNew.PerformClick()
        ' New resets the executions limit to its default of 300 and the application combo to its
        ' prompt.
        Assert.Equal({"", "300", "Choose an application"}, {f.txtUsr.Text, f.txtExecLimit.Text, f.cmbAppl.Text})
    End Sub

    <Fact>
    Public Sub About_ShowsBoxWithLicenceText()
        Dim f As frm_Licence = Start()
        f.btnAbout.PerformClick()
        Assert.True(f.btAboutBox.Visible)
        Assert.Equal("priveLio", f.btAboutBox.lblTitle.Text)
        Assert.Contains("[priveLio - Licence]", f.btAboutBox.txtLicence.Text)
        f.btAboutBox.btnOK.PerformClick()
        Assert.False(f.btAboutBox.Visible)
    End Sub

    <Fact>
    Public Sub Help_TellsWhenNoHelpFileIsFound()
        Dim f As frm_Licence = Start()
        ' With no help file, one dialog reports it; an empty .CHM file in HOMEPath\doc is enough
        ' to stop the dialog.
        Assert.Equal(1, Dialogs(AddressOf GetHelp))
        Directory.CreateDirectory(Path.Combine(HOMEPath, "doc"))
        File.WriteAllText(Path.Combine(HOMEPath, "doc", "btLM_UserGuide.CHM"), "")
        Assert.Equal(0, Dialogs(AddressOf GetHelp))
    End Sub

    <Fact>
    Public Sub ServerOption_ModelsAndTypesShowTheirFields()
        Dim f As frm_Licence = Start()
        f.TabControl1.SelectedTab = f.tabServerOption
        ' Ticking the server option enables the configuration group.
        f.chkUseLicenceServer.Checked = True
        Assert.True(f.grpLicServerConfig.Enabled)
        f.cmbLicModel.SelectedItem = "Server licence"
        f.cmbLicType.SelectedItem = "Per number of CPUs"
        ' The per-CPU type shows two of the three type fields, with matching labels.
        Assert.Equal({"Number of CPUs", "Server host name"}, {f.lblLicType1.Text, f.lblLicType2.Text})
        Assert.Equal({True, True, False}, {f.txtLicType1.Visible, f.txtLicType2.Visible, f.txtLicType3.Visible})
    End Sub

    <Fact>
    Public Sub OptionsMenu_ChecksForUpdatesAndSavesAutomaticCheck()
        Dim f As frm_Licence = Start()
        ' The update check ends in one dialog.
        Assert.Equal(1, Dialogs(Sub() f.mnuCheck4Updates.PerformClick()))
        f.mnuSetAutoUpdateCheck.PerformClick()
        Assert.True(f.mnuSetAutoUpdateCheck.Checked)
        ' Each click toggles the automatic check and saves the new state to the INI file.
        Assert.Equal("True", Ini("General", "AutoUpdateCheck", INIfile))
        f.mnuSetAutoUpdateCheck.PerformClick()
        Assert.Equal("False", Ini("General", "AutoUpdateCheck", INIfile))
    End Sub

End Class

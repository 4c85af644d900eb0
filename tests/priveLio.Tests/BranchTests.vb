Imports System.IO
Imports priveLio
Imports Xunit

''' <summary>The branches the jobs rest on.</summary>
Public Class BranchTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CleanUp()
    End Sub

    <Fact>
    Public Sub Generate_WithoutApplicationOrVersion_WarnsAndWritesNothing()
        Dim f As frm_Licence = Start()
        ' Without an application, one dialog is shown; with an application but no version, one
        ' dialog again.
        Assert.Equal(1, Dialogs(Sub() f.btnGenKey.PerformClick()))
        f.cmbAppl.SelectedItem = "DemoApp"
        Assert.Equal(1, Dialogs(Sub() f.btnGenKey.PerformClick()))
        ' Neither attempt writes a licence file or shows a key.
        Assert.False(File.Exists(LicenceFile))
        Assert.Equal("", f.txtLizenzNr.Text)
    End Sub

    <Fact>
    Public Sub Check_WrongKeyShowsRedLightAndCountsUpToTheLimit()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "1.0")
        ' A limit of 0 lets the second check fail on the counter.
        f.txtExecLimit.Text = "0"
        f.btnGenKey.PerformClick()
        ' A 15-digit number that does not match the other fields stands in for a wrong key.
        Call New btINIhelper.INIhelper().WriteIniValue("DemoApp - Licence", "LicenceNo", "000000000000001", LicenceFile)
        Call New btLMClient.RegClass().PutKeyInRegDirect("Internal", "ExecLimit", "0") ' the executions counter, shared with other test runs
        ' The first check fails on the key and counts one execution, so the second sees counter 1
        ' above limit 0.
        f.btnCheck.PerformClick()
        Assert.Equal("Wrong licence key.", f.stbStatus.Text)
        Assert.True(f.imgTLred.Visible)
        f.btnCheck.PerformClick()
        Assert.Equal("The limit of executions has been reached.", f.stbStatus.Text)
        Assert.False(f.imgTLgreen.Visible)
    End Sub

    <Fact>
    Public Sub Check_ExpiredLicenceShowsRedLight()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "1.0")
        f.txtExpDate.Text = Today.AddDays(-1).ToString("dd.MM.yyyy")
        f.btnGenKey.PerformClick()
        f.btnCheck.PerformClick()
        Assert.Equal("The licence has expired.", f.stbStatus.Text)
        Assert.True(f.imgTLred.Visible)
    End Sub

    <Fact>
    Public Sub LoadLicData_FillsFieldsOrTellsOfMissingSection()
        Dim f As frm_Licence = Start()
        Choose(f, "DemoApp", "2.0")
        f.txtUsr.Text = "Carol"
        f.btnGenKey.PerformClick()
        ' New clears the form; the application is chosen again so LoadLicData knows which section
        ' to read.
        f.btnNew.PerformClick()
        f.cmbAppl.SelectedItem = "DemoApp"
        ' LoadLicData reads the licence path from the Tag of the Load button.
        f.btnLoadKey.Tag = LicenceFile
        LoadLicData()
        Assert.Equal({"Carol", "2.0"}, {f.txtUsr.Text, f.cmbApplVersion.Text})
        ' The file was generated for DemoApp and holds no DemoTool section, so loading fails and
        ' the user field stays empty.
        f.cmbAppl.SelectedItem = "DemoTool"
        LoadLicData()
        Assert.Equal("The application's section was not found in the licence file.", f.stbStatus.Text)
        Assert.Equal("", f.txtUsr.Text)
    End Sub

End Class

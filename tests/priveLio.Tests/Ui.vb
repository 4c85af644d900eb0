Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports priveLio

''' <summary>Helpers: the main form started in a temp home folder, and a closer for modal dialogs.</summary>
Friend Module Ui

    Friend ReadOnly TestDir As String = Path.GetDirectoryName(GetType(Ui).Assembly.Location)
    Private ReadOnly Homes As New List(Of String)

    ''' <summary>A new temp home folder holding a copy of the shipped LicGen.INI.</summary>
    Friend Function NewHome() As String
        Dim home As String = Path.Combine(Path.GetTempPath(), "priveLio.Tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(home)
        Homes.Add(home)
        File.Copy(Path.Combine(TestDir, "LicGen.INI"), Path.Combine(home, "LicGen.INI"))
        Return home
    End Function

    ''' <summary>
    ''' A new default instance of frm_Licence, started as its Load starts it once the home folder is
    ''' known (Load takes the home folder from the start path, which is the test runner's here).
    ''' </summary>
    Friend Function Start() As frm_Licence
        HOMEPath = NewHome()
        INIfile = Path.Combine(HOMEPath, "LicGen.INI")
        CheckFile = Path.Combine(HOMEPath, "LicCheck.INI")
        LicenceFile = Path.Combine(HOMEPath, "Licence_Key", "Licence.INI")
        Directory.CreateDirectory(Path.GetDirectoryName(LicenceFile))
        Global.priveLio.My.MyProject.Forms.frm_Licence = Nothing
        Dim f As frm_Licence = Global.priveLio.My.MyProject.Forms.frm_Licence
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, "frm_Licence_Load"), EventHandler)
        f.Show()
        f.LoadLanguageData()
        f.btnApplyLanguage.PerformClick()
        Dim lmc As New btLMClient.LMC
        GetType(frm_Licence).GetField("lmc", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, lmc)
        CheckVersion(f, lmc)
        ClearFields()
        f.cmbTrialPeriod.Text = "30"
        Return f
    End Function

    ''' <summary>Runs Action, closes every dialog it opens and gives their number.</summary>
    Friend Function Dialogs(ByVal Action As Action) As Integer
        Dim seen As New HashSet(Of Form)
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each d As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) Not TypeOf x Is frm_Licence).ToArray()
                                            If seen.Add(d) Then d.Close()
                                        Next
                                    End Sub
            closer.Start()
            Action()
        End Using
        Return seen.Count
    End Function

    ''' <summary>Deletes the temp home folders of the finished test.</summary>
    Friend Sub CleanUp()
        For Each home As String In Homes
            Directory.Delete(home, True)
        Next
        Homes.Clear()
    End Sub

    Friend Sub Choose(ByVal f As frm_Licence, ByVal Appl As String, ByVal Version As String)
        f.cmbAppl.SelectedItem = Appl
        f.cmbApplVersion.SelectedItem = Version
    End Sub

    Friend Function Ini(ByVal Section As String, ByVal Key As String, ByVal FileName As String) As String
        Return New btINIhelper.INIhelper().ReadIniValue(Section, Key, FileName)
    End Function

End Module

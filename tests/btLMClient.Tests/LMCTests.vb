Imports System.IO
Imports btLMClient
Imports Xunit

' LMC called as priveLio calls it (GenLicenceInit, CreateLicenceTemplate, CheckLicence), for DemoApp 1.0.
' One class: its tests share the executions counter in the registry and LMC's date window, so they must not run at once.
Public Class LMCTests
    Implements IDisposable

    ''' <summary>
    ''' A GUID in the name gives each test instance its own folder.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "btLMClientTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly LicFile As String = Path.Combine(Folder, "Licence.INI")
    ''' <summary>
    ''' RegClass reads and writes the executions counter, the registry value ExecLimit under
    ''' "Internal".
    ''' </summary>
    Private ReadOnly Reg As New RegClass

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Every test starts with the counter at 0, because all tests share that one registry
        ' value.
        Reg.PutKeyInRegDirect("Internal", "ExecLimit", "0")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
        ' The test host has no entry assembly: asked from btLMClient, Application.ProductName gives "btLMClient".
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\btLMClient", False)
    End Sub

    ' The fields GenLicenceInit sets (factors of DemoApp 1.0 as LicGen.INI gives them).
    Private Function Generator(ByVal ExpDate As String, ByVal ExecLimit As String) As LMC
        Dim lmc As New LMC
        lmc.User = "Erika Mustermann" : lmc.Company = "Muster GmbH" : lmc.SerialNo = "1.0"
        lmc.strExpDate = ExpDate : lmc.ExecLimit = ExecLimit : lmc.VolSerialNo = ""
        lmc.ApplName = "DemoApp" : lmc.ApplVersion = "1.0"
        ' CStr follows the current culture, as Check does, so generation and check produce the
        ' same factor text.
        lmc.Factor1 = CStr(3.5D) : lmc.Factor2 = CStr(7.25D)
        lmc.LicenceFile = LicFile
        lmc.OEMType = "noOEM" : lmc.IPaddr = "n/a" : lmc.ServerName = "n/a" : lmc.IDD = "-9999"
        lmc.LicenceType = "2" : lmc.MatchType = "0" : lmc.UseLicServer = False
        lmc.LicNumLicences = "1" : lmc.LicModel = "" : lmc.LicType = ""
        lmc.LicType1 = "" : lmc.LicType2 = "" : lmc.LicType3 = ""
        lmc.LicStatusMessage = String.Empty
        lmc.GenericVolSerialNo = "7391046528"
        Return lmc
    End Function

    ' As CheckLicence: a new LMC that knows only the file, the application and the factors.
    Private Function Check(Optional ByVal lmc As LMC = Nothing) As Short
        If lmc Is Nothing Then lmc = New LMC
        lmc.GenericVolSerialNo = "7391046528"
        lmc.Factor1 = CStr(3.5D) : lmc.Factor2 = CStr(7.25D)
        lmc.LicenceFile = LicFile
        lmc.ApplName = "DemoApp"
        Return lmc.GenLicence(1, False)
    End Function

    Private Function Counter() As String
        Dim Values(400) As String, Count As Short
        ' The lookup fills Values; the counter's value is read from Values(1).
        Reg.SucheKeyInRegDirect("Internal", "ExecLimit", 0, Values, Count)
        Return Values(1)
    End Function

    <Fact>
    Public Sub GeneratedLicenceIsAccepted()
        Assert.Equal(0S, Generator("00:00:00", "999").GenLicence(0, False))
        ' Generation writes a 15-digit licence number on a line of its own; (?m) lets ^ and $
        ' match at every line.
        Assert.Matches("(?m)^LicenceNo=\d{15}\r?$", File.ReadAllText(LicFile))
        Assert.Equal(0S, Check())
    End Sub

    <Fact>
    Public Sub ChangedFieldGives1AndCountsTheExecution()
        Generator("00:00:00", "999").GenLicence(0, False)
        ' Raising the limit after generation leaves the stored key unmatched, so the check must
        ' fail.
        File.WriteAllText(LicFile, File.ReadAllText(LicFile).Replace("ExecutionsLimit=999", "ExecutionsLimit=9999"))
        Assert.Equal(1S, Check())
        ' A failed check still counts one execution: the counter goes from 0 to 1.
        Assert.Equal("1", Counter())
    End Sub

    <Fact>
    Public Sub PastExpiryGives2()
        Generator(Format(Today.AddDays(-1), "dd.MM.yyyy"), "999").GenLicence(0, False)
        Assert.Equal(2S, Check())
    End Sub

    <Fact>
    Public Sub CounterAboveLimitGives3()
        Generator("00:00:00", "5").GenLicence(0, False)
        ' With limit 5, a counter of 5 still passes and 6 gives 3, so only a counter above the
        ' limit is refused.
        Reg.PutKeyInRegDirect("Internal", "ExecLimit", "5")
        Assert.Equal(0S, Check())
        Reg.PutKeyInRegDirect("Internal", "ExecLimit", "6")
        Assert.Equal(3S, Check())
    End Sub

    <Fact>
    Public Sub CreateEmptyLicenceFileWritesTemplate()
        ' As CreateLicenceTemplate.
        Dim lmc As New LMC
        lmc.GenericVolSerialNo = "7391046528"
        lmc.Factor1 = CStr(3.5D) : lmc.Factor2 = CStr(7.25D)
        lmc.LicenceFile = LicFile
        lmc.ApplName = "DemoApp"
        lmc.ApplVersion = "01.00"
        lmc.strExpDate = Format(Now, "dd.MM.yyyy")
        lmc.ExecLimit = "999"
        ' Name and Company are filled with the user name and LicenceNo stays empty; each expected
        ' line is matched with its line break, so "LicenceNo=" proves the value is empty rather
        ' than a prefix.
        lmc.CreateEmptyLicenceFile()
        Dim Text As String = File.ReadAllText(LicFile)
        Assert.StartsWith("[DemoApp - Licence]", Text)
        For Each Line As String In {"Application=DemoApp", "ApplicationVersion=01.00", "Name=" & Environment.UserName,
                                    "Company=" & Environment.UserName, "ExpirationDate=" & Format(Now, "dd.MM.yyyy"),
                                    "ExecutionsLimit=999", "MatchType=0", "VolumeSerialNo=", "LicenceNo=", "UseLicenceServer=False"}
            Assert.Contains(Line & Environment.NewLine, Text)
        Next
    End Sub

    <Fact>
    Public Sub EncryptTextRoundTripsAndDecryptTextReportsBadData()
        Dim lmc As New LMC
        Dim Cipher As String = lmc.EncryptText("DemoApp;1.0;Erika Mustermann;Muster GmbH")
        Assert.NotEqual("DemoApp;1.0;Erika Mustermann;Muster GmbH", Cipher)
        Assert.Equal("DemoApp;1.0;Erika Mustermann;Muster GmbH", lmc.DecryptText(Cipher))
        ' ReadLicStatusMessage catches only a CryptographicException: the same report proves that is what bad data throws.
        lmc.LicStatusMessage = "kein Geheimtext!"
        ' The stored status text is set beforehand so the two results can only agree if
        ' DecryptText returns that same report.
        Assert.Equal(lmc.ReadLicStatusMessage(), lmc.DecryptText("kein Geheimtext!"))
        Assert.NotEqual("kein Geheimtext!", lmc.DecryptText("kein Geheimtext!"))
    End Sub

    <Fact>
    Public Sub CheckDateBoundaryIsTheLast30DaysUpToExpiry()
        Dim Expiry As Date = Today.AddDays(10)
        Generator(Format(Expiry, "dd.MM.yyyy"), "999").GenLicence(0, False)
        Dim lmc As New LMC
        ' The check first loads the licence into lmc, so CheckDateBoundary compares against that
        ' licence's expiry.
        Assert.Equal(0S, Check(lmc))
        For Each Day As Integer In {-31, -30, 0, 1}
            ' With expiry in 10 days: expiry-31 gives 0, expiry-30 and expiry give 2, and expiry+1
            ' gives 0.
            Assert.Equal(If(Day = -31 Or Day = 1, 0S, 2S), lmc.CheckDateBoundary(Format(Expiry.AddDays(Day), "dd.MM.yyyy")))
        Next
    End Sub

    <Fact>
    Public Sub MixupLicenceStringInterleavesTheHalvesOfLizenzNr()
        Dim lmc As New LMC
        lmc.LizenzNr = "12345"
        ' Five digits in give six digits out with mode 1; six digits with mode 2 give six.
        Assert.Equal("031425", lmc.MixupLicenceString("", 1))
        lmc.LizenzNr = "123456"
        Assert.Equal("154326", lmc.MixupLicenceString("", 2))
    End Sub

    <Fact>
    Public Sub CreateFolderCreatesNestedFoldersOfAFilePath()
        ' The current directory is saved and restored, since the test expects CreateFolder may
        ' change it and later tests depend on it.
        Dim Current As String = Environment.CurrentDirectory
        Try
            ' A path without a drive letter once made CreateFolder loop for ever: fail instead of hanging.
            Assert.True(Task.Run(Sub() Call New LMC().CreateFolder(Path.Combine(Folder, "a", "b", "c", "Licence.INI"))).Wait(30000))
        Finally
            Environment.CurrentDirectory = Current
        End Try
        ' Every folder of the path is created, but no folder is made for the file name at its end.
        Assert.True(Directory.Exists(Path.Combine(Folder, "a", "b", "c")))
        Assert.False(Directory.Exists(Path.Combine(Folder, "a", "b", "c", "Licence.INI")))
    End Sub

    <Fact>
    Public Sub SysteemGivesTheSizesOfADriveAbove2GB()
        ' The drive of the temp folder (here the root file system, over 2 GB), found by its label.
        Dim Drive As New DriveInfo(Path.GetPathRoot(Folder))
        ' A drive larger than Integer.MaxValue bytes ensures the sizes can only come out right if
        ' they are carried as Long.
        Assert.True(Drive.TotalSize > Integer.MaxValue)
        Dim Total As Long, Free As Long
        Dim sys As New Systeem
        ' Systeem finds the drive by its volume label, not by its path.
        sys.DriveInfo(Drive.VolumeLabel, Total, Free)
        Assert.Equal(Drive.TotalSize, Total)
        Assert.True(Free > 0)
        Assert.True(sys.FastDiskSpace(Drive.VolumeLabel) > 0)
    End Sub
End Class

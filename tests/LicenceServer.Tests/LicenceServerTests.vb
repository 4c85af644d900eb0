Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

' GenLicence(1) on a licence that uses the licence server: the connection, the server's answer, and the ping.
Public Class LicenceServerTests
    Implements IDisposable
    Private Const Factor1 As Decimal = 3.5
    Private Const Factor2 As Decimal = 7.25
    Private Const GenericVolSerialNo As String = "7391046528"

    ''' <summary>
    ''' Each xUnit test runs on its own instance, so every test gets its own random folder and no
    ''' licence file is shared between tests.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The keep-alive test never writes a licence, so the folder may not exist when Dispose
        ' runs.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
    End Sub

    Private Shared Function FreePort() As Integer
        ' Binding to port 0 lets the system pick an unused port; stopping the listener frees that
        ' port for the server thread, or leaves it unused so nothing answers there.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ' Writes a DemoApp licence that uses the licence server, the way priveLio generates one, and points it at port.
    Private Function WriteServerLicence(port As Integer) As String
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, "Licence.INI")
        Dim lmc As New btLMClient.LMC
        lmc.User = "Test User" : lmc.Company = "Test Company" : lmc.SerialNo = "SN-1"
        lmc.strExpDate = Format(Today.AddDays(10), "dd.MM.yyyy")
        ' the highest limit, so no executions counter stored by another test counts
        lmc.ExecLimit = "32767"
        lmc.VolSerialNo = "0000000000" : lmc.ApplName = "DemoApp" : lmc.ApplVersion = "1.0"
        lmc.Factor1 = Factor1 : lmc.Factor2 = Factor2 : lmc.GenericVolSerialNo = GenericVolSerialNo
        lmc.LicenceFile = file
        lmc.OEMType = "noOEM" : lmc.IPaddr = "n/a" : lmc.ServerName = "n/a" : lmc.IDD = "-9999"
        lmc.LicenceType = "0" : lmc.MatchType = "0"
        lmc.UseLicServer = True
        lmc.LicNumLicences = "1" : lmc.LicModel = "Floating" : lmc.LicType = "" : lmc.LicType1 = "" : lmc.LicType2 = "" : lmc.LicType3 = ""
        ' Mode 0 generates the licence file; the factors and generic serial number must equal
        ' those that CheckLicence sets, or the key would not match.
        lmc.GenLicence(0, False)
        ' The port is written after GenLicence has created the file, into the same "DemoApp -
        ' Licence" section.
        Call New btINIhelper.INIhelper().WriteIniValue("DemoApp - Licence", "LicenceServerPort", CStr(port), file)
        Return file
    End Function

    ' Checks the licence as DemoApp does.
    Private Shared Function CheckLicence(file As String, ByRef lmc As btLMClient.LMC) As Short
        ' ByRef hands the caller the very LMC that ran the check, so a test can go on reading its
        ' LicStatusMessage after GenLicence returns.
        lmc = New btLMClient.LMC
        lmc.GenericVolSerialNo = GenericVolSerialNo
        lmc.Factor1 = Factor1
        lmc.Factor2 = Factor2
        lmc.LicenceFile = file
        lmc.ApplName = "DemoApp"
        Return lmc.GenLicence(1, False)
    End Function

    <Fact>
    Public Sub ServerLicence_StandInServer_ConnectsAndReportsNotValid()
        Dim port As Integer = FreePort()
        Dim server As New Thread(Sub() LicenceServer.Program.Main(New String() {CStr(port)}))
        server.IsBackground = True
        server.Start()
        Dim file As String = WriteServerLicence(port)
        ' wait until the stand-in listens
        For i As Integer = 1 To 50
            Try
                Using probe As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next

        Dim lmc As btLMClient.LMC = Nothing
        ' The check itself returns 0 here; the server's verdict arrives separately, as
        ' LicStatusMessage.
        Assert.Equal(0S, CheckLicence(file, lmc))
        Dim deadline As Date = Now.AddSeconds(5)
        ' The message is filled in after the call returns, so it is polled every 50 ms for up to 5
        ' seconds.
        While lmc.LicStatusMessage = "" And Now < deadline
            Thread.Sleep(50)
        End While
        Assert.Equal("Licence is not valid.", lmc.ReadLicStatusMessage())
    End Sub

    <Fact>
    Public Sub ServerLicence_NothingListening_GivesMinusOne()
        Dim lmc As btLMClient.LMC = Nothing
        ' The free port was released and no server is started on it, so the connection fails and
        ' the check gives -1.
        Assert.Equal(-1S, CheckLicence(WriteServerLicence(FreePort()), lmc))
    End Sub

    <Fact>
    Public Sub KeepAliveCheck_Localhost_Succeeds()
        Assert.Equal("Success", New btLMClient.LMC().KeepAliveCheck("localhost", 1000))
    End Sub
End Class

' The library's example: the application "DemoApp" checks its own licence file with btLMClient.LMC,
' the way a licensed program does. Usage: DemoApp.exe <licence file>
Imports System.Threading

Public Module Program
    ' The values priveLio's LicGen.INI gives DemoApp 1.0; the licence generator and this check must agree on them.
    Private Const LicGenericVolSerialNo As String = "7391046528"
    Private Const LicFactor1 As Decimal = 3.5
    Private Const LicFactor2 As Decimal = 7.25

    Public Sub Main(ByVal args() As String)
        If args.Length < 1 Then
            Console.WriteLine("Usage: DemoApp <licence file>")
            Return
        End If

        Dim lmc As New btLMClient.LMC
        lmc.GenericVolSerialNo = LicGenericVolSerialNo
        lmc.Factor1 = LicFactor1
        lmc.Factor2 = LicFactor2
        lmc.LicenceFile = args(0)
        lmc.ApplName = "DemoApp"

        ' 0 = valid, 1 = licence number wrong, 2 = expired, 3 = executions limit exceeded, -1 = licence server not reachable
        Dim result As Short = lmc.GenLicence(1, False)
        Console.WriteLine("GenLicence: " & result)

        If lmc.UseLicServer And result = 0 Then
            ' The licence server answers on its own connection: wait a few seconds for it.
            Dim waited As Integer = 0
            While lmc.LicStatusMessage = "" And waited < 5000
                Thread.Sleep(100)
                waited += 100
            End While
            If lmc.LicStatusMessage = "" Then
                Console.WriteLine("Licence server: no answer")
            Else
                Console.WriteLine("Licence server: " & lmc.ReadLicStatusMessage())
            End If
        End If
    End Sub
End Module

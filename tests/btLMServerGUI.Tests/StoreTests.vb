Imports System.IO
Imports System.Xml
Imports btINIhelper
Imports btLMServerGUI
Imports Xunit

' All tests share the module record LicRec, so they stay in this one class and run one after another.
Public Class StoreTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "store_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly licFile As String = Path.Combine(dir, "DemoApp.lic")
    Private ReadOnly db As String = Path.Combine(dir, "Licences.xml")

    ''' <summary>
    ''' The 25 keys of a licence; the values array in the constructor must list them in the same
    ''' order.
    ''' </summary>
    Private Shared ReadOnly Fields As String() = {"LicenceServer", "LicenceServerPort", "CreationDate", "Application",
        "ApplicationVersion", "Name", "Company", "SerialNo", "ExpirationDate", "ExecutionsLimit", "LicenceType", "MatchType",
        "VolumeSerialNo", "LicenceNo", "OEMType", "IPaddress", "ServerName", "ID", "UseLicenceServer", "LicNumOfLicences",
        "LicModel", "LicType", "LicType1", "LicType2", "LicType3"}

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' What LMC.WriteLicenceFile writes: one key per LicenceAttrib name, DemoApp 1.0 of the shared demo data.
        Dim values As String() = {"localhost", "25000", "15.12.2025", "DemoApp", "1.0", "Erika Mustermann", "Muster GmbH",
            "DA-1000-0001", "31.12.2026", "0", "1", "1", "7391046528", "4711-0815-2342", "0", "", "", "", "0", "1", "2", "1",
            "0", "0", "0"}
        For i As Integer = 0 To Fields.Length - 1
            ' Each key is written one at a time into the section "DemoApp - Licence", so the file
            ' has exactly these 25 entries.
            Call New INIhelper().WriteIniValue("DemoApp - Licence", Fields(i), values(i), licFile)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Private Function Start() As String
        ' Main reports its result on the console; the output is captured so the tests can check
        ' it.
        Dim saved As TextWriter = Console.Out
        Dim out As New StringWriter()
        Console.SetOut(out)
        Try
            ' Arguments: licence file, application name, database file.
            mdl_Start.Main({licFile, "DemoApp", db})
        Finally
            ' The real console is restored even if Main throws, so later output is not lost in the
            ' StringWriter.
            Console.SetOut(saved)
        End Try
        Return out.ToString()
    End Function

    Private Function Load() As XmlDocument
        Dim doc As New XmlDocument()
        doc.Load(db)
        Return doc
    End Function

    <Fact>
    Public Sub Start_CreatesDatabase_ThenReportsStored_ThenAddsChangedLicence()
        Assert.StartsWith("Licence database created", Start())
        Dim doc As XmlDocument = Load()
        ' A licence entry is identified by its Application and LicenceNo attributes.
        Assert.Equal(1, doc.SelectNodes("/Licences/Licence[@Application='DemoApp'][@LicenceNo='4711-0815-2342']").Count)
        For Each f As String In Fields
            ' Each field must appear exactly once, as an attribute of LicenceAttrib.
            Assert.Equal(1, doc.SelectNodes("/Licences/Licence/LicenceAttrib[@" & f & "]").Count)
        Next
        Assert.Equal("Erika Mustermann", doc.SelectSingleNode("/Licences/Licence/LicenceAttrib/@Name").Value)

        Assert.StartsWith("Licence already stored", Start())
        ' A second run with the same licence adds no entry.
        Assert.Equal(1, Load().SelectNodes("/Licences/Licence").Count)

        ' Changing only the name makes Start treat the licence as new and append a second entry.
        Call New INIhelper().WriteIniValue("DemoApp - Licence", "Name", "Max Mustermann", licFile)
        Assert.StartsWith("Licence added", Start())
        doc = Load()
        ' Index 1 is the entry just added, which follows the first one.
        Dim added As XmlNode = doc.SelectNodes("/Licences/Licence")(1)
        Assert.Equal("DemoApp", added.Attributes("Application").Value)
        Assert.Equal(25, added.SelectNodes("LicenceAttrib").Count)
        Assert.Equal("Max Mustermann", added.SelectSingleNode("LicenceAttrib/@Name").Value)
        Assert.Equal("7391046528", added.SelectSingleNode("LicenceAttrib/@VolumeSerialNo").Value)
        ' The earlier entry is left untouched, still with all 25 attributes.
        Assert.Equal(25, doc.SelectNodes("/Licences/Licence")(0).SelectNodes("LicenceAttrib").Count)
        Assert.StartsWith("Licence already stored", Start())
    End Sub

    <Fact>
    Public Sub ModifyXMLattribute_ChangesWhatReadXMLattributeReads_NoMatchGivesNull()
        Start()
        Dim doc As XmlDocument = Load()
        Assert.Equal("2", ReadXMLattribute(doc, "LicModel", "2"))
        ' Finds the entry whose LicModel is "2", sets it to "3" and saves to db; the document is
        ' then reloaded to see the saved state.
        ModifyXMLattribute(doc, db, "LicModel", "2", "LicModel", "3")
        doc = Load()
        Assert.Equal("3", ReadXMLattribute(doc, "LicModel", "3"))
        ' ReadXMLattribute gives the text "<NULL>" when no attribute has the requested value.
        Assert.Equal("<NULL>", ReadXMLattribute(doc, "LicModel", "2"))
    End Sub

    <Fact>
    Public Sub CheckLicenceXML_FailsOnOneDifferingField()
        Start()
        Dim doc As XmlDocument = Load()
        ' CheckLicenceXML compares the module record LicRec against the database, so changing
        ' LicRec alone makes it fail.
        Assert.True(CheckLicenceXML(doc, db))
        ' The last of the 25 fields, so the check runs through all of them.
        LicRec.LicType3 = "1"
        Assert.False(CheckLicenceXML(doc, db))
    End Sub

End Class

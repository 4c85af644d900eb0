''' <summary>
''' Console start: btLMServerGUI &lt;licence file&gt; &lt;application&gt; &lt;licence database&gt;.
''' Fills LicRec from the "&lt;application&gt; - Licence" section (keys as the LicenceAttrib names)
''' and creates the database, reports the licence as stored, or adds it.
''' </summary>
Module mdl_Start

    ''' <summary>
    ''' The arguments are args(0) the licence file, args(1) the application and args(2) the licence
    ''' database, so at least three are required.
    ''' </summary>
    Public Sub Main(args() As String)
        ' Each ReadKey call looks up one key in the "<application> - Licence" section of args(0)
        ' and copies the result into LicRec.
        LicRec.LicenceServer = ReadKey(args, "LicenceServer")
        LicRec.LicenceServerPort = ReadKey(args, "LicenceServerPort")
        LicRec.CreationDate = ReadKey(args, "CreationDate")
        LicRec.Application = ReadKey(args, "Application")
        LicRec.ApplicationVersion = ReadKey(args, "ApplicationVersion")
        LicRec.Name = ReadKey(args, "Name")
        LicRec.Company = ReadKey(args, "Company")
        LicRec.SerialNo = ReadKey(args, "SerialNo")
        LicRec.ExpirationDate = ReadKey(args, "ExpirationDate")
        LicRec.ExecutionsLimit = ReadKey(args, "ExecutionsLimit")
        LicRec.LicenceType = ReadKey(args, "LicenceType")
        LicRec.MatchType = ReadKey(args, "MatchType")
        LicRec.VolumeSerialNo = ReadKey(args, "VolumeSerialNo")
        LicRec.LicenceNo = ReadKey(args, "LicenceNo")
        LicRec.OEMType = ReadKey(args, "OEMType")
        LicRec.IPaddress = ReadKey(args, "IPaddress")
        LicRec.ServerName = ReadKey(args, "ServerName")
        LicRec.ID = ReadKey(args, "ID")
        LicRec.UseLicenceServer = ReadKey(args, "UseLicenceServer")
        LicRec.LicNumOfLicences = ReadKey(args, "LicNumOfLicences")
        LicRec.LicModel = ReadKey(args, "LicModel")
        LicRec.LicType = ReadKey(args, "LicType")
        LicRec.LicType1 = ReadKey(args, "LicType1")
        LicRec.LicType2 = ReadKey(args, "LicType2")
        LicRec.LicType3 = ReadKey(args, "LicType3")
        Dim doc As New Xml.XmlDocument()
        ' When CheckXML reports no usable database, the database is only created. That run adds no
        ' licence, and a later run adds it through InsertXML.
        If Not CheckXML(doc, args(2)) Then
            CreateXML(doc, args(2))
            Console.WriteLine("Licence database created: " & args(2))
        ElseIf CheckLicenceXML(doc, args(2)) Then
            Console.WriteLine("Licence already stored: " & args(1))
        Else
            InsertXML(doc, args(2))
            Console.WriteLine("Licence added: " & args(1))
        End If
    End Sub

    Private Function ReadKey(args() As String, key As String) As String
        ' The value comes back through slot 1 of the shared SuchKeyValue array, so it is returned
        ' at once, before the next lookup overwrites it.
        SucheKeyInSYSDirect(args(1) & " - Licence", key, SuchKeyValue, args(0))
        Return SuchKeyValue(1)
    End Function

End Module

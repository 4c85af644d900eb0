' Builds, extends, queries and verifies an XML licence file whose root Licences holds Licence
' elements. Each Licence carries four identifying attributes and one LicenceAttrib child per field
' of the shared record LicRec. CreateXML writes a fresh document from LicRec, and InsertXML adds a
' Licence to an already loaded one. ModifyXMLattribute and ReadXMLattribute find LicenceAttrib
' children by an attribute value. CheckLicenceXML compares all 25 fields of LicRec against the
' document through ReadXMLattribute. The 25 fields appear in the same order in CreateXML,
' InsertXML and CheckLicenceXML, so a new field has to be added in every one of them.
Imports System.Collections.Specialized
Module mdl_XMLmanipulation

    ''' <summary>
    ''' A new document replaces whatever doc referred to only when the file exists; otherwise doc is
    ''' left as it was and False is returned. A malformed file makes Load throw, and nothing here
    ''' catches it.
    ''' </summary>
    Public Function CheckXML(ByRef doc As Xml.XmlDocument, xmlFile As String) As Boolean
        If (IO.File.Exists(xmlFile)) Then
            doc = New Xml.XmlDocument()
            doc.Load(xmlFile)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' doc must have no root yet, because an XmlDocument accepts only one document element;
    ''' appending Licences to a loaded document throws, the Catch below swallows it and nothing is
    ''' saved.
    ''' </summary>
    Public Sub CreateXML(ByRef doc As Xml.XmlDocument, ByVal xmlFile As String)
        Try
            Dim root As Xml.XmlNode
            Dim rootRet As Xml.XmlNode
            ' Create the root element and add it to the document.
            root = doc.CreateElement("Licences")
            rootRet = doc.AppendChild(root)
            root = doc.CreateElement("Licence")
            ' These four attributes are the same ones InsertXML sets, and InsertXML later finds
            ' its Licence through the Application attribute.
            cls_XmlHelper.CreateAttribute(root, "Application", LicRec.Application)
            cls_XmlHelper.CreateAttribute(root, "SerialNo", LicRec.SerialNo)
            cls_XmlHelper.CreateAttribute(root, "LicenceServer", LicRec.LicenceServer)
            cls_XmlHelper.CreateAttribute(root, "LicenceNo", LicRec.LicenceNo)
            rootRet.AppendChild(root)

            ' Add the string collection to the same document.
            Dim sc As StringCollection
            sc = New StringCollection()
            ' The order of these 25 values must match the Select Case numbering below, since each
            ' value's element name is chosen by its position alone.
            sc.AddRange(New String() {LicRec.LicenceServer,
                                      LicRec.LicenceServerPort,
                                      LicRec.CreationDate,
                                      LicRec.Application,
                                      LicRec.ApplicationVersion,
                                      LicRec.Name,
                                      LicRec.Company,
                                      LicRec.SerialNo,
                                      LicRec.ExpirationDate,
                                      LicRec.ExecutionsLimit,
                                      LicRec.LicenceType,
                                      LicRec.MatchType,
                                      LicRec.VolumeSerialNo,
                                      LicRec.LicenceNo,
                                      LicRec.OEMType,
                                      LicRec.IPaddress,
                                      LicRec.ServerName,
                                      LicRec.ID,
                                      LicRec.UseLicenceServer,
                                      LicRec.LicNumOfLicences,
                                      LicRec.LicModel,
                                      LicRec.LicType,
                                      LicRec.LicType1,
                                      LicRec.LicType2,
                                      LicRec.LicType3})
            ' Create an array of string collections.
            Dim stringCollections() As StringCollection
            ' There is one collection, and the path finds only the Licence just appended, so the
            ' outer loop runs once with pos 0.
            stringCollections = {sc}
            Dim nodes As Xml.XmlNodeList
            nodes = doc.SelectNodes("/Licences/Licence")
            Dim pos As Integer = 0
            ' Counts the values of the collection from 1 to 25 and selects the matching field
            ' name.
            Dim stringNode As Integer = 0
            Dim strValue As String = String.Empty
            For Each node As Xml.XmlNode In nodes
                For Each item As String In stringCollections(pos)
                    stringNode += 1
                    ' Every value gets its own LicenceAttrib element carrying a single attribute
                    ' named after the field; e.g. the second value becomes an attribute
                    ' LicenceServerPort.
                    root = doc.CreateElement("LicenceAttrib")
                    Select Case stringNode
                        Case 1
                            strValue = "LicenceServer"
                        Case 2
                            strValue = "LicenceServerPort"
                        Case 3
                            strValue = "CreationDate"
                        Case 4
                            strValue = "Application"
                        Case 5
                            strValue = "ApplicationVersion"
                        Case 6
                            strValue = "Name"
                        Case 7
                            strValue = "Company"
                        Case 8
                            strValue = "SerialNo"
                        Case 9
                            strValue = "ExpirationDate"
                        Case 10
                            strValue = "ExecutionsLimit"
                        Case 11
                            strValue = "LicenceType"
                        Case 12
                            strValue = "MatchType"
                        Case 13
                            strValue = "VolumeSerialNo"
                        Case 14
                            strValue = "LicenceNo"
                        Case 15
                            strValue = "OEMType"
                        Case 16
                            strValue = "IPaddress"
                        Case 17
                            strValue = "ServerName"
                        Case 18
                            strValue = "ID"
                        Case 19
                            strValue = "UseLicenceServer"
                        Case 20
                            strValue = "LicNumOfLicences"
                        Case 21
                            strValue = "LicModel"
                        Case 22
                            strValue = "LicType"
                        Case 23
                            strValue = "LicType1"
                        Case 24
                            strValue = "LicType2"
                        Case 25
                            strValue = "LicType3"
                    End Select
                    cls_XmlHelper.CreateAttribute(root, strValue, item)
                    node.AppendChild(root)
                Next
                ' pos selects the string collection for the next Licence node.
                pos += 1
            Next
            ' Reached only if every step succeeded; any exception skips the save and is only
            ' printed to debug output.
            doc.Save(xmlFile)
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The first Insert adds a Licence with the four identifying attributes. Each later Insert
    ''' addresses it by a path that filters on Application. The value of LicRec.Application is
    ''' concatenated straight into that XPath, so an apostrophe in it makes the expression invalid,
    ''' and the Catch then skips the save.
    ''' </summary>
    Public Sub InsertXML(ByRef doc As Xml.XmlDocument, ByVal xmlFile As String)
        Try
            Dim att() As String = {"Application", "SerialNo", "LicenceServer", "LicenceNo"}
            Dim val() As String = {LicRec.Application, LicRec.SerialNo, LicRec.LicenceServer, LicRec.LicenceNo}
            cls_XmlHelper.Insert(doc, "Licence", att, val)
            ' The filter selects every Licence whose Application equals LicRec.Application, so an
            ' existing Licence for the same application is matched as well as the new one.
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicenceServer", LicRec.LicenceServer)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicenceServerPort", LicRec.LicenceServerPort)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "CreationDate", LicRec.CreationDate)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "Application", LicRec.Application)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "ApplicationVersion", LicRec.ApplicationVersion)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "Name", LicRec.Name)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "Company", LicRec.Company)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "SerialNo", LicRec.SerialNo)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "ExpirationDate", LicRec.ExpirationDate)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "ExecutionsLimit", LicRec.ExecutionsLimit)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicenceType", LicRec.LicenceType)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "MatchType", LicRec.MatchType)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "VolumeSerialNo", LicRec.VolumeSerialNo)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicenceNo", LicRec.LicenceNo)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "OEMType", LicRec.OEMType)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "IPaddress", LicRec.IPaddress)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "ServerName", LicRec.ServerName)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "ID", LicRec.ID)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "UseLicenceServer", LicRec.UseLicenceServer)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicNumOfLicences", LicRec.LicNumOfLicences)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicModel", LicRec.LicModel)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicType", LicRec.LicType)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicType1", LicRec.LicType1)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicType2", LicRec.LicType2)
            cls_XmlHelper.Insert(doc, "Licence[@Application='" & LicRec.Application & "']/LicenceAttrib", "LicType3", LicRec.LicType3)
            ' Like CreateXML, the file is written only when all inserts succeeded.
            doc.Save(xmlFile)
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selects every LicenceAttrib, under any Licence, whose attribute sVar equals sValue, and sets
    ''' sVar2 to sValue2 on each. For example, sVar and sVar2 "ServerName" with sValue "SRV1" and
    ''' sValue2 "SRV2" replaces that value. There is no Try, so XPath or save errors reach the
    ''' caller. The file is saved even when nothing matched.
    ''' </summary>
    Public Sub ModifyXMLattribute(ByRef doc As Xml.XmlDocument, ByVal xmlFile As String, sVar As String, sValue As String, sVar2 As String, sValue2 As String)
        Dim nodes As Xml.XmlNodeList
        nodes = doc.SelectNodes("/Licences/Licence/LicenceAttrib[@" & sVar & "='" & sValue & "']")
        For Each node As Xml.XmlNode In nodes
            cls_XmlHelper.SetAttributeValue(node, sVar2, sValue2)
        Next
        doc.Save(xmlFile)
    End Sub

    Public Function ReadXMLattribute(ByRef doc As Xml.XmlDocument, sVar As String, sValue As String) As String
        ' "<NULL>" is the no-match result that CheckLicenceXML tests for.
        ReadXMLattribute = "<NULL>"
        Dim nodes As Xml.XmlNodeList
        nodes = doc.SelectNodes("/Licences/Licence/LicenceAttrib[@" & sVar & "='" & sValue & "']")
        For Each node As Xml.XmlNode In nodes
            ' Reads the same attribute the path filtered on, from the first match only, then
            ' stops.
            ReadXMLattribute = cls_XmlHelper.GetAttributeValue(node, sVar)
            Exit For
        Next
    End Function

    ''' <summary>
    ''' Returns True only when every one of the 25 LicRec fields is found as a LicenceAttrib with
    ''' that name and value. Matches can come from any Licence element, since the path in
    ''' ReadXMLattribute does not fix a single Licence.
    ''' </summary>
    Public Function CheckLicenceXML(ByRef doc As Xml.XmlDocument, xmlFile As String) As Boolean
        Try
            Dim sVar As String = String.Empty
            Dim sValue As String = String.Empty
            ' Starts True and becomes False at the first failing field. If ReadXMLattribute throws
            ' before any mismatch, for example on a value with an apostrophe, the Catch leaves the
            ' result True.
            CheckLicenceXML = True
            Dim strRead As String
            ' Positions follow the same field order as CreateXML's numbering.
            For pos As Short = 1 To 25
                Select Case pos
                    Case 1
                        sVar = "LicenceServer"
                        sValue = LicRec.LicenceServer
                    Case 2
                        sVar = "LicenceServerPort"
                        sValue = LicRec.LicenceServerPort
                    Case 3
                        sVar = "CreationDate"
                        sValue = LicRec.CreationDate
                    Case 4
                        sVar = "Application"
                        sValue = LicRec.Application
                    Case 5
                        sVar = "ApplicationVersion"
                        sValue = LicRec.ApplicationVersion
                    Case 6
                        sVar = "Name"
                        sValue = LicRec.Name
                    Case 7
                        sVar = "Company"
                        sValue = LicRec.Company
                    Case 8
                        sVar = "SerialNo"
                        sValue = LicRec.SerialNo
                    Case 9
                        sVar = "ExpirationDate"
                        sValue = LicRec.ExpirationDate
                    Case 10
                        sVar = "ExecutionsLimit"
                        sValue = LicRec.ExecutionsLimit
                    Case 11
                        sVar = "LicenceType"
                        sValue = LicRec.LicenceType
                    Case 12
                        sVar = "MatchType"
                        sValue = LicRec.MatchType
                    Case 13
                        sVar = "VolumeSerialNo"
                        sValue = LicRec.VolumeSerialNo
                    Case 14
                        sVar = "LicenceNo"
                        sValue = LicRec.LicenceNo
                    Case 15
                        sVar = "OEMType"
                        sValue = LicRec.OEMType
                    Case 16
                        sVar = "IPaddress"
                        sValue = LicRec.IPaddress
                    Case 17
                        sVar = "ServerName"
                        sValue = LicRec.ServerName
                    Case 18
                        sVar = "ID"
                        sValue = LicRec.ID
                    Case 19
                        sVar = "UseLicenceServer"
                        sValue = LicRec.UseLicenceServer
                    Case 20
                        sVar = "LicNumOfLicences"
                        sValue = LicRec.LicNumOfLicences
                    Case 21
                        sVar = "LicModel"
                        sValue = LicRec.LicModel
                    Case 22
                        sVar = "LicType"
                        sValue = LicRec.LicType
                    Case 23
                        sVar = "LicType1"
                        sValue = LicRec.LicType1
                    Case 24
                        sVar = "LicType2"
                        sValue = LicRec.LicType2
                    Case 25
                        sVar = "LicType3"
                        sValue = LicRec.LicType3
                End Select
                strRead = ReadXMLattribute(doc, sVar, sValue)
                ' Example: if LicRec.ExpirationDate differs from the file, position 9 finds no
                ' node, "<NULL>" comes back, the result becomes False and fields 10 to 25 are not
                ' checked.
                If strRead = "<NULL>" Or Not strRead = sValue Then
                    CheckLicenceXML = False
                    Exit For
                End If
            Next
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Function

End Module

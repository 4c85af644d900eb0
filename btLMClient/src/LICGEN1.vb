Imports System.IO

' Debug trace and date window of GenLicence.
Friend Module LICGEN1
    Public DebugOutputOn As Boolean     ' set by GenLicence: write the debug trace
    Public VonBound As String           ' first day of the date window
    Public BisBound As String           ' last day of the date window (expiration date)

    ' Appends one line to btLMClient_Debug.txt in the temp folder, only while DebugOutputOn.
    Public Sub StoreDebugInfo(ByVal Text1 As String, ByVal Text2 As String, ByVal Text3 As String,
                              ByVal Text4 As String, ByVal Text5 As String, ByVal Text6 As String)
        If Not DebugOutputOn Then Exit Sub
        File.AppendAllText(Path.Combine(Path.GetTempPath, "btLMClient_Debug.txt"),
                           Format(Now, "dd.MM.yyyy HH:mm:ss") & " " & Text1 & Text2 & Text3 & Text4 & Text5 & Text6 & vbCrLf)
    End Sub
End Module

' Stand-in for System.Management.ManagementException of the framework's WMI client: the error a WMI query reports.
Public Class ManagementException
    Inherits SystemException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

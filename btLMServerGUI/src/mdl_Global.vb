''' <summary>
''' Holds the program's shared licence data as module-level state that any code in the project can
''' read or write without passing it around. One licence is kept as plain text fields, a second copy
''' of the same fields is kept as string arrays, and a third record mixes user-side and server-side
''' figures.
''' </summary>
Module mdl_Global


    ''' <summary>
    ''' Each field is its own String array and starts as Nothing. No code here sizes these arrays or
    ''' keeps them the same length.
    ''' </summary>
    Public Structure LicenceArrRecord 
        Public LicenceServer() As String
        Public LicenceServerPort() As String
        Public CreationDate() As String
        Public Application() As String
        Public ApplicationVersion() As String
        Public Name() As String
        Public Company() As String
        Public SerialNo() As String
        Public ExpirationDate() As String
        Public ExecutionsLimit() As String
        Public LicenceType() As String
        Public MatchType() As String
        Public VolumeSerialNo() As String
        Public LicenceNo() As String
        Public OEMType() As String
        Public IPaddress() As String
        Public ServerName() As String
        Public ID() As String
        Public UseLicenceServer() As String
        Public LicNumOfLicences() As String
        Public LicModel() As String
        Public LicType() As String
        Public LicType1() As String
        Public LicType2() As String
        Public LicType3() As String
    End Structure

    ''' <summary>
    ''' Dates, ports, counts and limits are all stored as text, so readers must convert them before
    ''' doing arithmetic or comparisons.
    ''' </summary>
    Public Structure LicenceRecord
        Public LicenceServer As String
        Public LicenceServerPort As String
        Public CreationDate As String
        Public Application As String
        Public ApplicationVersion As String
        Public Name As String
        Public Company As String
        Public SerialNo As String
        Public ExpirationDate As String
        Public ExecutionsLimit As String
        Public LicenceType As String
        Public MatchType As String
        Public VolumeSerialNo As String
        Public LicenceNo As String
        Public OEMType As String
        Public IPaddress As String
        Public ServerName As String
        Public ID As String
        Public UseLicenceServer As String
        Public LicNumOfLicences As String
        Public LicModel As String
        Public LicType As String
        Public LicType1 As String
        Public LicType2 As String
        Public LicType3 As String
    End Structure

    Public LicRec As LicenceRecord
    ''' <summary>
    ''' Assigning SvrRec to another variable copies the structure, but both copies still point at
    ''' the same arrays.
    ''' </summary>
    Public SvrRec As LicenceArrRecord

    ''' <summary>
    ''' The _User and _Server suffixes split this record into per-user fields and server totals; the
    ''' Integer fields start at zero until they are set.
    ''' </summary>
    Public Structure PhysicalRecord
        Public Username_User As String
        Public Hostname_User As String
        Public LicenceServer_User As String
        Public FloatingUserLimit_User As Integer
        Public Service_User As String

        Public NumberOfUsers_Server As Integer
        Public NumberOfRoles_Server As Integer
        Public NumberOfCPUs_Server As Integer
        Public TotalCpuMHZ_Server As Integer
        Public Hostname_Server As String
    End Structure

    Public PhyRec As PhysicalRecord


End Module

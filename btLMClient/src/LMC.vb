Imports btLMServer
Imports System.IO
Imports System.Threading
Imports System.Net.NetworkInformation

' *** Use unique namespace, instead of unique classes                        ***
' *** since we cannot be sure if other applications also use the same class, ***
' *** and tihs would break this application                                  ***
Public Class LMC
    ''' <summary>
    ''' Pairs a connected socket with the thread that serves it, so both can be kept together as one
    ''' value.
    ''' </summary>
    Public Structure ClientInfo
        Public Socket As System.Net.Sockets.Socket
        Public Thread As System.Threading.Thread
    End Structure
#Region "Variables"
    Private mLicenceServer As String                    ' local or remote Licence Server
    Private mLicenceServerPort As String                ' Port on Licence Server
    Private mCreationDate As String                     ' Licence creation date
    Private mApplName As String                         ' Application name
    Private mApplVersion As String                      ' Application version
    Private mUser As String                 ' Registration user
    Private mCompany As String              ' Registration company
    Private mSerialNo As String             ' Serial number
    Private mVolSerialNo As String              ' Volume Serial number
    ''' <summary>
    ''' Holds the expiration date as text exactly as read from the licence file. GenLicence parses
    ''' this text with CDate and stores the result in mExpDate, which is also a String, so that copy
    ''' is reformatted by the current culture.
    ''' </summary>
    Private m_strExpDate As String                          ' String containing expiration date
    Private mExpDate As String                  ' Expiration date
    Private mExecLimit As String                ' Executions limit
    Private mLicenceType As String              ' Licence type
    Private mMatchType As String                ' Match type
    Private mLizenzNr As String              ' fake Licence No
    ''' <summary>
    ''' Kept as Decimal but exposed through String properties. GenLicence scales the 15-digit number
    ''' by 2 * Factor1 / Factor2.
    ''' </summary>
    Private mFactor1 As Decimal                      ' used to encode/decode Licence No
    Private mFactor2 As Decimal                      ' used to encode/decode Licence No
    Private mGenericVolSerialNo As String
    Private mLicenceFile As String
    Private mOEMType As String
    Private mIPaddr As String
    Private mServerName As String
    Private mIDD As String
    Private mUseLicServer As Boolean
    Private mLicNumLicences As String           ' Number of Licences
    Private mLicModel As String             ' Licence Model (Floating, Organisational)
    Private mLicType As String              ' Licence Type
    Private mLicType1 As String             ' Licence Type 1
    Private mLicType2 As String             ' Licence Type 2
    Private mLicType3 As String             ' Licence Type 3
    Private mLicStatusMessage As String

    ''' <summary>
    ''' These _User and _Server values are appended after the licence fields in the message built by
    ''' Reconnect2LicenceServer. That method fills in a default for each one that is still empty or
    ''' zero when the connection succeeds.
    ''' </summary>
    Private mUsername_User As String
    Private mHostname_User As String
    Private mLicenceServer_User As String
    Private mFloatingUserLimit_User As Integer
    Private mService_User As String
    Private mNumberOfUsers_Server As Integer
    Private mNumberOfRoles_Server As Integer
    Private mNumberOfCPUs_Server As Integer
    Private mTotalCpuMHZ_Server As Integer
    Private mHostname_Server As String
#End Region
#Region "Properties"
    ' Return Access Methods
    Public Property LicenceServer() As String
        Get
            LicenceServer = mLicenceServer
        End Get
        Set(ByVal Value As String)
            mLicenceServer = Value
        End Set
    End Property
    Public Property LicenceServerPort() As String
        Get
            LicenceServerPort = mLicenceServerPort
        End Get
        Set(ByVal Value As String)
            mLicenceServerPort = Value
        End Set
    End Property
    Public Property CreationDate() As String
        Get
            CreationDate = mCreationDate
        End Get
        Set(ByVal Value As String)
            mCreationDate = Value
        End Set
    End Property
    Public Property ApplName() As String
        Get
            ApplName = mApplName
        End Get
        Set(ByVal Value As String)
            mApplName = Value
        End Set
    End Property
    Public Property ApplVersion() As String
        Get
            ApplVersion = mApplVersion
        End Get
        Set(ByVal Value As String)
            mApplVersion = Value
        End Set
    End Property
    Public Property User() As String
        Get
            User = mUser
        End Get
        Set(ByVal Value As String)
            mUser = Value
        End Set
    End Property
    Public Property Company() As String
        Get
            Company = mCompany
        End Get
        Set(ByVal Value As String)
            mCompany = Value
        End Set
    End Property
    Public Property SerialNo() As String
        Get
            SerialNo = mSerialNo
        End Get
        Set(ByVal Value As String)
            mSerialNo = Value
        End Set
    End Property
    Public Property VolSerialNo() As String
        Get
            VolSerialNo = mVolSerialNo
        End Get
        Set(ByVal Value As String)
            mVolSerialNo = Value
        End Set
    End Property
    ''' <summary>
    ''' This raw text is what GenLicence checksums and sends to the server. ExpDate holds the parsed
    ''' and reformatted copy.
    ''' </summary>
    Public Property strExpDate() As String
        Get
            strExpDate = m_strExpDate
        End Get
        Set(ByVal Value As String)
            m_strExpDate = Value
        End Set
    End Property
    ''' <summary>
    ''' GenLicence and CreateEmptyLicenceFile both assign CDate(m_strExpDate) here. This is the
    ''' value WriteLicenceFile stores under ExpirationDate.
    ''' </summary>
    Public Property ExpDate() As String
        Get
            ExpDate = mExpDate
        End Get
        Set(ByVal Value As String)
            mExpDate = Value
        End Set
    End Property
    Public Property ExecLimit() As String
        Get
            ExecLimit = mExecLimit
        End Get
        Set(ByVal Value As String)
            mExecLimit = Value
        End Set
    End Property
    Public Property LicenceType() As String
        Get
            LicenceType = mLicenceType
        End Get
        Set(ByVal Value As String)
            mLicenceType = Value
        End Set
    End Property
    Public Property MatchType() As String
        Get
            MatchType = mMatchType
        End Get
        Set(ByVal Value As String)
            mMatchType = Value
        End Set
    End Property
    Public Property LizenzNr() As String
        Get
            LizenzNr = mLizenzNr
        End Get
        Set(ByVal Value As String)
            mLizenzNr = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is a String over a Decimal field, so the setter converts by VB implicit
    ''' conversion and throws on non-numeric text. The getter returns the Decimal as text.
    ''' </summary>
    Public Property Factor1() As String
        Get
            Factor1 = mFactor1
        End Get
        Set(ByVal Value As String)
            mFactor1 = Value
        End Set
    End Property
    Public Property Factor2() As String
        Get
            Factor2 = mFactor2
        End Get
        Set(ByVal Value As String)
            mFactor2 = Value
        End Set
    End Property
    Public Property GenericVolSerialNo() As String
        Get
            GenericVolSerialNo = mGenericVolSerialNo
        End Get
        Set(ByVal Value As String)
            mGenericVolSerialNo = Value
        End Set
    End Property
    Public Property LicenceFile() As String
        Get
            LicenceFile = mLicenceFile
        End Get
        Set(ByVal Value As String)
            mLicenceFile = Value
        End Set
    End Property
    Public Property OEMType() As String
        Get
            OEMType = mOEMType
        End Get
        Set(ByVal Value As String)
            mOEMType = Value
        End Set
    End Property
    Public Property IPaddr() As String
        Get
            IPaddr = mIPaddr
        End Get
        Set(ByVal Value As String)
            mIPaddr = Value
        End Set
    End Property
    Public Property ServerName() As String
        Get
            ServerName = mServerName
        End Get
        Set(ByVal Value As String)
            mServerName = Value
        End Set
    End Property
    Public Property IDD() As String
        Get
            IDD = mIDD
        End Get
        Set(ByVal Value As String)
            mIDD = Value
        End Set
    End Property
    ''' <summary>
    ''' When True, a successful check in GenLicence mode 1 also opens the licence server connection.
    ''' </summary>
    Public Property UseLicServer() As Boolean
        Get
            UseLicServer = mUseLicServer
        End Get
        Set(ByVal Value As Boolean)
            mUseLicServer = Value
        End Set
    End Property
    Public Property LicNumLicences() As String
        Get
            LicNumLicences = mLicNumLicences
        End Get
        Set(ByVal Value As String)
            mLicNumLicences = Value
        End Set
    End Property
    Public Property LicModel() As String
        Get
            LicModel = mLicModel
        End Get
        Set(ByVal Value As String)
            mLicModel = Value
        End Set
    End Property
    Public Property LicType() As String
        Get
            LicType = mLicType
        End Get
        Set(ByVal Value As String)
            mLicType = Value
        End Set
    End Property
    Public Property LicType1() As String
        Get
            LicType1 = mLicType1
        End Get
        Set(ByVal Value As String)
            mLicType1 = Value
        End Set
    End Property
    Public Property LicType2() As String
        Get
            LicType2 = mLicType2
        End Get
        Set(ByVal Value As String)
            mLicType2 = Value
        End Set
    End Property
    Public Property LicType3() As String
        Get
            LicType3 = mLicType3
        End Get
        Set(ByVal Value As String)
            mLicType3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the encrypted form written by WriteLicStatusMessage, and ReadLicStatusMessage decrypts
    ''' it. Setting it directly bypasses the encryption, so ReadLicStatusMessage would then try to
    ''' decrypt plain text.
    ''' </summary>
    Public Property LicStatusMessage() As String
        Get
            LicStatusMessage = mLicStatusMessage
        End Get
        Set(ByVal Value As String)
            mLicStatusMessage = Value
        End Set
    End Property

    Public Property Username_User() As String
        Get
            Username_User = mUsername_User
        End Get
        Set(ByVal Value As String)
            mUsername_User = Value
        End Set
    End Property
    Public Property Hostname_User() As String
        Get
            Hostname_User = mHostname_User
        End Get
        Set(ByVal Value As String)
            mHostname_User = Value
        End Set
    End Property
    Public Property LicenceServer_User() As String
        Get
            LicenceServer_User = mLicenceServer_User
        End Get
        Set(ByVal Value As String)
            mLicenceServer_User = Value
        End Set
    End Property
    ''' <summary>
    ''' Reconnect2LicenceServer replaces 0 with 1 before sending.
    ''' </summary>
    Public Property FloatingUserLimit_User() As Integer
        Get
            FloatingUserLimit_User = mFloatingUserLimit_User
        End Get
        Set(ByVal Value As Integer)
            mFloatingUserLimit_User = Value
        End Set
    End Property
    Public Property Service_User() As String
        Get
            Service_User = mService_User
        End Get
        Set(ByVal Value As String)
            mService_User = Value
        End Set
    End Property
    Public Property NumberOfUsers_Server() As Integer
        Get
            NumberOfUsers_Server = mNumberOfUsers_Server
        End Get
        Set(ByVal Value As Integer)
            mNumberOfUsers_Server = Value
        End Set
    End Property
    Public Property NumberOfRoles_Server() As Integer
        Get
            NumberOfRoles_Server = mNumberOfRoles_Server
        End Get
        Set(ByVal Value As Integer)
            mNumberOfRoles_Server = Value
        End Set
    End Property
    ''' <summary>
    ''' When left at 0, Reconnect2LicenceServer counts the semicolon-separated entries returned by
    ''' the WMI CPU query.
    ''' </summary>
    Public Property NumberOfCPUs_Server() As Integer
        Get
            NumberOfCPUs_Server = mNumberOfCPUs_Server
        End Get
        Set(ByVal Value As Integer)
            mNumberOfCPUs_Server = Value
        End Set
    End Property
    ''' <summary>
    ''' When left at 0, Reconnect2LicenceServer sums the semicolon-separated values of the WMI CPU
    ''' query. For example, "2400;2400" gives 4800.
    ''' </summary>
    Public Property TotalCpuMHZ_Server() As Integer
        Get
            TotalCpuMHZ_Server = mTotalCpuMHZ_Server
        End Get
        Set(ByVal Value As Integer)
            mTotalCpuMHZ_Server = Value
        End Set
    End Property
    Public Property Hostname_Server() As String
        Get
            Hostname_Server = mHostname_Server
        End Get
        Set(ByVal Value As String)
            mHostname_Server = Value
        End Set
    End Property
#End Region
    ' Client Communication
    Public MsgReceived As String() = New String(99) {}

    ' Systemzeiten
    Private TempTable As New Hashtable

    Public IsClosing As Boolean = False
    Dim connectId As Long = 0

    ''' <summary>
    ''' Standard Windows registry root handles. CreateEmptyLicenceFile passes HKEY_LOCAL_MACHINE to
    ''' read the registered owner and organisation.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000004

    Private Msg As String

    ''' <summary>
    ''' Result codes: 0 ok, 1 read error or licence number mismatch, 2 outside the date window, 3
    ''' run count above the limit, -1 server connection failed. Mode 0 computes a number from the
    ''' current fields and writes the licence file. Mode 1 loads the file, checks the date and run
    ''' count, recomputes the number and compares it. Any other mode only computes mLizenzNr.
    ''' </summary>
    Public Function GenLicence(ByVal func As Short, ByVal DebugFlag As Boolean) As Short

        ' Funktionswerte:
        '   0 = Aktion ok
        '   1 = Aktion ok, aber Lz-Nr nicht korrekt
        '   2 = Lz-Datum abgelaufen
        '   3 = Anz. Ausführungen überschritten

        Dim tExecLimit As Short ' Executions Counter
        Dim tLizenzNr As Long ' Hilfsvariable Lz-Nr.
        Dim tsLizenzNr As Long ' temporary Licence No.
        Dim sLicNo As String ' calculated Licence No.
        Dim tLicNo As String = "" ' Licence No. from licence file
        Dim fakeLicNo As Short ' character position
        Dim tVolSerialNo As String = "" ' temporary Volume Serial No.
        Dim tTemp As String = "" ' Hilfsvariable
        Dim tFragment As String = "" ' Hilfsvariable
        Dim Zaehler As Short ' loop counter
        Dim heute As String = ""
        Dim lngHeute As Date
        Dim check As Short

        ' Sets the debug flag before any StoreDebugInfo call below, so those calls already see it.
        LICGEN1.DebugOutputOn = DebugFlag

        ' Preset so that modes other than 0 and 1, and mode 0, fall through to a result of 0.
        GenLicence = 0
        Select Case func
            Case 0 ' Aufruf bei reiner Erzeugung des Lizenzfiles
            Case 1
                Call StoreDebugInfo("Function:  GenLicence - mLicenceFile: ", mLicenceFile, "", "", "", "")
                Try
                    ' Each key is looked up in the section named from mApplName. The Application
                    ' key read a few steps later overwrites mApplName, so every later lookup uses
                    ' the section named by the file's own Application value. Moving that read
                    ' changes which section is searched.
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicenceServer", SuchKeyValue, mLicenceFile)
                    mLicenceServer = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicenceServerPort", SuchKeyValue, mLicenceFile)
                    mLicenceServerPort = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "CreationDate", SuchKeyValue, mLicenceFile)
                    mCreationDate = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "Application", SuchKeyValue, mLicenceFile)
                    mApplName = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "ApplicationVersion", SuchKeyValue, mLicenceFile)
                    mApplVersion = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "Name", SuchKeyValue, mLicenceFile)
                    mUser = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "Company", SuchKeyValue, mLicenceFile)
                    mCompany = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "SerialNo", SuchKeyValue, mLicenceFile)
                    mSerialNo = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "ExpirationDate", SuchKeyValue, mLicenceFile)
                    ' A missing expiration date becomes today in dd.MM.yyyy. The date window then
                    ' runs from 30 days ago to today, so the check still passes on that day.
                    If SuchKeyValue(1) = "" Then SuchKeyValue(1) = Format(Date.Now, "dd.MM.yyyy")
                    m_strExpDate = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "ExecutionsLimit", SuchKeyValue, mLicenceFile)
                    ' A missing limit becomes "0". This is compared with the stored run count
                    ' further down.
                    If SuchKeyValue(1) = "" Then SuchKeyValue(1) = "0"
                    mExecLimit = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicenceType", SuchKeyValue, mLicenceFile)
                    mLicenceType = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "MatchType", SuchKeyValue, mLicenceFile)
                    mMatchType = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "VolumeSerialNo", SuchKeyValue, mLicenceFile)
                    mVolSerialNo = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicenceNo", SuchKeyValue, mLicenceFile)
                    ' The stored licence number is kept apart from mLizenzNr, because mLizenzNr is
                    ' rebuilt from the fields below and the two are then compared.
                    tLicNo = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "OEMType", SuchKeyValue, mLicenceFile)
                    mOEMType = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "IPaddress", SuchKeyValue, mLicenceFile)
                    mIPaddr = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "ServerName", SuchKeyValue, mLicenceFile)
                    mServerName = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "ID", SuchKeyValue, mLicenceFile)
                    mIDD = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "UseLicenceServer", SuchKeyValue, mLicenceFile)
                    ' UseLicenceServer defaults to "True". The next line converts the text to
                    ' Boolean, and text that is neither True nor False throws into the Catch and
                    ' gives result 1.
                    If SuchKeyValue(1) = "" Then SuchKeyValue(1) = "True"
                    mUseLicServer = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicNumOfLicences", SuchKeyValue, mLicenceFile)
                    mLicNumLicences = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicModel", SuchKeyValue, mLicenceFile)
                    mLicModel = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicType", SuchKeyValue, mLicenceFile)
                    mLicType = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicType1", SuchKeyValue, mLicenceFile)
                    mLicType1 = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicType2", SuchKeyValue, mLicenceFile)
                    mLicType2 = SuchKeyValue(1)
                    Call SucheKeyInSYSDirect(mApplName & " - Licence", "LicType3", SuchKeyValue, mLicenceFile)
                    mLicType3 = SuchKeyValue(1)

                    Call StoreDebugInfo("Function:  GenLicence - mLicenceServer: ", mLicenceServer, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicenceServerPort: ", mLicenceServerPort, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mCreationDate: ", mCreationDate, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mApplName: ", mApplName, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mApplVersion: ", mApplVersion, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mUser: ", mUser, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mCompany: ", mCompany, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mSerialNo: ", mSerialNo, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - m_strExpDate: ", m_strExpDate, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mExecLimit: ", mExecLimit, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicenceType: ", mLicenceType, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mMatchType: ", mMatchType, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mVolSerialNo: ", mVolSerialNo, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - tLicNo: ", tLicNo, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mOEMType: ", mOEMType, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mIPaddr: ", mIPaddr, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mServerName: ", mServerName, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mID: ", mIDD, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mUseLicServer: ", mUseLicServer.ToString, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicNumLicences: ", mLicNumLicences, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicModel: ", mLicModel, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicType: ", mLicType, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicType1: ", mLicType1, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicType2: ", mLicType2, "", "", "", "")
                    Call StoreDebugInfo("Function:  GenLicence - mLicType3: ", mLicType3, "", "", "", "")
                Catch ex As Exception
                    ' Any failure while loading shows the error and returns 1 at once. The date
                    ' check, the run-count check and the counter update are all skipped.
                    MsgBox(ex.Message & ex.Source)
                    Return 1
                End Try
                ' Jetzt läuft der Test auf Gültigkeit der Lizenz ab
                lngHeute = CDate(m_strExpDate)
                ' The lower bound is 30 days before expiration, computed on the OLE Automation
                ' serial. A serial N becomes N - 30, which is formatted as dd.MM.yyyy.
                VonBound = Format(Date.FromOADate(lngHeute.ToOADate - 30), "dd.MM.yyyy")
                heute = Format(Today, "dd.MM.yyyy")
                ' The upper bound is the expiration date itself. CStr formats it by the current
                ' culture, not by dd.MM.yyyy.
                BisBound = CStr(lngHeute)
                Call StoreDebugInfo("Function:  GenLicence - VonBound: ", VonBound, "", "", "", "")
                Call StoreDebugInfo("Function:  GenLicence - VergleichsWert: ", heute, "", "", "", "")
                Call StoreDebugInfo("Function:  GenLicence - BisBound: ", BisBound, "", "", "", "")
                ' CheckDateBoundary reads VonBound and BisBound, so both must be set before this
                ' call.
                check = CheckDateBoundary(heute)
                ' Datum ungültig
                If check = 0 And lngHeute <> CDate("00:00:00") Then
                    Return 2
                End If

                Dim r1 As New RegClass
                ' Reads the stored run count from the registry into SuchKeyValue(1). If the value
                ' is absent, the next steps treat it as 0.
                Call r1.SucheKeyInRegDirect("Internal", "ExecLimit", 0, SuchKeyValue, SuchKeyValueAnzahl)
                ' Ab hier wird der Test auf Anzahl der Ausführungen durchgeführt
                Call StoreDebugInfo("Function:  GenLicence - SuchKeyValue(1): ", SuchKeyValue(1), "", "", "", "")
                If SuchKeyValue(1) = "" Then SuchKeyValue(1) = "0"
                ' CShort throws on non-numeric text. This step is outside the Try, so the
                ' exception propagates to the caller.
                tExecLimit = CShort(SuchKeyValue(1))

                ' Strictly greater. For example, with limit "5", a count of 5 passes and a count
                ' of 6 returns 3.
                If tExecLimit > CShort(mExecLimit) Then
                    Return 3
                End If
            Case Else ' Aufruf eines Anderen Parameters
                ' gar nichts machen
        End Select

        ' Ensures the CDate below parses. This only matters in mode 0 or other modes, because mode
        ' 1 has already replaced an empty value with today.
        If m_strExpDate = "" Then m_strExpDate = "00:00:00"

        ExpDate = CDate(m_strExpDate)

        ' An empty type becomes "0" through implicit conversion, so it contributes to the checksum
        ' as the digit 0.
        If mLicenceType = "" Then mLicenceType = 0

        ' Builds mLizenzNr by appending one decimal checksum per step for steps 1 to 25. Steps 1
        ' to 3 have no case, so tTemp is still empty and each adds "0", which makes the prefix
        ' "000". Step 14 checksums the mLizenzNr built so far, so reordering or adding fields
        ' changes every later result.
        Zaehler = 0 : mLizenzNr = ""
        Do
            Zaehler = Zaehler + 1
            Select Case Zaehler
                Case 4 : tTemp = mApplName
                Case 5 : tTemp = mApplVersion
                Case 6 : tTemp = mUser
                Case 7 : tTemp = mCompany
                Case 8 : tTemp = mSerialNo
                Case 9 : tTemp = m_strExpDate
                Case 10 : tTemp = mExecLimit
                Case 11 : tTemp = mLicenceType
                Case 12 : tTemp = mMatchType
                Case 13 : tTemp = mVolSerialNo
                Case 14 : tTemp = mLizenzNr
                Case 15 : tTemp = mOEMType
                Case 16 : tTemp = mIPaddr
                Case 17 : tTemp = mServerName
                Case 18 : tTemp = mIDD
                Case 19 : tTemp = mUseLicServer.ToString
                Case 20 : tTemp = mLicNumLicences
                Case 21 : tTemp = mLicModel
                Case 22 : tTemp = mLicType
                Case 23 : tTemp = mLicType1
                Case 24 : tTemp = mLicType2
                Case 25 : tTemp = mLicType3
            End Select
            ' Both are reset for each field. fakeLicNo is the 1-based character position used as a
            ' weight.
            fakeLicNo = 0
            tLizenzNr = 0
            Do
                ' Stops as soon as the remaining text is blank. Trailing spaces therefore add
                ' nothing, while leading and inner spaces add 32 times their position.
                If Trim(tTemp) = "" Then Exit Do
                tFragment = Left(tTemp, 1)
                tTemp = Right(tTemp, Len(tTemp) - 1)
                fakeLicNo = fakeLicNo + 1
                ' Weighted character-code sum. For example, "AB" gives 65*1 + 66*2 = 197, and
                ' "197" is appended. Asc depends on the system code page for non-ASCII characters.
                tLizenzNr = tLizenzNr + Asc(tFragment) * fakeLicNo
            Loop Until Len(tTemp) = 0
            mLizenzNr = mLizenzNr & tLizenzNr
            If Zaehler = 25 Then Exit Do
        Loop
        Call StoreDebugInfo("Function:  GenLicence - mLizenzNr: ", mLizenzNr, "", "", "", "")
        Debug.WriteLine("before MixupLicenceString: " & mLizenzNr)
        ' Seven interleaving rounds. Note that MixupLicenceString starts from the mLizenzNr field,
        ' which is the same value passed here.
        mLizenzNr = MixupLicenceString(mLizenzNr, 7)

        Debug.WriteLine("after MixupLicenceString: " & mLizenzNr)

        Debug.WriteLine("before: " & mLizenzNr)
        ' Left-pads with "0" and keeps the last 15 digits. A longer digit string loses its leading
        ' digits, which keeps the CLng below within range.
        mLizenzNr = Right(New String("0", 15) & mLizenzNr, 15)
        Debug.WriteLine("after: " & mLizenzNr)

        ' Scales the number by 2 * Factor1 / Factor2 in floating point. For example, Factor1 3,
        ' Factor2 4 and number 1000 give 1500. Assigning to a Long rounds the result.
        tsLizenzNr = 2 * (Factor1) * CDbl(CLng(mLizenzNr)) / Factor2
        sLicNo = tsLizenzNr
        ' Normalises the text through CLng, then pads it to 15 digits so it has the same width as
        ' the number stored in the file.
        If sLicNo <> "0" Then sLicNo = CStr(CLng(sLicNo))
        sLicNo = Right(New String("0", 15) & sLicNo, 15)
        Call StoreDebugInfo("Function:  GenLicence - Factor1: ", Factor1, "", "", "", "")
        Call StoreDebugInfo("Function:  GenLicence - Factor2: ", Factor2, "", "", "", "")
        Debug.WriteLine(sLicNo)

        If func = 0 Then
            ' When creation has been selected,
            ' simply return the calculated number
            ' Test for valid number happens in CheckLic
            mLizenzNr = sLicNo
        ElseIf func = 1 Then
            Call StoreDebugInfo("Function:  GenLicence - sLicNo/tLicNo/VolSerialNo/GenericVolSerialNo : ", sLicNo & "/" & tLicNo & "/" & tVolSerialNo & "/" & mGenericVolSerialNo, "", "", "", "")
            ' Result 1 only when the computed and stored numbers differ and the volume comparison
            ' also differs. Otherwise the result is 0.
            If sLicNo <> tLicNo And tVolSerialNo <> mGenericVolSerialNo Then
                GenLicence = 1
            Else
                GenLicence = 0
            End If
            ' From here mLizenzNr carries the stored number, so the server message sends the
            ' file's value, not the computed one.
            mLizenzNr = tLicNo
            ' Establish communication to licence server
            If mUseLicServer = True And GenLicence = 0 Then
                Dim success As Boolean = Reconnect2LicenceServer()
                ' The licence server is only contacted when the licence passed this check. A
                ' failed connect or send overrides the result with -1.
                If success = False Then GenLicence = -1
            End If
        End If
        Call StoreDebugInfo("Function:  GenLicence - GenLicence: ", CStr(GenLicence), "", "", "", "")


        ' After everything has been done, updates the license file
        If func = 0 Then
            ' Mode 0 persists the freshly computed number together with all current fields.
            WriteLicenceFile(mApplName, mApplVersion, mUser, mCompany, mSerialNo, mExpDate, mExecLimit, mLicenceType,
                             mMatchType, mVolSerialNo, mLizenzNr, mOEMType, mIPaddr, mServerName, mIDD, mUseLicServer,
                             mLicNumLicences, mLicModel, mLicType, mLicType1, mLicType2, mLicType3)
        ElseIf func = 1 And GenLicence = 1 Then
            ' The registry run counter goes up by one only in mode 1 with result 1. For example, a
            ' stored 2 becomes 3, which later counts against ExecutionsLimit.
            tExecLimit = tExecLimit + 1
            Dim r1 As New RegClass
            Call r1.PutKeyInRegDirect("Internal", "ExecLimit", CStr(tExecLimit))
        End If

    End Function

    ''' <summary>
    ''' Connects to the configured server, falling back to this machine's address when none is set.
    ''' On success it fills defaults for the user and server fields, joins all fields with ";",
    ''' encrypts the text and sends it. Returns the connect result on failure, otherwise the send
    ''' result.
    ''' </summary>
    Public Function Reconnect2LicenceServer() As Boolean
        Dim msgbuf As String = ""
        Dim bytesSent As Boolean
        Dim msg As String
        Dim serverIP As System.Net.IPAddress

        ' Taken first because it is reused both as the fallback server address and as the IP
        ' address reported in the message.
        serverIP = client.GetLocalIpAddress()
        If LicenceServer.Length = 0 Then
            LicenceServer = serverIP.ToString
        End If
        If LicenceServer.Length = 0 Then
            LicenceServer = client.GetLocalIpAddress().ToString
        End If
        ' The port text must convert to Int32, otherwise Convert throws before any connection
        ' attempt.
        bytesSent = client.Connect(LicenceServer, Convert.ToInt32(LicenceServerPort), LicenceServer, msgbuf)

        If bytesSent = True Then

            ' Replaces the IP address and server name loaded from the licence file with this
            ' machine's values before they are sent.
            mIPaddr = serverIP.ToString
            mServerName = System.Net.Dns.GetHostName()
            Dim orealWMI As New WMI

            ' First check if these where modified using SetProperty
            ' and make an educated guess if no information has been set before
            If mUsername_User = String.Empty Then
                mUsername_User = "Username not available"
            End If
            If mHostname_User = String.Empty Then
                mHostname_User = mServerName
            End If
            If mLicenceServer_User = String.Empty Then
                mLicenceServer_User = mLicenceServer
            End If
            If mFloatingUserLimit_User = 0 Then
                mFloatingUserLimit_User = 1
            End If
            If mService_User = String.Empty Then
                mService_User = "Service not available"
            End If
            If mNumberOfUsers_Server = 0 Then
            End If
            If mNumberOfRoles_Server = 0 Then
            End If
            ' Counts entries in the semicolon-separated WMI result. For example, "a;b;c" gives 3,
            ' and "a;b;" also gives 2 because the loop ends on the empty remainder.
            If mNumberOfCPUs_Server = 0 Then
                Dim strTemp As String
                Dim strTemp2 As String
                strTemp = orealWMI.GetCPUData(4, ".")
                While strTemp <> ""
                    If InStr(strTemp, ";") > 0 Then
                        strTemp2 = Microsoft.VisualBasic.Left(strTemp, InStr(strTemp, ";") - 1)
                        strTemp = Microsoft.VisualBasic.Mid(strTemp, InStr(strTemp, ";") + 1)
                    Else
                        strTemp2 = strTemp
                        strTemp = String.Empty
                    End If
                    mNumberOfCPUs_Server += 1
                End While
            End If
            If mTotalCpuMHZ_Server = 0 Then
                Dim strTemp As String
                Dim strTemp2 As String
                strTemp = orealWMI.GetCPUData(3, ".")
                While strTemp <> ""
                    If InStr(strTemp, ";") > 0 Then
                        strTemp2 = Microsoft.VisualBasic.Left(strTemp, InStr(strTemp, ";") - 1)
                        strTemp = Microsoft.VisualBasic.Mid(strTemp, InStr(strTemp, ";") + 1)
                    Else
                        strTemp2 = strTemp
                        strTemp = String.Empty
                    End If
                    ' CInt throws if any entry is not numeric.
                    mTotalCpuMHZ_Server += CInt(strTemp2)
                End While
            End If
            If mHostname_Server = String.Empty Then
                mHostname_Server = mServerName
            End If

            ' Fields are positional and nothing is escaped, so a value containing ";" shifts every
            ' later field for the receiver. The 25 licence fields come first, followed by the 10
            ' user and server fields.
            msg = mLicenceServer & ";" & mLicenceServerPort & ";" & mCreationDate & ";" & mApplName & ";" & mApplVersion & ";" &
                  mUser & ";" & mCompany & ";" & mSerialNo & ";" & m_strExpDate & ";" & mExecLimit & ";" & mLicenceType & ";" & mMatchType & ";" &
                  mVolSerialNo & ";" & mLizenzNr & ";" & mOEMType & ";" & mIPaddr & ";" & mServerName & ";" & mIDD & ";" &
                  mUseLicServer.ToString & ";" & mLicNumLicences & ";" & mLicModel & ";" & mLicType & ";" & mLicType1 & ";" &
                  mLicType2 & ";" & mLicType3

            msg = msg & ";" & mUsername_User & ";" & mHostname_User & ";" & mLicenceServer_User & ";" & mFloatingUserLimit_User.ToString & ";" & mService_User & ";" &
                  mNumberOfUsers_Server.ToString & ";" & mNumberOfRoles_Server.ToString & ";" & mNumberOfCPUs_Server.ToString & ";" & mTotalCpuMHZ_Server.ToString & ";" & mHostname_Server

            ' EncryptText returns the exception text instead of ciphertext on failure, and that
            ' text would then be sent.
            msg = EncryptText(msg)
            bytesSent = client.SendText(msg, 1, msgbuf)
        End If
        Return bytesSent

    End Function

    ''' <summary>
    ''' Derives the machine-bound value from MatchType, fills the user and company from the Windows
    ''' registration entries, and writes a licence file from the current fields. m_strExpDate must
    ''' already hold parsable date text.
    ''' </summary>
    Public Sub CreateEmptyLicenceFile()
        Dim tPlatformID As Short ' needed for determining the OS type 
        Dim tPlatformDesc As String = "" ' needed for determining the OS type 
        Dim tMajorVersion As Short ' needed for determining the OS type 

        Dim sys As New Systeem
        Dim oVolInfo As New VolInfo
        Dim MachineName As String
        Dim orealWMI As New WMI


        ExpDate = CDate(m_strExpDate)

        ' mMatchType must already be numeric text here. The empty-to-0 default further down comes
        ' after this conversion.
        If CType(mMatchType, Short) = 0 Then
            mVolSerialNo = ""                                                '-	no check on mLicVolSerialNo 	
        ElseIf CType(mMatchType, Short) = 1 Then
            mVolSerialNo = oVolInfo.VolSerialNo                                '-	Volume Serial No of current Drive 	
        ElseIf CType(mMatchType, Short) = 2 Then
            mVolSerialNo = orealWMI.GetCPUData(4, ".") '-	Individual CPU_ProcessorID
            ' Keeps the text before the first comma. The CPU text must contain a comma, or Left
            ' receives -1 and throws.
            mVolSerialNo = Left(mVolSerialNo, InStr(mVolSerialNo, ",") - 1)
        ElseIf CType(mMatchType, Short) = 3 Then
            mVolSerialNo = orealWMI.MACAddress                                '-	MAC Adress
        ElseIf CType(mMatchType, Short) = 4 Then
            mVolSerialNo = "n/a"                                                '-	OEM Type (COA)
        ElseIf CType(mMatchType, Short) = 5 Then
            mVolSerialNo = "n/a"                                                '-	License Server
        End If

        MachineName = sys.ComputerName
        mUser = sys.UserName
        If mLicenceType = "" Then mLicenceType = 0
        If mMatchType = "" Then mMatchType = 0
        sys.WinVersion(tPlatformID, tMajorVersion, tPlatformDesc)
        ' Selects the registry folder: the listed NT-family names map to "Windows NT", and
        ' everything else maps to "Windows".
        If tPlatformDesc = "Windows 7" Or
           tPlatformDesc = "Windows Vista" Or
           tPlatformDesc = "Windows XP" Or
           tPlatformDesc = "Windows 2000" Or
           InStr(tPlatformDesc, "WinNT") <> 0 Then
            tPlatformDesc = "Windows NT"
        Else
            tPlatformDesc = "Windows"
        End If
        Dim r As New RegClass

        ' RegisteredOwner is read into the User property, which is mUser. An empty result falls
        ' back to the login name.
        r.GetKeyValue(HKEY_LOCAL_MACHINE, "Software\Microsoft\" & tPlatformDesc & "\CurrentVersion", "RegisteredOwner", User)

        If User.Length = 0 Then
            mUser = sys.UserName
        Else
            mUser = User
        End If

        ' The organisation falls back to the login name as well, not to an empty company.
        r.GetKeyValue(HKEY_LOCAL_MACHINE, "Software\Microsoft\" & tPlatformDesc & "\CurrentVersion", "RegisteredOrganization", Company)

        If Company.Length = 0 Then
            mCompany = sys.UserName
        Else
            mCompany = Company
        End If
        WriteLicenceFile(mApplName, mApplVersion, mUser, mCompany, mSerialNo, mExpDate, mExecLimit, mLicenceType,
                         mMatchType, mVolSerialNo, mLizenzNr, mOEMType, mIPaddr, mServerName, mIDD, mUseLicServer,
                         mLicNumLicences, mLicModel, mLicType, mLicType1, mLicType2, mLicType3)
    End Sub
    ''' <summary>
    ''' Creates the file if it does not exist, then writes every key under the section named from
    ''' the mApplName field, not the ApplName argument. LicenceServer, LicenceServerPort and
    ''' CreationDate are always written as "localhost", "25000" and today, whatever the fields hold.
    ''' GenLicence mode 1 reads these values back.
    ''' </summary>
    Public Sub WriteLicenceFile(ApplName As String, ApplVersion As String, UserName As String, Company As String, SerialNo As String,
                                ExpirationDate As String, ExecLimit As String, LicenceType As String, MatchType As String,
                                VolumeSerialNo As String, LicenceNo As String, OEMType As String,
                                IPaddr As String, ServerName As String, IDD As String, UseLicServer As String,
                                LicNumLicences As String, LicModel As String, LicType As String, LicType1 As String,
                                LicType2 As String, LicType3 As String)

        If File.Exists(mLicenceFile) = False Then
            Dim sw As FileStream = File.Create(mLicenceFile)
            sw.Close()
        End If

        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicenceServer", "localhost", mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicenceServerPort", "25000", mLicenceFile)
        ' FromOADate(Today.ToOADate) is simply today, written as dd.MM.yyyy.
        Call PutKeyInSYSDirect(mApplName & " - Licence", "CreationDate", Format(Date.FromOADate(Today.ToOADate), "dd.MM.yyyy"), mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "Application", ApplName, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "ApplicationVersion", ApplVersion, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "Name", UserName, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "Company", Company, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "SerialNo", SerialNo, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "ExpirationDate", ExpirationDate, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "ExecutionsLimit", ExecLimit, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicenceType", LicenceType, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "MatchType", MatchType, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "VolumeSerialNo", VolumeSerialNo, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicenceNo", LicenceNo, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "OEMType", OEMType, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "IPaddress", IPaddr, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "ServerName", ServerName, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "ID", IDD, mLicenceFile)
        ' A Boolean passed here arrives as "True" or "False", which is the text GenLicence
        ' converts back.
        Call PutKeyInSYSDirect(mApplName & " - Licence", "UseLicenceServer", UseLicServer, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicNumOfLicences", LicNumLicences, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicModel", LicModel, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicType", LicType, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicType1", LicType1, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicType2", LicType2, mLicenceFile)
        Call PutKeyInSYSDirect(mApplName & " - Licence", "LicType3", LicType3, mLicenceFile)

    End Sub

    ' return max length of 3 strings
    Public Function MaxStringLen(ByRef num1 As String, ByRef num2 As String, _
                                 Optional ByRef num3 As String = "") As String
        ' Returns the longest string itself, not its length. For example, ("12","345") gives
        ' "345". On a tie between the first two, num2 wins, and num3 replaces the result only when
        ' it is strictly longer.
        If Len(num1) > Len(num2) Then
            MaxStringLen = num1
        Else
            MaxStringLen = num2
        End If
        If Len(MaxStringLen) < Len(num3) Then MaxStringLen = num3
    End Function

    ' Cannot be a function with input and output variable
    ' for some reason function output returns unmodified input
    ' strings instead of the modified ones
    Public Function MixupLicenceString(ByVal LizenzNr As String, ByVal NoOfTimes As Short) As String
        ' The argument is replaced by the mLizenzNr field, so the result depends only on that
        ' field and NoOfTimes. With NoOfTimes 0, the field is returned unchanged.
        LizenzNr = mLizenzNr
        Dim Abstand As Short
        Dim Zaehler As Short
        Dim Fragment1 As String : Dim Fragment2 As String
        For Abstand = 1 To NoOfTimes
            ' The first half takes the floor of half the length, and the second half takes the
            ' rest.
            Fragment1 = Left(LizenzNr, Len(LizenzNr) \ 2)
            Fragment2 = Mid(LizenzNr, Len(Fragment1) + 1)
            ' Left-pads with "0" to the longer length. After this step the halves are equal in
            ' length, so the next padding step leaves Fragment2 as it is.
            Fragment1 = Right(New String(Chr(48), Len(MaxStringLen(Fragment1, Fragment2))) + Fragment1, _
                              Len(MaxStringLen(Fragment1, Fragment2)))
            Fragment2 = Right(New String(Chr(48), Len(MaxStringLen(Fragment1, Fragment2))) + Fragment2, _
                              Len(MaxStringLen(Fragment1, Fragment2)))
            LizenzNr = ""
            ' Interleaves one digit from each half. For example, "12345" splits into "012" and
            ' "345", giving "031425". An odd length therefore grows by one digit per round, while
            ' "1234" gives "1324".
            For Zaehler = 1 To Len(MaxStringLen(Fragment1, Fragment2))
                LizenzNr = LizenzNr & Mid(Fragment1, Zaehler, 1)
                LizenzNr = LizenzNr & Mid(Fragment2, Zaehler, 1)
            Next Zaehler
        Next Abstand
        MixupLicenceString = LizenzNr
    End Function

    ''' <summary>
    ''' Returns 2 when VonBound &lt;= VergleichsWert &lt;= BisBound, counted in whole days with both
    ''' ends inclusive. Returns 0 when the value is outside that range or when any of the three
    ''' values does not parse as a date. DateDiff(Day, a, b) is b minus a.
    ''' </summary>
    Public Function CheckDateBoundary(ByRef VergleichsWert As String) As Short
        CheckDateBoundary = 0
        If IsDate(VergleichsWert) And IsDate(VonBound) And IsDate(BisBound) Then
            CheckDateBoundary = 0
            If DateDiff(DateInterval.Day, CDate(VergleichsWert), CDate(VonBound)) > 0 Then
                CheckDateBoundary = 0
            ElseIf DateDiff(DateInterval.Day, CDate(VergleichsWert), CDate(BisBound)) < 0 Then
                CheckDateBoundary = 0
            ElseIf DateDiff(DateInterval.Day, CDate(VergleichsWert), CDate(BisBound)) = 0 Then
                CheckDateBoundary = 2
            ElseIf DateDiff(DateInterval.Day, CDate(VergleichsWert), CDate(BisBound)) > 0 Then
                CheckDateBoundary = 2
            End If
        End If

    End Function

    Public Sub CreateFolder(ByVal PathName As String)
        Dim DirTemp As String

        DirTemp = ""
        ' Pfad in Laufwerksbuchstaben und Ordner aufteilen (optional)
        If InStr(PathName, ".") > 0 Then
            PathName = Left(PathName, InStrRev(PathName, Path.DirectorySeparatorChar) - 1)
        End If

        ' Walks the path one segment at a time, changing the process's current directory into each
        ' segment and creating it when missing. The current directory is left at the deepest
        ' folder.
        Do Until PathName = ""
            ' Laufwerksbuchstaben isolieren
            If InStr(PathName, ":") > 0 Then
                ' Takes the drive plus the next character. For example, "C:\Data\Sub" gives "C:\"
                ' and leaves "Data\Sub". A drive that does not exist falls back to "C:\".
                DirTemp = Left(PathName, InStr(PathName, ":") + 1)
                PathName = Mid(PathName, InStr(PathName, ":" & Path.DirectorySeparatorChar) + 2)
                If Directory.Exists(DirTemp) Then
                    ChDir(DirTemp)
                Else
                    ChDir("C:\")
                End If
            ElseIf DirTemp = "" Then ' ohne Laufwerksbuchstaben (/..., \\Server\Freigabe\..., relativ): beim Wurzelverzeichnis beginnen
                ' Without a drive letter, the path is resolved against the current directory, and
                ' the walk starts from its root.
                DirTemp = Path.GetPathRoot(Path.GetFullPath(PathName))
                PathName = Mid(Path.GetFullPath(PathName), Len(DirTemp) + 1).TrimStart(Path.DirectorySeparatorChar)
                ChDir(DirTemp)
            End If
            ' Teildirectory isolieren und anlegen
            If DirTemp <> "" Then
                ' Peels off the first remaining segment. Because the loop is already inside the
                ' parent, MkDir and ChDir work with a relative name.
                If InStr(PathName, CStr(Path.DirectorySeparatorChar)) > 0 Then
                    DirTemp = Left(PathName, InStr(PathName, CStr(Path.DirectorySeparatorChar)) - 1)
                    PathName = Mid(PathName, InStr(PathName, CStr(Path.DirectorySeparatorChar)) + 1)
                Else
                    DirTemp = PathName
                    PathName = "" ' Ende der Directory-Struktur erreicht
                End If
                If Directory.Exists(DirTemp) Then
                    ChDir(DirTemp)
                Else
                    MkDir(DirTemp)
                    ChDir(DirTemp)
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Pings the host with a timeout in milliseconds. Returns "Success", the IPStatus name for
    ''' other replies, or the exception message when the ping cannot be sent, for example for an
    ''' unknown host name.
    ''' </summary>
    Public Function KeepAliveCheck(ByVal strTCP As String, ByVal intTimeout As Integer) As String
        Try

            Using p As Ping = New Ping()
                Dim pr As PingReply = p.Send(strTCP, intTimeout)

                Select Case pr.Status
                    Case System.Net.NetworkInformation.IPStatus.TimedOut
                        Return pr.Status.ToString
                    Case System.Net.NetworkInformation.IPStatus.Success
                        Return "Success"
                    Case Else
                        Return pr.Status.ToString
                End Select
            End Using

        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ' Client Communication
    Public client As New Client(AddressOf UpdateUI)
    ''' <summary>
    ''' Wraps the client so that UpdateUI can hand incoming chunks to it first.
    ''' </summary>
    Public lat As New btLMServer.Utilities.LargeArrayTransferHelper(client)

    ''' <summary>
    ''' Callback given to the Client. Data taken by the transfer helper stops here. Channels below
    ''' 251 become status text: the message passes through a free MsgReceived slot, is stored
    ''' encrypted as the status message, and the slot is cleared at once. Channels 251 to 254 are
    ''' ignored.
    ''' </summary>
    Public Sub UpdateUI(ByVal bytes() As Byte, ByVal dataChannel As Byte)
        If lat.HandleIncomingBytes(bytes, dataChannel, -1, New Byte() {100, 100}) Then Return
        If dataChannel < 251 Then
            ' < 251 is a text message
            If bytes.Length < 65535 Then
                Dim tmpCounter As Short = Me.CheckMsgSlot(MsgReceived)
                MsgReceived(tmpCounter) = btLMServer.Utilities.BytesToString(bytes)
                WriteLicStatusMessage(MsgReceived(tmpCounter))
                MsgReceived(tmpCounter) = String.Empty
            Else
                Dim tmpCounter As Short = Me.CheckMsgSlot(MsgReceived)
                ' CheckMsgSlot is called again here, but nothing has changed since the previous
                ' call, so it returns the same slot as tmpCounter.
                MsgReceived(Me.CheckMsgSlot(MsgReceived)) = "Received LAT packet containing " & bytes.Length.ToString & " bytes."
                WriteLicStatusMessage(MsgReceived(tmpCounter))
                MsgReceived(tmpCounter) = String.Empty
            End If
        ElseIf dataChannel = 255 Then
            Dim strMessage As String = btLMServer.Utilities.BytesToString(bytes)
            Dim rawMsgKey As String = ""
            If strMessage.Length > 15 Then
                rawMsgKey = strMessage.Substring(0, 15)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the first slot from 0 to 99 that is empty. A Nothing entry counts as empty under VB
    ''' string comparison. When all 100 slots are taken, the function's default of 0 is returned.
    ''' </summary>
    Public Function CheckMsgSlot(ByVal MsgReceived As String()) As Short
        Dim i As Short
        For i = 0 To 99
            If MsgReceived(i) = String.Empty Then
                CheckMsgSlot = i
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Stores the status encrypted. If encryption throws, the previous status message is kept.
    ''' </summary>
    Public Sub WriteLicStatusMessage(ByVal strStatus As String)
        Try
            Dim p3Des As New Simple3Des("<3DES-KEY-PLACEHOLDER>")
            Dim reply As String = p3Des.EncryptData(strStatus)
            mLicStatusMessage = reply
        Catch ex As Exception
            System.Diagnostics.Debug.Print("Licence file is still in use by write process, guessing it is Okay.")
        End Try
    End Sub
    ''' <summary>
    ''' Only cryptographic errors are caught, and their message is returned in place of the text.
    ''' Other exceptions propagate to the caller.
    ''' </summary>
    Public Function ReadLicStatusMessage() As String
        Try
            Dim p3Des As New Simple3Des("<3DES-KEY-PLACEHOLDER>")
            Dim reply As String = p3Des.DecryptData(mLicStatusMessage)
            Return reply
        Catch ex As Security.Cryptography.CryptographicException
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' On any exception the exception message is returned as if it were ciphertext, so callers
    ''' cannot tell the two apart.
    ''' </summary>
    Public Function EncryptText(ByVal Zeile As String) As String
        Try
            Dim p3Des As New Simple3Des("<3DES-KEY-PLACEHOLDER>")
            Dim reply As String = p3Des.EncryptData(Zeile)
            Return reply
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' As with EncryptText, a failure returns the exception message in place of the decrypted text.
    ''' </summary>
    Public Function DecryptText(ByVal Zeile As String) As String
        Try
            Dim p3Des As New Simple3Des("<3DES-KEY-PLACEHOLDER>")
            Dim reply As String = p3Des.DecryptData(Zeile)

            Return reply
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

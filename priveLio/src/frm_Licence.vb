' Declares the WithEvents controls and private fields of a Windows Forms form: a tab control with
' two tab pages, a checkbox, a group box, an error provider, a tooltip, two timers, two picture
' boxes, a combo box and two menu items. None of the fields is initialised here, so each starts at
' its type's default until other code assigns it.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Licence
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Friend WithEvents lets this class bind handlers to these controls' events through Handles
    ''' clauses, and lets other code in the assembly reach the controls.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabLicence As System.Windows.Forms.TabPage
    Friend WithEvents tabServerOption As System.Windows.Forms.TabPage
    Friend WithEvents chkUseLicenceServer As System.Windows.Forms.CheckBox
    Friend WithEvents grpLicServerConfig As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so their handlers can update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents timLicStatusChecker As System.Windows.Forms.Timer
    Friend WithEvents timKeepAlive As System.Windows.Forms.Timer
    Friend WithEvents picConnected As System.Windows.Forms.PictureBox
    Friend WithEvents picNotConnected As System.Windows.Forms.PictureBox
    Friend WithEvents mnuCheck4Updates As System.Windows.Forms.MenuItem
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents mnuSetAutoUpdateCheck As System.Windows.Forms.MenuItem
#End Region
    Private Msg As String
    Private Factor1 As Decimal
    Private Factor2 As Decimal
    Private ApplName As String
    Private ApplVersion As String
    Private User As String
    Private Company As String
    Private SerialNo As String
    Private VolSerialNo As String
    Private strExpDate As String
    ''' <summary>
    ''' Starts at the Date default, midnight on 1 January of year 1, until assigned; strExpDate is a
    ''' separate String field, and nothing here keeps the two in step.
    ''' </summary>
    Private ExpDate As Date
    Private ExecLimit As String
    Private LicenceType As Short
    Private MatchType As Short
    Private LizenzNr As String
    Private OEMType As String
    Private IPaddr As String
    Private ServerName As String
    Private ID As String
    Private UseLicServer As String
    Private LicNumLicences As String
    Private LicModel As String
    Private LicType As String
    Private LicType1 As String
    Private LicType2 As String
    Private LicType3 As String
    Private LicCheckCount As Short

    ''' <summary>
    ''' Declared without New, so it is Nothing until assigned, and calling its members before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private lmc As btLMClient.LMC
End Class

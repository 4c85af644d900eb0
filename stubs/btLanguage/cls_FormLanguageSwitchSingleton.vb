' Stand-in for the outside library btLanguage: switches a form to a culture with the form's own
' localized resources (<Form>.resx, <Form>.<culture>.resx) and reads its resource strings.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms

Public NotInheritable Class cls_FormLanguageSwitchSingleton

    Public Shared ReadOnly Property Instance As New cls_FormLanguageSwitchSingleton

    Private ReadOnly managers As New Dictionary(Of Type, ComponentResourceManager)

    Private Sub New()
    End Sub

    ''' <summary>Sets the thread's UI culture and applies the form's resources of that culture to it and all its controls.</summary>
    Public Sub ChangeLanguage(ByVal Form As Form, ByVal Culture As CultureInfo)
        Thread.CurrentThread.CurrentUICulture = Culture
        Dim resources As ComponentResourceManager = Manager(Form)
        resources.ApplyResources(Form, "$this", Culture)
        ApplyToControls(Form.Controls, resources, Culture)
    End Sub

    ''' <summary>The form's resource string Key in Culture (falling back to the neutral language).</summary>
    Public Function GetMessageInfo(ByVal Form As Form, ByVal Key As String, ByVal Culture As CultureInfo) As String
        Return Manager(Form).GetString(Key, Culture)
    End Function

    Private Sub ApplyToControls(ByVal Controls As Control.ControlCollection, ByVal Resources As ComponentResourceManager, ByVal Culture As CultureInfo)
        For Each ctl As Control In Controls
            Resources.ApplyResources(ctl, ctl.Name, Culture)
            ApplyToControls(ctl.Controls, Resources, Culture)
        Next
    End Sub

    Private Function Manager(ByVal Form As Form) As ComponentResourceManager
        SyncLock managers
            If Not managers.ContainsKey(Form.GetType()) Then managers(Form.GetType()) = New ComponentResourceManager(Form.GetType())
            Return managers(Form.GetType())
        End SyncLock
    End Function

End Class

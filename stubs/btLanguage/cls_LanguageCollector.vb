' Stand-in for the outside library btLanguage: GetLanguages lists the languages that the calling
' program has resources for: its neutral language and every culture with a satellite assembly
' (<culture>\<program>.resources.dll) beside it.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Runtime.CompilerServices

Public Class cls_LanguageCollector

    Public Enum LanguageNameDisplay
        DisplayName
    End Enum

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function GetLanguages(ByVal Display As LanguageNameDisplay, ByRef Count As Integer) As cls_CultureInfoDisplayItem()
        Dim program As Assembly = Assembly.GetCallingAssembly()
        Dim languages As New List(Of cls_CultureInfoDisplayItem)
        Dim neutral = CType(Attribute.GetCustomAttribute(program, GetType(NeutralResourcesLanguageAttribute)), NeutralResourcesLanguageAttribute)
        languages.Add(New cls_CultureInfoDisplayItem(CultureInfo.GetCultureInfo(If(neutral Is Nothing, "en", neutral.CultureName))))
        Dim satellite As String = program.GetName().Name & ".resources.dll"
        For Each folder As String In Directory.GetDirectories(Path.GetDirectoryName(program.Location))
            If File.Exists(Path.Combine(folder, satellite)) Then
                Try
                    languages.Add(New cls_CultureInfoDisplayItem(CultureInfo.GetCultureInfo(Path.GetFileName(folder))))
                Catch ex As CultureNotFoundException
                End Try
            End If
        Next
        Count = languages.Count
        Return languages.ToArray()
    End Function

End Class

Public Class cls_CultureInfoDisplayItem

    Public ReadOnly Property CultureInfo As CultureInfo
    ''' <summary>The language's name in that language, e.g. "English", "Deutsch".</summary>
    Public ReadOnly Property DisplayName As String

    Public Sub New(ByVal Culture As CultureInfo)
        CultureInfo = Culture
        Dim name As String = Culture.NativeName
        DisplayName = Culture.TextInfo.ToUpper(name.Chars(0)) & name.Substring(1)
    End Sub

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

End Class

' Stand-in for the outside library btAbout: the about box, a UserControl that the host form fills
' (title, job, version, copyright, web address, licence file and its text) and shows; its OK
' button hides it again.
Imports System.Drawing
Imports System.Windows.Forms

Public Class btAboutBox
    Inherits UserControl

    Public lblTitle As New Label With {.Location = New Point(12, 10), .Size = New Size(426, 26)}
    Public lblJobDescr As New Label With {.Location = New Point(12, 38), .Size = New Size(426, 18)}
    Public lblTitle2 As New Label With {.Location = New Point(12, 56), .Size = New Size(426, 18)}
    Public lblVersion As New Label With {.Location = New Point(12, 78), .Size = New Size(426, 18)}
    Public lblBT As New Label With {.Location = New Point(12, 96), .Size = New Size(426, 18)}
    Public lblWWW As New Label With {.Location = New Point(12, 114), .Size = New Size(426, 18)}
    Public lblRegTitle As New Label With {.Location = New Point(12, 136), .Size = New Size(426, 18)}
    Public lblINIFileName As New Label With {.Location = New Point(12, 154), .Size = New Size(426, 18)}
    Public txtLicence As New TextBox With {.Location = New Point(12, 174), .Size = New Size(426, 62),
                                           .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Public WithEvents btnOK As New Button With {.Location = New Point(363, 242), .Size = New Size(75, 25), .Text = "OK"}

    Public Sub New()
        BorderStyle = BorderStyle.FixedSingle
        Size = New Size(452, 276)
        Controls.AddRange(New Control() {lblTitle, lblJobDescr, lblTitle2, lblVersion, lblBT, lblWWW,
                                         lblRegTitle, lblINIFileName, txtLicence, btnOK})
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)
        lblTitle.Font = New Font(Font.FontFamily, 14, FontStyle.Bold)
        lblRegTitle.Font = New Font(Font, FontStyle.Bold)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Visible = False
    End Sub

End Class

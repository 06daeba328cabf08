''' <summary>
''' An About page: the title and version over the program's HTML description, with one extra line
''' (for example a usage count) at the bottom.
''' </summary>
Public Class ucAbout
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblTitle As New Label
    Friend WithEvents lblVersion As New Label
    Friend WithEvents WebBrowser1 As New WebBrowser
    Friend WithEvents lblExtra As New Label

    Public Sub New()
        lblTitle.Dock = DockStyle.Top
        lblTitle.Height = 28
        lblTitle.Font = New Font("Tahoma", 14.0!, FontStyle.Bold)
        lblTitle.TextAlign = ContentAlignment.MiddleCenter
        lblVersion.Dock = DockStyle.Top
        lblVersion.Height = 16
        lblVersion.Font = New Font("Tahoma", 8.0!, FontStyle.Regular)
        lblVersion.TextAlign = ContentAlignment.MiddleCenter
        lblExtra.Dock = DockStyle.Bottom
        lblExtra.Height = 16
        lblExtra.Font = New Font("Tahoma", 8.0!, FontStyle.Regular)
        lblExtra.TextAlign = ContentAlignment.MiddleCenter
        WebBrowser1.Dock = DockStyle.Fill
        ' Fill must be added first so that it takes what the docked labels leave.
        Controls.Add(WebBrowser1)
        Controls.Add(lblExtra)
        Controls.Add(lblVersion)
        Controls.Add(lblTitle)
    End Sub

    Public Sub Init(ByVal sTitle As String, ByVal sVersion As String, ByVal sDescriptionHTML As String, ByVal sExtraLine As String)
        lblTitle.Text = sTitle
        lblVersion.Text = sVersion
        WebBrowser1.DocumentText = sDescriptionHTML
        lblExtra.Text = sExtraLine
    End Sub
End Class

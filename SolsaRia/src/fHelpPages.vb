''' <summary>
''' Shows HTML pages one at a time in a browser control, starting from the page given to Init. The
''' two menu items act as Prev and Next, or as a single OK that closes the form when there is only
''' one page. Init must run before the form loads, because Load shows the current page.
''' </summary>
Public Class fHelpPages
    Private Sub fHelpPages_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.DocumentText = m_sPagesArray(m_iCurPage)
    End Sub

    Private m_sPagesArray() As String
    Private m_iNumPages As Integer
    Private m_iCurPage As Integer

    Public Sub Init(ByVal sTitle As String, ByVal sPagesArray() As String, Optional ByVal iCurPage As Integer = 0)
        Me.Text = sTitle
        m_sPagesArray = sPagesArray
        m_iNumPages = m_sPagesArray.Length
        m_iCurPage = iCurPage

        If m_iNumPages = 1 Then
            MenuItem1.Text = "OK"
            MenuItem2.Text = ""
        Else
            MenuItem1.Text = "Prev"
            MenuItem2.Text = "Next"
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click
        Dim mi As System.Windows.Forms.MenuItem = CType(sender, System.Windows.Forms.MenuItem)
        ' Actions are chosen by menu caption, so the captions set in Init decide the behaviour. At
        ' either end, the same page is shown again.
        Select Case mi.Text
            Case "OK"
                Me.Close()
            Case "Prev"
                If m_iCurPage > 0 Then m_iCurPage -= 1
                WebBrowser1.DocumentText = m_sPagesArray(m_iCurPage)
            Case "Next"
                If m_iCurPage < m_iNumPages - 1 Then m_iCurPage += 1
                WebBrowser1.DocumentText = m_sPagesArray(m_iCurPage)
        End Select
    End Sub
End Class

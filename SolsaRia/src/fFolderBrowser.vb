' Lists the immediate subfolders of a parent folder by name, keeping each full path in the item's
' Tag. OK is enabled only while an item is selected. SelectedFolder returns that full path, or ""
' when nothing is selected.
Imports System.IO

Public Class fFolderBrowser

    Public ReadOnly Property SelectedFolder() As String
        Get
            If ListView1.SelectedIndices.Count = 0 Then Return ""
            Return ListView1.Items(ListView1.SelectedIndices(0)).Tag
        End Get
    End Property

    Public Sub Init(ByVal sPrompt As String, ByVal sParentFolder As String)
        Dim lvi As ListViewItem
        btnOK.Enabled = False

        Label1.Text = sPrompt

        Dim sFolders() As String = Directory.GetDirectories(sParentFolder)
        For Each s As String In sFolders
            lvi = New ListViewItem(Path.GetFileName(s))
            lvi.Tag = s
            ListView1.Items.Add(lvi)
        Next
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        btnOK.Enabled = ListView1.SelectedIndices.Count > 0
    End Sub
End Class

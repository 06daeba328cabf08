' Shows a folder tree of the current drive, with each folder labelled by the byte total of the
' files beneath it, next to an optional list of the selected folder's files, largest first. The
' public FillTree either rebuilds the nodes from a saved XML list of node paths or scans the disk
' recursively, and it saves the scan when a load was asked for but failed. Node texts carry size
' labels, so every path taken from the tree passes through RemoveParenthesis before it reaches the
' file system or the AfterFolderSelected event. Selecting a folder fills the file list only while
' the list is visible, and selecting a file starts it.
#Region " Imports "
Imports System.Math
Imports System.IO
Imports System.Xml.Serialization
#End Region

Public Class ucFolderTree

#Region " Events "
    ''' <summary>
    ''' Raised on every tree selection with the folder path stripped of size labels, whether or not
    ''' the file list is shown.
    ''' </summary>
    Public Event AfterFolderSelected(ByVal sDir As String)
#End Region

#Region " Contructor "
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region " Private Variables "
    Private m_FileListVisible As Boolean = True
    Private m_RefreshButtonVisible As Boolean = False
    ''' <summary>
    ''' When False, scans read no file lengths and FormatSize adds no label; a change shows only
    ''' after the next FillTree.
    ''' </summary>
    Private m_CalculateFolderSizes As Boolean = True
    ''' <summary>
    ''' Node whose path matched the requested folder during the last scan; cleared at the start of
    ''' each public FillTree so a node from an old tree is never reselected.
    ''' </summary>
    Private m_SelectedNode As TreeNode = Nothing
#End Region

#Region " Properties "
    Public Property CalculateFolderSizes() As Boolean
        Get
            Return m_CalculateFolderSizes
        End Get
        Set(ByVal value As Boolean)
            m_CalculateFolderSizes = value
        End Set
    End Property

    Public Property FileListVisible() As Boolean
        Get
            Return m_FileListVisible
        End Get
        Set(ByVal Value As Boolean)
            m_FileListVisible = Value
            ' Once the tree is filled, the list and its splitter show or hide at once.
            If IsFilled Then
                ListView1.Visible = m_FileListVisible
                Splitter1.Visible = m_FileListVisible
            End If
            ' The list is refilled when shown because TreeView1_AfterSelect skips filling it while
            ' hidden, so it may still hold another folder's files.
            If m_FileListVisible Then
                TreeView1.Dock = DockStyle.Top
                If TreeView1.SelectedNode IsNot Nothing Then
                    Dim sDir As String
                    sDir = RemoveParenthesis(TreeView1.SelectedNode.FullPath)
                    FillFileList(sDir)
                End If
            Else
                TreeView1.Dock = DockStyle.Fill
            End If
        End Set
    End Property

    ''' <summary>
    ''' Retruns true if the tree view already has any nodes
    ''' </summary>
    Public ReadOnly Property IsFilled() As Boolean
        Get
            If TreeView1.Nodes.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region

#Region " Public Functions "
    ''' <summary>
    ''' Loads the treeview with all sub-directories under <paramref name="sCurDir"></paramref>. 
    ''' </summary>
    ''' 
    Public Sub FillTree(Optional ByVal sCurDir As String = "\", Optional ByVal bLoadXML As Boolean = False)
        Cursor.Current = Cursors.WaitCursor
        m_SelectedNode = Nothing
        lblLoading.Visible = True
        TreeView1.Visible = False
        ListView1.Visible = False
        Splitter1.Visible = False
        TreeView1.Nodes.Clear()
        ListView1.Items.Clear()
        Dim bSaveXML As Boolean = False
        ' A failed load leaves bLoadXML False so the disk is scanned below, and bSaveXML makes
        ' that scan be written out for the next load.
        If bLoadXML = True Then
            bLoadXML = LoadTreeXML(TreeView1, "")
            bSaveXML = Not bLoadXML
        End If
        If bLoadXML = False Then
            Dim nod As TreeNode
            Dim iSize As Long
            ' The root's own files are not counted: its label is the sum of its subfolders'
            ' totals, and each of those includes its own files and all deeper ones.
            nod = TreeView1.Nodes.Add("\")
            ' Lets pending messages run, so the loading label can paint before the long scan.
            Application.DoEvents()
            iSize = 0
            iSize += FillTree(nod, "\", sCurDir)
            nod.Text &= FormatSize(iSize)
        End If
        If bSaveXML = True Then
            SaveTreeXML(TreeView1, "")
        End If
        TreeView1.Nodes(0).Expand()
        ' After an XML load m_SelectedNode stays Nothing, so sCurDir is ignored and the root is
        ' selected.
        If m_SelectedNode IsNot Nothing Then
            TreeView1.SelectedNode = m_SelectedNode
        Else
            TreeView1.SelectedNode = TreeView1.Nodes(0)
        End If
        FillFileList(RemoveParenthesis(TreeView1.SelectedNode.FullPath))
        lblLoading.Visible = False
        Splitter1.Visible = m_FileListVisible
        TreeView1.Visible = True
        ListView1.Visible = m_FileListVisible
        TreeView1.Focus()
        TreeView1.SelectedNode.EnsureVisible()
        Cursor.Current = Cursors.Default
    End Sub
#End Region

#Region " Private Functions "
    ''' <summary>
    ''' Fill only the tree view
    ''' </summary>
    Private Function FillTree(ByVal nodParent As TreeNode, ByVal sParentDir As String, Optional ByVal sCurDir As String = "") As Long
        ' Recurses depth first and returns the bytes in all files below sParentDir's subfolders. A
        ' child's label is appended only after its subtree is summed, so ancestors still lack
        ' labels when deeper nodes are compared to sCurDir. Example: a folder holding 100 bytes of
        ' its own and a subfolder holding 50 is labelled " (150)".
        Dim iSize As Long = 0
        Dim sSubDir As String
        For Each sSubDir In Directory.GetDirectories(sParentDir)
            Dim iTotSize As Long = 0
            iTotSize += GetFolderSize(sSubDir)

            'no need to remove parenthesis;
            Dim sName As String = Path.GetFileName(sSubDir)

            Dim nodChild As TreeNode = nodParent.Nodes.Add(sName)
            ' Exact, case-sensitive match against the stripped path, such as "\Windows"; the
            ' default "" never matches, which leaves the root to be selected.
            If RemoveParenthesis(nodChild.FullPath) = sCurDir Then
                m_SelectedNode = nodChild
            End If
            iTotSize += FillTree(nodChild, sSubDir, sCurDir)
            nodChild.Text &= FormatSize(iTotSize)
            iSize += iTotSize
        Next
        Return iSize
    End Function

    ''' <summary>
    ''' Get the total size of files in folder <paramref name="sDir"></paramref>
    ''' </summary>
    Private Function GetFolderSize(ByVal sDir As String) As Long
        ' Counts only files directly in sDir, because subfolders are added by the recursive
        ' FillTree; returns 0 without touching the disk when sizes are off.
        Dim iSize As Long = 0
        If m_CalculateFolderSizes Then
            Dim sFile As String
            Dim file As FileInfo
            For Each sFile In Directory.GetFiles(sDir)
                file = New FileInfo(sFile)
                iSize += file.Length
            Next
        End If
        Return iSize
    End Function

    ''' <summary>
    ''' Format file size for display
    ''' </summary>
    Private Function FormatSize(ByVal iSize As Long) As String
        If m_CalculateFolderSizes Then
            ' For example, 1234567 becomes " (1,234,567)", with the group separator taken from the
            ' current culture; RemoveParenthesis depends on the leading space, the opening bracket
            ' and the first digit.
            Return " (" & Format(iSize, "#,##0") & ")"
        Else
            Return ""
        End If
    End Function
#End Region

#Region " Public Subs "
    ''' <summary>
    ''' Loads the listview with all file contents of a diretory <paramref name="sDir"></paramref>. 
    ''' </summary>
    ''' 
    Public Sub FillFileList(ByVal sDir As String)
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Dim i As Integer
        Dim arrSortedFiles() As String
        Dim arrFileSizes() As Long
        Dim arrFilesUnsorted As New ArrayList
        Dim arrFileSizesUnsorted As New ArrayList
        Dim sFile As String
        Dim file As FileInfo
        For Each sFile In Directory.GetFiles(sDir)
            file = New FileInfo(sFile)
            arrFilesUnsorted.Add(file.Name)
            arrFileSizesUnsorted.Add(file.Length)
        Next
        arrFileSizes = DirectCast(arrFileSizesUnsorted.ToArray(GetType(Long)), Long())
        arrSortedFiles = DirectCast(arrFilesUnsorted.ToArray(GetType(String)), String())
        ' Array.Sort orders the sizes ascending and moves each name along with its size, so the
        ' backward loop lists the largest first: sizes 10, 300 and 20 show as 300, 20, 10. An
        ' empty folder gives empty arrays, and the list is only cleared.
        Array.Sort(arrFileSizes, arrSortedFiles)
        With ListView1.Items
            .Clear()
            For i = arrSortedFiles.Length - 1 To 0 Step -1
                Dim item As New ListViewItem(arrSortedFiles(i))
                item.SubItems.Add(Format(arrFileSizes(i), "#,##0"))
                ' The full path in Tag is what ListView1_SelectedIndexChanged starts.
                item.Tag = Path.Combine(sDir, arrSortedFiles(i))
                .Add(item)
            Next
        End With
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Example: "\ (1,234)\Windows (5,678)" loses both labels and becomes "\\Windows", and the root
    ''' alone "\ (1,234)" becomes "\".
    ''' </summary>
    Public Shared Function RemoveParenthesis(ByVal sText As String) As String
        ' Removes each size label: " (", a number and ")" at the end of a folder's name, as
        ' FormatSize writes it. Brackets that are part of a real name, such as "Docs (old)", stay.
        sText = System.Text.RegularExpressions.Regex.Replace(sText, " \(\d[^()\\]*\)(?=\\|$)", "")

        ' The doubled backslash comes from the root's text "\" followed by the path separator;
        ' merging it gives "\Windows".
        sText = sText.Replace("\\", "\")

        Return sText
    End Function
#End Region

#Region " Control Events "
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        'Populate the listview with the Files in the treeview item.
        Dim sDir As String
        sDir = RemoveParenthesis(e.Node.FullPath)
        If m_FileListVisible Then
            FillFileList(sDir)
        End If
        RaiseEvent AfterFolderSelected(sDir)
    End Sub

    ''' <summary>
    ''' Start a file
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Clearing the selection also raises this event, hence the count check; a selected file is
        ' opened by the shell with the program for its type.
        If ListView1.SelectedIndices.Count < 1 Then
            Exit Sub
        End If
        ' A file that cannot be started is passed over without a message.
        Try
            Dim sFile As String = CType(ListView1.Items(ListView1.SelectedIndices(0)).Tag, String)
            System.Diagnostics.Process.Start(sFile, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ucFolderTree_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the loading label a quarter of the way down whatever the control's height.
        lblLoading.Top = CInt((ClientSize.Height) / 4)
    End Sub
#End Region

#Region " Handle XML "
    ''' <summary>
    ''' Pre-order, so each node's path is listed before its children's, which LoadTreeXML needs to
    ''' find a parent already built. Paths keep their size labels, so a reloaded tree shows the
    ''' sizes from when it was saved.
    ''' </summary>
    Private Sub AddNodesToArrayList(ByVal nods As TreeNodeCollection, ByVal al As ArrayList)
        For Each nod As TreeNode In nods
            al.Add(nod.FullPath)
            AddNodesToArrayList(nod.Nodes, al)
        Next
    End Sub

    Private Sub SaveTreeXML(ByVal tv As TreeView, ByVal sFile As String)
        If sFile = "" Then
            ' The same default file as in LoadTreeXML; the two must stay in step for a saved tree
            ' to be found again.
            sFile = Path.Combine("\My Documents", "WelnoRelTree.xml")
        End If
        Dim al As New ArrayList
        AddNodesToArrayList(tv.Nodes, al)
        Dim ser As New XmlSerializer(GetType(ArrayList))
        Dim wr As TextWriter = New StreamWriter(sFile)
        ser.Serialize(wr, al)
        wr.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when the whole list was rebuilt. A missing file returns False without a
    ''' message, and a read or parse error shows a message and returns False.
    ''' </summary>
    Private Function LoadTreeXML(ByVal tv As TreeView, ByVal sfile As String)
        Dim bLoaded As Boolean = False

        If sfile = "" Then
            sfile = Path.Combine("\My Documents", "WelnoRelTree.xml")
        End If

        If Not File.Exists(sfile) Then Return False

        Dim reader As TextReader = Nothing
        Try
            Dim ser As New XmlSerializer(GetType(ArrayList))
            reader = New StreamReader(sfile)
            Dim o As Object = ser.Deserialize(reader)
            Dim arrNodes As ArrayList = CType(o, ArrayList)
            reader.Close()

            tv.Nodes.Clear()

            ' SampleCode (http://www.codeproject.com/csharp/c_sharp_treeview.asp)
            'apparently VB's array is int (0,X) instead of (0,X]
            Dim nodes(32) As TreeNode
            For Each sNode As String In arrNodes
                Dim arrParts() As String = sNode.Split(New Char() {"\"c})
                ' The root's path, such as "\ (1,234)", splits into an empty first part and "
                ' (1,234)", so two parts mean the root, and its leading backslash is restored.
                If arrParts.Length = 2 Then
                    'Add all Root Nodes
                    nodes(1) = tv.Nodes.Add("\" & Path.GetFileName(arrParts(1)))
                Else
                    ' Part i sits at depth i below the root in nodes(1); with 33 slots, a path of
                    ' more than 33 parts raises an error that the Catch turns into False.
                    For i As Integer = 2 To arrParts.Length - 1
                        Dim sNodeText As String = Path.GetFileName(arrParts(i))
                        ' nodes(i) holds the last node added at depth i, and it is reused only
                        ' when its text matches and it hangs under nodes(i - 1).
                        If Not nodes(i) Is Nothing AndAlso nodes(i).Text = sNodeText AndAlso nodes(i).Parent Is nodes(i - 1) Then
                            'nodes(i) is correct
                        Else
                            ' For a list written in pre-order by AddNodesToArrayList, nodes(i - 1)
                            ' is this path's parent by the time part i is reached.
                            nodes(i) = nodes(i - 1).Nodes.Add(Path.GetFileName(arrParts(i)))
                        End If
                    Next
                End If
            Next
            bLoaded = True
        Catch ex2 As Exception
            MsgBox("Error: " & ex2.Message)
            ' A damaged file is closed here too, so that the rescan can save over it.
            If reader IsNot Nothing Then reader.Close()
        End Try

        Return bLoaded
    End Function

#End Region

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Dim sDir As String
        sDir = RemoveParenthesis(TreeView1.SelectedNode.FullPath)
        ' Rescans the disk, skipping both the XML load and the save, and reselects the current
        ' folder by its stripped path.
        FillTree(sDir, False)
    End Sub
End Class

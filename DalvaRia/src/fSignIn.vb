' Lets the player pick a saved game from a list, start a new one under a typed name, or rename or
' delete a saved one. The list is rebuilt by UpdateList from g_GamesAvailable, and the entry
' stored under the LastGame registry setting is preselected. Starting or loading a game calls
' HideStuff first, so the form shows only a loading label while the game is prepared. The form
' never closes itself: each exit path, including Quit on the toolbar created in Load, only sets
' g_State. Load must have run before HideStuff, because HideStuff uses that toolbar.
Imports SolsaRia
Imports System.IO

Public Class fSignIn
    Public Result As DialogResult = DialogResult.Ignore
    Private WithEvents m_CILToolbar As cILToolbar

    ''' <summary>
    ''' Lets code outside the form turn the soft input panel on or off.
    ''' </summary>
    Public Sub SetInputPanelEnabled(ByVal b As Boolean)
        InputPanel1.Enabled = b
    End Sub

    ''' <summary>
    ''' The input panel is enabled only while the name box has focus.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Becomes True after the first automatic capital, so capitalizing happens once per form.
    ''' Example: typing "b" gives "B", but erasing it and typing "b" again keeps "b".
    ''' </summary>
    Private m_bSkipUpperCaseFirstLetter As Boolean = False
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        btnNew.Enabled = (TextBox1.Text.Length > 0)

        ' Setting Text raises TextChanged again. The nested call sees "B", which is not lowercase,
        ' so it changes nothing.
        If (Not m_bSkipUpperCaseFirstLetter) AndAlso TextBox1.Text.Length = 1 AndAlso Char.IsLower(TextBox1.Text) Then
            TextBox1.Text = TextBox1.Text.ToUpper
            ' Puts the caret after the letter, so further typing goes after it.
            TextBox1.Select(1, 0)
            m_bSkipUpperCaseFirstLetter = True
        End If
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        HideStuff()

        ' The save uses g_CurGameName rather than the typed text. A new game does not update the
        ' LastGame setting.
        g_NewGame(TextBox1.Text)
        g_SaveGame(g_CurGameName)
        g_State = GAMESTATE.MAIN
    End Sub

    ''' <summary>
    ''' btnSelect is disabled here when no saved games exist.
    ''' </summary>
    Private Sub UpdateList()
        g_GetGamesAvailable()

        ListBox1.Items.Clear()
        Dim sName As String
        For Each sName In g_GamesAvailable
            ListBox1.Items.Add(sName)
        Next

        If ListBox1.Items.Count < 1 Then
            btnSelect.Enabled = False
        Else
            Dim i As Integer

            ' Selects the first entry by default, so something stays selected when the stored name
            ' is no longer in the list, such as after a delete.
            ListBox1.SelectedIndex = 0

            'select what we stored recently
            Dim s As String = cRegistry.GetSetting("DalvaRia", "LastGame", "Default")
            For i = 0 To ListBox1.Items.Count - 1
                If ListBox1.Items(i) = s Then
                    ListBox1.SelectedIndex = i
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub fSignIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A width above 330 marks the wide layout for both the options and the toolbar.
        g_RefreshOptions(Me.Width > 330)

        m_CILToolbar = New cILToolbar
        m_CILToolbar.Init(Me.Width > 330, 21)
        Me.Controls.Add(m_CILToolbar)
        ' Grows the client area by the toolbar's height, so the added toolbar does not cover the
        ' existing controls.
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + m_CILToolbar.Height)

        UpdateList()

        lblVersion.Text = g_VersionText
        btnNew.Enabled = False

        ' Seeds Rnd once, before any game is created from this form.
        Randomize()

        If (g_UserOptions.bHardwareButtons) Then
            cHardware.AddHardwareButton(Me, 3)
        End If
    End Sub

    Private Sub fSignIn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Code 3 is the hardware button registered in Load. It acts like pressing Select, but only
        ' when Select is enabled.
        Dim KeyPressed As Integer = cHardware.Handle_KeyUp(sender, e)

        Select Case KeyPressed
            Case 3
                If (btnSelect.Enabled) Then
                    btnSelect_Click(Nothing, Nothing)
                End If
                Return
        End Select
    End Sub

    Private Sub HideStuff()
        lblLoading.Visible = True
        btnNew.Visible = False
        btnSelect.Visible = False
        TextBox1.Visible = False
        InputPanel1.Enabled = False

        m_CILToolbar.Buttons.Item(1).Enabled = False
        ' Lets the loading label paint before the blocking load or new-game work starts.
        Application.DoEvents()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        HideStuff()

        Dim sName As String = ListBox1.SelectedItem
        ' Stored before loading, so the next UpdateList preselects this game.
        cRegistry.SaveSetting("DalvaRia", "LastGame", sName)
        g_LoadGame(sName)
        g_State = GAMESTATE.MAIN
    End Sub

    Private Sub DeleteCurHuman()
        ' Two separate confirmations are needed. Any answer other than Yes, at either step, leaves
        ' the file untouched.
        If MsgBox("Are you sure you want to delete player " & ListBox1.SelectedItem & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Return
        End If

        If MsgBox("Are you surely sure you want to delete player " & ListBox1.SelectedItem & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Return
        End If

        ' A failed delete is ignored. The list is still rebuilt from disk, so a file that survives
        ' stays listed.
        Try
            File.Delete(g_GetFilenameFromName(ListBox1.SelectedItem))
        Catch ex As Exception

        End Try

        UpdateList()
    End Sub

    Private Sub m_CILToolbar_UserClick(ByVal UserClick As cILToolbar.USERCLICKENUM) Handles m_CILToolbar.UserClick
        Select Case UserClick
            Case cILToolbar.USERCLICKENUM.OPTIONS
                g_ShowOptions()

            Case cILToolbar.USERCLICKENUM.INFO
                Dim f As New SolsaRia.fHelpPages
                Dim asContent() As String = {My.Resources.SignInHelpHTML}
                f.Init("Sign-In Help", asContent, 0)
                ' Shown modally, then disposed once the user closes it.
                f.ShowDialog()
                f.Dispose()

            Case cILToolbar.USERCLICKENUM.QUIT
                ' Disabling the form blocks further input while the new state is picked up
                ' elsewhere.
                Me.Enabled = False
                g_State = GAMESTATE.CLOSE

        End Select
    End Sub

    Private Sub fSignIn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        If (g_bmBackground Is Nothing) Then Return
        ' Scales the source rectangle g_bmBackgroundR of the shared bitmap onto the whole client
        ' area. Nothing is drawn until that bitmap exists.
        e.Graphics.DrawImage(g_bmBackground, g_bmBackgroundR, Me.ClientRectangle, Drawing.GraphicsUnit.Pixel)
    End Sub


    Private Sub mnuRename_Click(sender As System.Object, e As System.EventArgs) Handles mnuRename.Click
        Dim sCurName As String = ListBox1.SelectedItem
        Dim sNewName As String = InputBox("Change name from '" + sCurName + "' to:", "Rename", sCurName)
        ' An empty result, which is also what Cancel returns, aborts the rename.
        If (sNewName = "") Then Return

        Dim sOldFilename As String
        Dim sNewFilename As String
        sOldFilename = g_GetFilenameFromName(sCurName)
        sNewFilename = g_GetFilenameFromName(sNewName)
        ' File names are compared ignoring case, so renaming "bob" to "Bob" returns silently
        ' without touching the file.
        If String.Compare(sOldFilename, sNewFilename, True) = 0 Then Return

        ' Renaming is a copy and then a delete. The old file is removed only after the new write
        ' reports success. An empty read, or a name another player already has, counts as a
        ' failure, so nothing is written.
        Dim sOldContents As String = cFileSystem.ReadAllText(sOldFilename)
        Dim ok As Boolean = False
        If (sOldContents <> "") AndAlso Not File.Exists(sNewFilename) Then
            If (cFileSystem.WriteAllText(sNewFilename, sOldContents)) Then
                File.Delete(sOldFilename)
                ok = True
            End If
        End If

        If (Not ok) Then
            MsgBox("Could not rename!" + vbCrLf + sOldFilename + vbCrLf + sNewFilename, MsgBoxStyle.Critical, "File error")
        End If

        ' The list is rebuilt even after a failure, so it matches what is on disk.
        Me.UpdateList()
    End Sub

    Private Sub mnuDelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuDelete.Click
        DeleteCurHuman()
    End Sub
End Class

' Shows the game's info window, with an about panel, help text, overall stats, a players standings
' list and a hall of fame list, all read from shared global state. Load fills every tab once. The
' standings and hall of fame lists are rebuilt from scratch by RefreshPlayers and RefreshHOF after
' each menu or button action that changes player, stats or hall of fame data. The reset actions
' change the globals first and then redraw, so the lists always show the data as it stands after
' the change.
Option Explicit On 

Imports SolsaRia
Imports System.Drawing

Public Class fInfo
    Private WithEvents m_CILToolbar As cILToolbar

    Private WithEvents m_cTCPMessaging As SolsaRia.cTCPMessaging = Nothing

    ''' <summary>
    ''' True only while fInfo_Load is running.
    ''' </summary>
    Private m_bLoading As Boolean = False


    Private Sub fInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MyBase.Load
        m_bLoading = True

        Me.Text = "Info"

        ' The hands-played count uses the "#,###" format, so 1234567 shows as "1,234,567".
        UcAbout1.Init("DalvaRia", g_VersionText, My.Resources.DescriptionHTML, "Hands played: " & Format(g_CumulativeStatsHandsPlayed(), "#,###"))

        WebBrowser1.DocumentText = My.Resources.HelpHTML
        ' If GetText throws, the error is swallowed, the label keeps its previous text and loading
        ' continues.
        Try
            lblStats.Text = g_cStats.GetText
        Catch ex As Exception

        End Try

        RefreshPlayers()
        RefreshHOF()

        m_bLoading = False
    End Sub

#Region "Players Tab"
    ''' <summary>
    ''' Clears the list and adds one row per player slot, from 0 to g_MaxNumPlayers - 1, in that
    ''' order. The standings menu handlers rely on this order when they turn a selected row index
    ''' into a g_Players index. Cash values use "#,##0", so 0 shows as "0" and 25000 as "25,000".
    ''' </summary>
    Private Sub RefreshPlayers()
        lvStandings.Items.Clear()
        Dim iItem As Integer
        For iItem = 0 To g_MaxNumPlayers - 1
            Dim oItem As New ListViewItem(g_Players(iItem).Name)
            With oItem
                .SubItems.Add(Format(g_Players(iItem).Cash, "#,##0"))
                .SubItems.Add(g_Players(iItem).HandsDealt.ToString)
                .SubItems.Add(g_Players(iItem).HandsWon.ToString)
                .SubItems.Add(g_Players(iItem).HandsFolded.ToString)
                .SubItems.Add(Format(g_Players(iItem).BestCash, "#,##0"))
                .SubItems.Add(Format(g_Players(iItem).WorstCash, "#,##0"))
                .SubItems.Add(g_Players(iItem).BestHand)
                lvStandings.Items.Add(oItem)
            End With
        Next
    End Sub
#End Region

#Region "HOF Tab"
    ''' <summary>
    ''' The hall of fame table is indexed by player 0's StartMoneyIndex, so the list shows only the
    ''' entries for the current start-money setting.
    ''' </summary>
    Private Sub RefreshHOF()
        Dim sNum As String = CStr(g_Players(0).StartMoney)
        lblHOFStartMoney.Text = "Start Money = " & sNum
        lvHOF.Items.Clear()

        Dim iItem As Integer
        For iItem = 0 To g_MaxHOFPlayers - 1
            Dim oP As cPlayer = g_HOFPlayers(g_Players(0).StartMoneyIndex, iItem)
            ' Slots whose Cash is not positive are skipped, so empty hall of fame entries add no
            ' row.
            If oP.Cash > 0 Then
                Dim oItem As New ListViewItem(oP.Name)
                With oItem
                    .SubItems.Add(Format(oP.Cash, "#,##0"))
                    .SubItems.Add(oP.HandsDealt.ToString)
                    .SubItems.Add(oP.HandsWon.ToString)
                    .SubItems.Add(oP.HandsFolded.ToString)
                    .SubItems.Add(Format(oP.BestCash, "#,##0"))
                    .SubItems.Add(Format(oP.WorstCash, "#,##0"))
                    .SubItems.Add(oP.BestHand)
                    lvHOF.Items.Add(oItem)
                End With
            End If
        Next
    End Sub
#End Region

#Region "Help tab"
    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            System.Diagnostics.Process.Start("http://homepage.example", "")
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Standings Tab"
    Private Sub mnuResetCash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuResetCash.Click
        Dim iPlayer As Integer
        ' A selected row index is used directly as the player index, which holds because
        ' RefreshPlayers adds the rows in player order.
        For Each iPlayer In lvStandings.SelectedIndices
            g_Players(iPlayer).ResetCash()
        Next
        ' The rows are copies of the player values, so the list is rebuilt to show the reset.
        RefreshPlayers()

    End Sub

    Private Sub mnuResetBest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuResetBest.Click
        Dim iPlayer As Integer
        For Each iPlayer In lvStandings.SelectedIndices
            g_Players(iPlayer).ResetBest()
        Next
        RefreshPlayers()

    End Sub

    Private Sub mnuResetStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuResetStats.Click
        Dim iPlayer As Integer
        For Each iPlayer In lvStandings.SelectedIndices
            g_Players(iPlayer).ResetStats()
        Next
        RefreshPlayers()
    End Sub

    Private Sub btnResetAllPlayers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnResetAllPlayers.Click
        ' Resets all game state, then redraws all three views that depend on it.
        g_NewGameReset()
        RefreshPlayers()
        RefreshHOF()
        lblStats.Text = g_cStats.GetText()

    End Sub

    Private Sub btnResetStats_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnResetStats.Click
        Dim iAns As MsgBoxResult
        ' Answering No returns before any data is changed.
        iAns = MsgBox("Are you sure you want to reset the 'best of' stats?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Reset Best Of")
        If iAns <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        RefreshPlayers()

        'Clear stats
        g_cStats.Init()
        lblStats.Text = g_cStats.GetText()
    End Sub

    Private Sub btnGraphs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnGraphs.Click
        With fGraphs
            .ShowDialog()
        End With
    End Sub

#End Region

#Region "HOF tab"
    Private Sub btnClearHOF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnClearHOF.Click

        Dim iAns As MsgBoxResult
        ' Two separate Yes answers are needed. A No at either prompt leaves the hall of fame
        ' untouched.
        iAns = MsgBox("Are you sure you want to reset the Hall of Fame?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Clear HOF")
        If iAns <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        iAns = MsgBox("Are you surely sure you want to reset the Hall of Fame?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Clear HOF")
        If iAns <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        g_ClearHOF()

        RefreshHOF()
    End Sub

#End Region


End Class

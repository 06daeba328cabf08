' Holds the program-wide state of the poker application and drives its screens. Main builds the
' players, options and HOF table through g_Init, fills the HOF table from the registry, can resume
' the last game, then polls g_State, opening the form for each new state and closing the previous
' one. Each game is one file in the Personal folder: seven player lines, then one stats line,
' written by g_SaveGame and read back by g_LoadGame. The HOF table has three rows of ten ranks and
' is kept in the registry by g_SaveHOF. A private class keeps a hands-played counter in the
' registry.
Imports SolsaRia

Module mCommon

    Public Const g_VersionText As String = "v0.3.2.0"
    Public Const g_MinCashOrOut As Integer = 100    'Minimum amount you can give/receive in cash or chips
    ''' <summary>
    ''' One slot per seat, indexes 0 to g_MaxNumPlayers - 1. Slot 0 takes the game's name in
    ''' g_NewGame, and g_CheckAddToHOF reads its StartMoneyIndex.
    ''' </summary>
    Public g_Players(g_MaxNumPlayers - 1) As cPlayer
    Public g_UserOptions As cUserOptions
    Public Const g_MaxNumPlayers As Integer = 7
    Public Const g_MaxHOFPlayers As Integer = 10
    Public g_cPokerGame As cPokerGame
    Public g_CurGameName As String = "Default"
    Public g_cStats As cStats
    Public g_GamesAvailable As ArrayList
    ''' <summary>
    ''' Set once in Main to the user's Personal folder. g_GetFilenameFromName and
    ''' g_GetGamesAvailable both look for game files here.
    ''' </summary>
    Private m_DataFolder As String
    Private Const DATAEXTENSION As String = ".DalvaRia"
    Public g_bmBackground As Bitmap = Nothing
    Public g_bmBackgroundR As Rectangle = New Rectangle
    Public g_CheatShowAllCards As Boolean = False
    Public g_cIrDA As New cIrDA
    ''' <summary>
    ''' Three rows, indexes 0 to 2, chosen by StartMoneyIndex. Each row has g_MaxHOFPlayers ranks,
    ''' and rank 0 is the best.
    ''' </summary>
    Public g_HOFPlayers(2, g_MaxHOFPlayers - 1) As cPlayer
    Public g_bSplashShown As Boolean = False

    ''' <summary>
    ''' Main's loop shows one form per state. CLOSE ends the loop and saves.
    ''' </summary>
    Public Enum GAMESTATE
        SPLASH
        SIGNIN
        MAIN
        PLAYING
        CLOSE
    End Enum

    ''' <summary>
    ''' Codes from cHardware.Handle_KeyUp: 0 for no hardware key, 3 for the action key.
    ''' </summary>
    Public Enum HWKEY
        NONE = 0
        MENU = 3
    End Enum

    ''' <summary>
    ''' The hardware buttons 1 to 5 that the table registers with cHardware.AddHardwareButton.
    ''' </summary>
    Public Enum Button
        Down = 1
        Up
        Todo1
        Todo2
        Todo3
    End Enum

    ''' <summary>
    ''' The tabs of fInfo, for g_ShowInfo: the best hands stand in the Stats tab.
    ''' </summary>
    Public Enum Info
        BEST_HANDS = 0
    End Enum

    ''' <summary>
    ''' Reads and writes its counters through the registry under "DalvaRia", so the totals outlive
    ''' any one game file.
    ''' </summary>
    Private Class cCumulativeStats
        Private m_iNumHandsPlayed As Integer = 0
        Private m_iNumGamesPlayed As Integer = 0
        Private m_sLastPlayedDate As String
        Private m_sLastPlayedTime As String

        Public Property NumHandsPlayed() As Integer
            Get
                ' Each read reloads from the registry first. That way it returns what another
                ' instance last saved, not a stale field.
                Load()
                Return m_iNumHandsPlayed
            End Get
            Set(ByVal Value As Integer)
                m_iNumHandsPlayed = Value
                ' Save writes all four values, and it stamps the date and time with Now.
                Save()
            End Set
        End Property

        Public Property NumGamesPlayed() As Integer
            Get
                Load()
                Return m_iNumGamesPlayed
            End Get
            Set(ByVal Value As Integer)
                m_iNumGamesPlayed = Value
                Save()
            End Set
        End Property

        Public Sub Load()
            ' The current field value is the fallback when the key is missing. A fresh object
            ' therefore starts at 0, and Val turns a non-numeric string into 0 too.
            m_iNumGamesPlayed = Val(cRegistry.GetSetting("DalvaRia", "iNumGamesPlayed", m_iNumGamesPlayed.ToString))
            m_iNumHandsPlayed = Val(cRegistry.GetSetting("DalvaRia", "iNumHandsPlayed", m_iNumHandsPlayed.ToString))
            m_sLastPlayedDate = cRegistry.GetSetting("DalvaRia", "sLastPlayedDate", Now.ToShortDateString)
            m_sLastPlayedTime = cRegistry.GetSetting("DalvaRia", "sLastPlayedTime", Now.ToShortTimeString)
        End Sub

        Public Sub Save()
            cRegistry.SaveSetting("DalvaRia", "iNumGamesPlayed", m_iNumGamesPlayed.ToString)
            cRegistry.SaveSetting("DalvaRia", "iNumHandsPlayed", m_iNumHandsPlayed.ToString)
            cRegistry.SaveSetting("DalvaRia", "sLastPlayedDate", Now.ToShortDateString)
            cRegistry.SaveSetting("DalvaRia", "sLastPlayedTime", Now.ToShortTimeString)
        End Sub

        Public Sub AddHandPlayed()
            ' The count is reloaded, increased and saved, so one added hand is never lost to a
            ' stale in-memory value.
            Load()
            m_iNumHandsPlayed += 1
            Save()
        End Sub

        Public Sub New()
        End Sub
    End Class

    Private m_CumulativeStats As New cCumulativeStats


    Public Sub g_CumulativeStatsAddHandPlayed()
        m_CumulativeStats.AddHandPlayed()
    End Sub

    Public Function g_CumulativeStatsHandsPlayed() As Integer
        Return m_CumulativeStats.NumHandsPlayed
    End Function


    ''' <summary>
    ''' Fills every HOF slot with a placeholder. Cash falls from 100 at rank 0 to 10 at rank 9.
    ''' HandsDealt rises from 9990 to 9999, so any real player with fewer hands outranks the
    ''' placeholders. g_Init must run first, because every slot is dereferenced here.
    ''' </summary>
    Public Sub g_ClearHOF()
        Dim d As Integer
        Dim p As Integer

        For d = 0 To 2
            For p = 0 To g_MaxHOFPlayers - 1
                ' The Reset calls run before the fields are set, so the placeholder values below
                ' are not overwritten.
                g_HOFPlayers(d, p).ResetCash()
                g_HOFPlayers(d, p).ResetBest()
                g_HOFPlayers(d, p).ResetStats()
                g_HOFPlayers(d, p).Cash = (g_MaxHOFPlayers - p) * g_MaxHOFPlayers
                g_HOFPlayers(d, p).HandsDealt = 9990 + p
                g_HOFPlayers(d, p).Name = "PokPlayer"
            Next
        Next

    End Sub

    Public g_State As GAMESTATE = GAMESTATE.SPLASH
    Private m_StatePrev As GAMESTATE = GAMESTATE.SPLASH

    Private WithEvents m_fSplash As fSplash

    Private Sub m_fSplash_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_fSplash.Closed
        g_bSplashShown = True
    End Sub

    Public Sub Main()
        m_DataFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        g_Init()
        ' Placeholders go in first. A registry key that is missing returns an empty string, and
        ' FromString gets that string on top of the placeholder.
        g_ClearHOF()
        Dim i As Integer
        Dim p As Integer
        For i = 0 To 2
            For p = 0 To g_MaxHOFPlayers - 1
                g_HOFPlayers(i, p).FromString(cRegistry.GetSetting("DalvaRia", "HOF" & i.ToString & "_" & p.ToString, ""))
            Next
        Next

        Dim bSkipSplash As Boolean = False

        ' With QuickStart on, the splash and sign-in are skipped only when the name saved as
        ' PrevGameName still has a file in the data folder.
        If g_UserOptions.QuickStart <> 0 Then
            g_GetGamesAvailable()
            If g_GamesAvailable.Count > 0 Then
                g_CurGameName = cRegistry.GetSetting("DalvaRia", "PrevGameName", "")
                If g_CurGameName <> "" Then
                    Dim iIndex As Integer = g_GamesAvailable.IndexOf(g_CurGameName)
                    If iIndex >= 0 Then
                        bSkipSplash = True
                        g_LoadGame(g_CurGameName)
                    End If
                End If
            End If
        End If

        Dim fSignIn As fSignIn = Nothing
        Dim fMain As fMain = Nothing
        Dim fPoker As fPoker = Nothing
        ' CLOSE is never the starting state, so the first pass sees a change. Its entry in the
        ' second Select closes nothing.
        m_StatePrev = GAMESTATE.CLOSE
        If bSkipSplash Then
            Dim iGame As Integer
            ' The stored game variant is applied before the loop starts. g_SetGame sets g_State to
            ' PLAYING for 0 to 3, and the next line forces PLAYING for any value.
            iGame = Val(cRegistry.GetSetting("Players", "SelectedGame", "0"))
            g_SetGame(iGame)
            g_State = GAMESTATE.PLAYING
        Else
            g_State = GAMESTATE.SPLASH
        End If
        ' Forms change g_State, and this loop reacts. Every 100 ms it pumps messages and compares
        ' g_State with m_StatePrev.
        Do While g_State <> GAMESTATE.CLOSE
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(100)
            If m_StatePrev <> g_State Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' The new form opens before the old one closes, so a form stays on screen during
                ' the switch.
                Select Case g_State
                    Case GAMESTATE.SPLASH
                        ' The splash opens only once per run, because its Closed handler sets
                        ' g_bSplashShown. Any later return to SPLASH goes straight to sign-in.
                        If g_bSplashShown = False AndAlso g_UserOptions.ShowSplash = True Then
                            m_fSplash = New fSplash
                            m_fSplash.Show()
                            m_fSplash.Activate()
                        Else
                            g_State = GAMESTATE.SIGNIN
                            ' The state jumps from SPLASH to SIGNIN without a splash form. Setting
                            ' m_StatePrev to CLOSE stops the second Select from closing a splash
                            ' that was never made.
                            m_StatePrev = GAMESTATE.CLOSE
                            fSignIn = New fSignIn
                            fSignIn.Show()
                            fSignIn.Activate()
                        End If
                    Case GAMESTATE.SIGNIN
                        fSignIn = New fSignIn
                        fSignIn.Show()
                        fSignIn.Activate()
                    Case GAMESTATE.MAIN
                        fMain = New fMain
                        fMain.Show()
                        fMain.Activate()
                    Case GAMESTATE.PLAYING
                        fPoker = New fPoker
                        fPoker.Show()
                        fPoker.Activate()
                End Select
                Select Case m_StatePrev
                    Case GAMESTATE.SPLASH
                        m_fSplash.Close()
                        m_fSplash.Dispose()
                        m_fSplash = Nothing
                    Case GAMESTATE.SIGNIN
                        fSignIn.Close()
                        fSignIn.Dispose()
                        fSignIn = Nothing
                    Case GAMESTATE.MAIN
                        fMain.Close()
                        fMain.Dispose()
                        fMain = Nothing
                    Case GAMESTATE.PLAYING
                        ' Leaving the table saves the current game before fPoker is disposed.
                        g_SaveGame()
                        fPoker.Close()
                        fPoker.Dispose()
                        fPoker = Nothing
                End Select
                m_StatePrev = g_State
                Windows.Forms.Cursor.Current = Cursors.Default()
            End If
        Loop
        ' When the loop ends, the game and the HOF table are saved under the current name.
        g_SaveGame(g_CurGameName)
        g_SaveHOF()
    End Sub

    ''' <summary>
    ''' Clears the wild cards, then sets up a variant. 0 is seven-card stud, 1 adds wild 2, 2 adds
    ''' wilds 2 and 3, and 3 is five-card stud. Any other value leaves GameType and g_State as they
    ''' were, with no wilds.
    ''' </summary>
    Public Sub g_SetGame(ByVal iGame As Integer)
        g_cPokerGame.ClearWilds()
        Select Case iGame
            Case 0
                g_cPokerGame.GameType = cPokerGame.GAMETYPEENUM.STUD7CARD
                g_State = GAMESTATE.PLAYING
            Case 1
                g_cPokerGame.GameType = cPokerGame.GAMETYPEENUM.STUD7CARD
                g_cPokerGame.AddWild(2)
                g_State = GAMESTATE.PLAYING
            Case 2
                g_cPokerGame.GameType = cPokerGame.GAMETYPEENUM.STUD7CARD
                g_cPokerGame.AddWild(2)
                g_cPokerGame.AddWild(3)
                g_State = GAMESTATE.PLAYING
            Case 3
                g_cPokerGame.GameType = cPokerGame.GAMETYPEENUM.STUD5CARD
                g_State = GAMESTATE.PLAYING
        End Select
    End Sub

    Public Function g_GetFilenameFromName(ByVal sGameName As String) As String
        Return IO.Path.Combine(m_DataFolder, sGameName & DATAEXTENSION)
    End Function

    Public Sub g_LoadGame(ByVal sGameName As String)
        g_CurGameName = sGameName
        Dim sFile As String = g_GetFilenameFromName(sGameName)
        Dim sData As String = cFileSystem.ReadAllText(sFile)
        Dim sDatas() As String = sData.Split(CType(vbLf, Char))
        Dim i As Integer = 0
        While i < g_MaxNumPlayers
            g_Players(i) = New cPlayer(i)
            g_Players(i).FromString(sDatas(i))
            i += 1
        End While
        g_cStats = New cStats
        g_cStats.FromString(sDatas(i))
        cRegistry.SaveSetting("DalvaRia", "PrevGameName", g_CurGameName)
    End Sub

    ''' <summary>
    ''' Does nothing until g_NewGame or g_LoadGame has created g_cStats. An empty name falls back to
    ''' the current game. A given name also becomes the current game, so a later parameterless save
    ''' goes to that file.
    ''' </summary>
    Public Sub g_SaveGame(Optional ByVal sGameName As String = "")
        If g_cStats Is Nothing Then
            Exit Sub
        End If
        If sGameName = "" Then
            sGameName = g_CurGameName
        End If
        g_CurGameName = sGameName
        Dim sFile As String = g_GetFilenameFromName(sGameName)
        Dim sData As String = ""
        Dim i As Integer = 0
        While i < g_MaxNumPlayers
            ' Each player line ends in LF and the stats line does not. Split then gives exactly
            ' eight parts, which g_LoadGame reads.
            sData = sData & g_Players(i).ToString & vbLf
            i += 1
        End While
        sData = sData & g_cStats.ToString
        cFileSystem.WriteAllText(sFile, sData)
        cRegistry.SaveSetting("DalvaRia", "PrevGameName", g_CurGameName)
    End Sub

    ''' <summary>
    ''' Replaces every player and the stats in memory only. Nothing is written until g_SaveGame
    ''' runs.
    ''' </summary>
    Public Sub g_NewGame(ByVal sGameName As String)
        g_CurGameName = sGameName
        For i As Integer = 0 To g_MaxNumPlayers - 1
            g_Players(i) = New cPlayer(i)
        Next
        g_Players(0).Name = sGameName
        g_cStats = New cStats
    End Sub
    ''' <summary>
    ''' Returns True only when the user confirms and then closes fNewGame with OK. Only then are
    ''' rake, cash and stats reset. The game name and its file stay the same.
    ''' </summary>
    Public Function g_NewGameReset() As Boolean
        If MsgBox("Are you sure you want to abandon the existing game to start a new one?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "New Game") <> MsgBoxResult.Yes Then
            Return False
        End If
        Dim fNewGame As New fNewGame
        If fNewGame.ShowDialog <> DialogResult.OK Then
            fNewGame.Dispose()
            Return False
        End If
        fNewGame.Dispose()
        g_cStats.TotalRake = 0
        g_ResetPlayersCash()
        g_ResetPlayersStats()
        g_cStats.Init()
        Return True
    End Function

    Public Sub g_GetGamesAvailable()
        Dim sFoundFile As String
        g_GamesAvailable = New ArrayList
        ' Only the file names are kept, with no folder or extension, so an entry can go straight
        ' to g_LoadGame. The IndexOf check in Main compares these strings exactly.
        Dim clsFoundFiles As ArrayList = cFileSystem.GetAllFiles(m_DataFolder, "*" & DATAEXTENSION)
        For Each sFoundFile In clsFoundFiles
            g_GamesAvailable.Add(IO.Path.GetFileNameWithoutExtension(sFoundFile))
        Next
    End Sub

    ''' <summary>
    ''' Must run before g_ClearHOF, g_LoadGame or any Reset routine, since all of them use the
    ''' objects made here.
    ''' </summary>
    Public Sub g_Init()
        g_UserOptions = New cUserOptions
        For i As Integer = 0 To g_MaxNumPlayers - 1
            g_Players(i) = New cPlayer(i)
        Next
        For d As Integer = 0 To 2
            For p As Integer = 0 To g_MaxHOFPlayers - 1
                g_HOFPlayers(d, p) = New cPlayer(p)
            Next
        Next
        g_cPokerGame = New cPokerGame
    End Sub

    Public Sub g_ResetPlayersCash()
        Dim p As Integer
        For p = 0 To g_MaxNumPlayers - 1
            ' StartMoney is copied from the options on every reset, so a changed option takes
            ' effect at the next new game.
            g_Players(p).StartMoney = g_UserOptions.StartMoney
            g_Players(p).ResetCash()
        Next
    End Sub

    Public Sub g_ResetPlayersStats()
        Dim p As Integer
        For p = 0 To g_MaxNumPlayers - 1
            g_Players(p).ResetStats()
            g_Players(p).ResetBest()
        Next
    End Sub

    ''' <summary>
    ''' Card graphics follow the screen: the doubled 44x64 deck (2) on a VGA screen, the 22x32 deck
    ''' (1) otherwise. The text deck (0) stays as chosen.
    ''' </summary>
    Public Sub g_RefreshOptions(ByVal bVGA As Boolean)
        If g_UserOptions.Deck <> 0 Then
            g_UserOptions.Deck = IIf(bVGA, 2, 1)
        End If
    End Sub

    Public Sub g_ShowOptions()
        ' Pending messages are handled before the modal dialog takes over the message loop.
        System.Windows.Forms.Application.DoEvents()
        Dim fOptions As New fUserOptions
        fOptions.ShowDialog()
        fOptions.Dispose()
    End Sub

    Public Sub g_ShowInfo(Optional ByVal iStartTab As Integer = 0)
        System.Windows.Forms.Application.DoEvents()
        Dim fInfo As New fInfo
        ' iStartTab picks the fInfo tab, using the values of the Info enum.
        fInfo.TabControl1.SelectedIndex = iStartTab
        fInfo.ShowDialog()
        fInfo.Dispose()
    End Sub

    Public Sub g_SaveHOF()
        Dim d As Integer
        Dim p As Integer
        For d = 0 To 2
            For p = 0 To g_MaxHOFPlayers - 1
                ' Keys follow the pattern HOF{row}_{rank}, the same keys that Main reads back.
                cRegistry.SaveSetting("DalvaRia", "HOF" & d.ToString & "_" & p.ToString, g_HOFPlayers(d, p).ToString)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Ranks by fewest HandsDealt within the row given by player 0's StartMoneyIndex. It returns
    ''' the rank 0 to 9 that the player took, or 999 if the player ranks nowhere. The table is saved
    ''' either way.
    ''' </summary>
    Public Function g_CheckAddToHOF(ByVal Player As cPlayer) As Integer
        Dim iDenom As Integer
        Dim p As Integer
        Dim iRank As Integer
        iRank = 999
        iDenom = g_Players(0).StartMoneyIndex
        For p = 0 To g_MaxHOFPlayers - 1
            Dim clsHOFPlayer As cPlayer = g_HOFPlayers(iDenom, p)
            ' Takes the first rank the player beats. Example: ranks hold 50, 80, 120 hands, and a
            ' player with 90 hands lands at rank 2, where 120 was.
            If Player.HandsDealt < clsHOFPlayer.HandsDealt Then
                Dim i As Integer
                ' 8 is the next-to-last rank while g_MaxHOFPlayers is 10. The copies run from the
                ' bottom up, so each entry moves down one rank before it is overwritten, and the
                ' old rank 9 drops off.
                For i = 8 To p Step -1
                    g_HOFPlayers(iDenom, i + 1).CopyFrom(g_HOFPlayers(iDenom, i))
                Next
                g_HOFPlayers(iDenom, p).CopyFrom(Player)
                iRank = p
                Exit For
            End If
        Next
        g_SaveHOF()
        Return iRank
    End Function

End Module

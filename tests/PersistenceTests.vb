Imports DalvaRia
Imports SolsaRia

''' <summary>Saved games, the Hall of Fame, the games list and the start-up paths that read them.</summary>
Public Class PersistenceTests
    ''' <summary>
    ''' xUnit makes a new instance for every test, so each test starts from NewProgram("Gus"); the
    ''' save-and-load test below expects that name in slot 0.
    ''' </summary>
    Public Sub New()
        NewProgram("Gus")
    End Sub

    ''' <summary>Runs Main until the first form it shows, and returns that form's type name.</summary>
    Private Function FirstFormOfMain() As String
        Dim sFirst As String = Nothing
        OnUi(Sub()
                 ' Main runs on this same thread, so the test regains control only through this 50
                 ' ms timer, whose ticks are handled while Main is running.
                 Dim t As New Timer With {.Interval = 50}
                 AddHandler t.Tick, Sub()
                                        Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault()
                                        If f Is Nothing OrElse sFirst IsNot Nothing Then Return
                                        sFirst = f.GetType().Name
                                        ' Main has to return before the test can go on; setting
                                        ' g_State to CLOSE is the signal used, and an fPoker first
                                        ' has its table's game aborted.
                                        If TypeOf f Is fPoker Then CType(f, fPoker).CTable1.AbortGame()
                                        g_State = GAMESTATE.CLOSE
                                    End Sub
                 t.Start()
                 mCommon.Main()
                 t.Stop()
                 ' Main leaves its last form to the end of the program.
                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                     f.Dispose()
                 Next
             End Sub)
        ' Stays Nothing if no form opened before Main returned.
        Return sFirst
    End Function

    <Fact>
    Public Sub AGameSurvivesItsFileAndDamagedLinesKeepWhatWasRead()
        g_Players(0).Cash = 1500
        g_Players(0).HandsDealt = 12
        g_Players(3).BestHand = "Four 9s"
        g_cStats.SetBiggestPot(99, "Gus")
        g_SaveGame()
        Dim sLines() As String = IO.File.ReadAllText(g_GetFilenameFromName("Gus")).Split(ChrW(10))
        ' Eight LF-separated lines pin the save format, so adding or dropping a saved line changes
        ' this count.
        Assert.Equal(8, sLines.Length)
        ' Starting a different game before loading proves that every value checked below comes
        ' from the file rather than from memory.
        g_NewGame("Other")
        g_LoadGame("Gus")
        Assert.Equal("Gus", g_Players(0).Name)
        Assert.Equal(1500, g_Players(0).Cash)
        Assert.Equal(12, g_Players(0).HandsDealt)
        Assert.Equal("Four 9s", g_Players(3).BestHand)
        Assert.Contains("|99|Gus|", g_cStats.ToString())
        Assert.Equal("Gus", cRegistry.GetSetting("DalvaRia", "PrevGameName", ""))

        Dim p As New cPlayer(2)
        ' The unreadable second field leaves HandsDealt at 0 while the third still fills HandsWon,
        ' and the name keeps the default for index 2.
        p.FromString("750|x|3")
        Assert.Equal(750, p.Cash)
        Assert.Equal(0, p.HandsDealt)
        Assert.Equal(3, p.HandsWon)
        Assert.Equal("Player 3", p.Name)
        ' With only two fields over two lines, loading stops with an IndexOutOfRangeException
        ' instead of returning part of a game.
        IO.File.WriteAllText(g_GetFilenameFromName("Short"), "1|2" & vbLf & "3")
        Assert.Throws(Of IndexOutOfRangeException)(Sub() g_LoadGame("Short"))
    End Sub

    <Fact>
    Public Sub TheHallOfFameRanksByFewestHandsAndShiftsTheRestDown()
        Dim Add = Function(iHands As Integer) As Integer
                      g_Players(0).HandsDealt = iHands
                      Return g_CheckAddToHOF(g_Players(0))
                  End Function
        ' Ranks by fewest hands: 500 lands at slot 0 and 600 at slot 1, then 400 takes slot 0 and
        ' pushes both down one.
        Assert.Equal(0, Add(500))
        Assert.Equal(1, Add(600))
        Assert.Equal(0, Add(400))
        Assert.Equal({400, 500, 600, 9990}, Enumerable.Range(0, 4).Select(Function(i) g_HOFPlayers(1, i).HandsDealt).ToArray())
        ' Three inserts moved the default entries down three slots, so 9990 is now at slot 3 and
        ' 9996 at slot 9.
        Assert.Equal(9996, g_HOFPlayers(1, 9).HandsDealt)
        ' 9999 is worse than every entry, so the call returns 999 rather than a slot index.
        Assert.Equal(999, Add(9999))
        ' Each entry is also stored under a registry key named by row and slot, HOF1_0 here.
        Assert.Equal(g_HOFPlayers(1, 0).ToString(), cRegistry.GetSetting("DalvaRia", "HOF1_0", ""))
        ' The table follows the start money.
        g_Players(0).StartMoney = 500
        Assert.Equal(0, Add(700))
        ' With a start money of 500 the entry goes to row 0, while row 2 keeps its default.
        Assert.Equal(700, g_HOFPlayers(0, 0).HandsDealt)
        Assert.Equal(9990, g_HOFPlayers(2, 0).HandsDealt)
    End Sub

    <Fact>
    Public Sub TheGamesListNamesTheSavedGames()
        g_SaveGame("Hal")
        g_SaveGame("Ida")
        g_GetGamesAvailable()
        Assert.Contains("Hal", g_GamesAvailable.Cast(Of String))
        Assert.Contains("Ida", g_GamesAvailable.Cast(Of String))
        ' Entries are bare game names, without the .DalvaRia file extension.
        Assert.DoesNotContain("Hal.DalvaRia", g_GamesAvailable.Cast(Of String))
    End Sub

    <Fact>
    Public Sub StartUpSkipsTheSplashWhenOffAndQuickStartReopensTheTable()
        g_UserOptions.ShowSplash = False
        g_UserOptions.Save()
        Assert.Equal("fSignIn", FirstFormOfMain())

        g_Players(0).Cash = 1111
        g_SaveGame("Jo")
        ' Game 3 is stored as the selected game, which reopens below as a five-card deal.
        cRegistry.SaveSetting("Players", "SelectedGame", "3")
        ' QuickStart takes -1 as true, so Main goes straight to the table with the saved game.
        g_UserOptions.QuickStart = -1
        g_UserOptions.Save()
        Assert.Equal("fPoker", FirstFormOfMain())
        Assert.Equal("Jo", g_CurGameName)
        Assert.Equal(5, g_cPokerGame.NumCardsToDeal)
        g_UserOptions.ResetToDefaults()
        g_UserOptions.Save()
    End Sub
End Class

Imports DalvaRia
Imports SolsaRia

''' <summary>Plays on the table the way fPoker joins it: the form, its toolbar, menus and keys.</summary>
Public Class TableTests
    Implements IDisposable

    ''' <summary>
    ''' This field holds the form from OpenTable, so Dispose can close it even when a test fails
    ''' partway through.
    ''' </summary>
    Private m_Form As fPoker

    Public Sub New()
        NewProgram()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The table's computer-turn timer outlives the form: stop it before the next test.
        If m_Form IsNot Nothing Then
            OnUi(Sub()
                     ' The game is aborted before the form is disposed, so no timer tick reaches a
                     ' table that has been torn down.
                     m_Form.CTable1.AbortGame()
                     m_Form.Dispose()
                 End Sub)
        End If
    End Sub

    Private Function OpenTable() As cTable
        m_Form = New fPoker
        m_Form.Show()
        Return m_Form.CTable1
    End Function

    Private Function TurnPanel(ByVal t As cTable) As cTurnPanel
        Return CType(Field(t, "m_cTurnPanel"), cTurnPanel)
    End Function

    Private Function Results(ByVal t As cTable) As ucResults
        Return CType(Field(t, "m_ucResults"), ucResults)
    End Function

    Private Function HumansTurn(ByVal t As cTable) As Boolean
        Return TurnPanel(t).IsHuman AndAlso TurnPanel(t).Visible
    End Function

    ''' <summary>What the human must put in to call.</summary>
    Private Function Owed(ByVal t As cTable) As Integer
        ' For example, with a current bet of 3 when the human has put in 1, the human owes 2.
        Return CInt(Field(t, "m_CurBet")) - CType(Field(t, "m_Bets"), Integer())(0)
    End Function

    Private Function TotalCash() As Integer
        Return g_Players.Sum(Function(p) p.Cash)
    End Function

    ''' <summary>Checks or calls on every turn of the human until the showdown.</summary>
    Private Sub CallDown(ByVal t As cTable)
        Do Until Results(t).Visible
            ' Pump waits for the table's timers to bring either the human's turn or the showdown.
            ' If neither comes, the assert stops the loop instead of letting it spin forever.
            Assert.True(Pump(Function() HumansTurn(t) OrElse Results(t).Visible), "no turn came")
            ' Button A checks when nothing is owed and calls otherwise, so the human never raises
            ' or folds.
            If HumansTurn(t) Then TurnPanel(t).btnA.PerformClick()
        Loop
    End Sub

    <Fact>
    Public Sub MainMenuPlaysTheChosenVariantAndRemembersIt()
        OnUi(Sub()
                 For iGame As Integer = 0 To 3
                     Using f As New fMain
                         f.Show()
                         f.ListBox1.SelectedIndex = iGame
                         Assert.NotEqual("", f.TextBox1.Text)
                         ' The state is reset before each Play, because each pick sets PLAYING and
                         ' the next pick starts from the menu.
                         g_State = GAMESTATE.MAIN
                         f.btnPlay.PerformClick()
                     End Using
                     Assert.Equal(GAMESTATE.PLAYING, g_State)
                     Assert.Equal(iGame.ToString, cRegistry.GetSetting("Players", "SelectedGame", ""))
                     ' Only the fourth variant deals five cards, and the second and third have one
                     ' and two wild cards.
                     Assert.Equal(If(iGame = 3, 5, 7), g_cPokerGame.NumCardsToDeal)
                     Assert.Equal(If(iGame = 1, 1, If(iGame = 2, 2, 0)), g_cPokerGame.NumWildCards)
                 Next
                 Using f As New fMain
                     f.Show()
                     ' A new main menu selects the last game played, which was 3, as read back
                     ' from the registry.
                     Assert.Equal(3, f.ListBox1.SelectedIndex)
                     f.btnExit.PerformClick()
                 End Using
                 Assert.Equal(GAMESTATE.CLOSE, g_State)
             End Sub)
    End Sub

    <Fact>
    Public Sub AHandIsPlayedToTheShowdownAndThePotPaidLessTheRake()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 Dim hands() As cHand = CType(Field(t, "m_Hands"), cHand())
                 ' Antes are in: seven players paid one each.
                 Assert.Equal(7, CType(Field(t, "m_Pots"), Integer())(0))
                 Assert.True(hands.All(Function(h) h.CardsDealt = 3))
                 CallDown(t)
                 ' No money is made or lost: the seven starting stakes of 1000 equal the cash at
                 ' the end plus the rake.
                 Assert.Equal(7 * 1000, TotalCash() + g_cStats.TotalRake)
                 ' Every player who stayed in has received all seven cards by the showdown.
                 Assert.True(hands.Where(Function(h) Not h.Folded).All(Function(h) h.CardsDealt = 7))
                 Dim lbl As Label = Results(t).Label1
                 Assert.Matches("wins|tie", lbl.Text)
                 Assert.Equal(1, g_Players(0).HandsDealt)
             End Sub)
    End Sub

    <Fact>
    Public Sub DownCardsShowOnlyToTheHuman()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 Dim hands() As cHand = CType(Field(t, "m_Hands"), cHand())
                 For Each iSeat As Integer In {0, 1}
                     ' The bitmap is 20 pixels wide, enough for the pixels sampled just inside a
                     ' card's top-left corner.
                     Using bmp As New Bitmap(20, 140)
                         hands(iSeat).DrawToBitmap(bmp, New Rectangle(0, 0, 20, 140))
                         Dim r As Rectangle = hands(iSeat).Cards(0).Rect
                         Dim c As Color = bmp.GetPixel(r.X + 2, r.Y + 2)
                         ' The human's first card is drawn face up on white, while the opponent's
                         ' is drawn as a green back.
                         Assert.Equal(If(iSeat = 0, Color.White, Color.LightGreen).ToArgb(), c.ToArgb())
                         ' The third card is dealt face up and drawn as text on white.
                         r = hands(iSeat).Cards(2).Rect
                         Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(r.X + 1, r.Y + 1).ToArgb())
                     End Using
                 Next
             End Sub)
    End Sub

    <Fact>
    Public Sub RaisesAddTheChosenAmountAndStopAfterThree()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 Assert.True(Pump(Function() HumansTurn(t)))
                 Dim iCash As Integer = g_Players(0).Cash
                 Dim iOwed As Integer = Owed(t)
                 ' A pick from the amounts menu (its third item reads "3") puts in the call plus 3.
                 CallPrivate(t, "MenuItemClick", New MenuItem("3"), EventArgs.Empty)
                 Assert.Equal(iCash - iOwed - 3, g_Players(0).Cash)

                 ' After three raises a raise key only calls.
                 Assert.True(Pump(Function() HumansTurn(t) OrElse Results(t).Visible))
                 ' If the hand ends before the human has another turn, there is nothing left to
                 ' check.
                 If Results(t).Visible Then Exit Sub
                 SetField(t, "m_NumRaises", 3)
                 iCash = g_Players(0).Cash
                 iOwed = Owed(t)
                 t.HardwareButton(5)
                 ' With the raise count at 3, the raise key puts in only what is owed.
                 Assert.Equal(iCash - iOwed, g_Players(0).Cash)
             End Sub)
    End Sub

    <Fact>
    Public Sub ApplicationKeysReachTheTable()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 Assert.True(Pump(Function() HumansTurn(t)))
                 Dim iCash As Integer = g_Players(0).Cash
                 ' The device's fourth application key (code 4) raises one ante on top of the call.
                 SetField(t, "m_NumRaises", 0)
                 Dim iOwed As Integer = Owed(t)
                 CallPrivate(m_Form, "fPoker_KeyDown", m_Form, New KeyEventArgs(Keys.D Or Keys.F17))
                 Assert.Equal(iCash - iOwed - g_cPokerGame.Ante, g_Players(0).Cash)
                 ' Between hands, the action key (code 3) deals the next hand.
                 CallDown(t)
                 Dim iDealt As Integer = g_Players(0).HandsDealt
                 ' The next deal adds one to the human's count of hands dealt.
                 CallPrivate(m_Form, "fPoker_KeyDown", m_Form, New KeyEventArgs(Keys.C Or Keys.F17))
                 Assert.Equal(iDealt + 1, g_Players(0).HandsDealt)
             End Sub)
    End Sub

    <Fact>
    Public Sub EnterDealsAndDoubleDoublesTheAnteUpToTheCap()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 CallDown(t)
                 Dim iDealt As Integer = g_Players(0).HandsDealt
                 ' Enter takes Double when the human won, else Deal.
                 Dim bWon As Boolean = Results(t).btnSpecial.Visible
                 CallPrivate(m_Form, "fPoker_KeyDown", m_Form, New KeyEventArgs(Keys.Enter))
                 Assert.Equal(iDealt + 1, g_Players(0).HandsDealt)
                 ' After a win the ante doubles from 1 to 2; after a loss it stays at 1.
                 Assert.Equal(If(bWon, 2, 1), g_cPokerGame.Ante)

                 CallDown(t)
                 ' Doubling 96 would give 192, so the ante is held at the cap of 128 and a dialog
                 ' says so.
                 g_cPokerGame.Ante = 96
                 Results(t).btnSpecial.Visible = True
                 Using d As New DialogAnswerer(DialogResult.OK)
                     Results(t).ClickDeal(True)
                     Assert.Contains(d.Seen, Function(s) s.Contains("maximum of 128"))
                 End Using
                 Assert.Equal(128, g_cPokerGame.Ante)
                 ' The stats record the capped ante of 128 as the highest ante.
                 Assert.Equal(128, CInt(Field(g_cStats, "m_MaxAnte")))
             End Sub)
    End Sub

    <Fact>
    Public Sub TheHumanLeftAloneWinsAndEntersTheHallOfFame()
        OnUi(Sub()
                 For p As Integer = 1 To 6
                     ' Each opponent starts at 50, which counts as out, so the human is left alone
                     ' as soon as the table opens.
                     g_Players(p).Cash = 50
                 Next
                 g_State = GAMESTATE.PLAYING
                 ' The dialogs that come up are answered OK and collected, so the test can check
                 ' their text.
                 Using d As New DialogAnswerer(DialogResult.OK)
                     OpenTable()
                     Assert.True(Pump(Function() g_State = GAMESTATE.MAIN))
                     Assert.Contains(d.Seen, Function(s) s.Contains("Hall of Fame, at rank #1"))
                 End Using
                 Assert.Equal("Tester", g_HOFPlayers(1, 0).Name)
                 Assert.Equal("PokPlayer", g_HOFPlayers(1, 1).Name)
                 ' Once the game is won and the program goes back to the menu, every player's cash
                 ' is back to 1000.
                 Assert.True(g_Players.All(Function(p) p.Cash = 1000))
             End Sub)
    End Sub

    <Fact>
    Public Sub AnOutHumanLosesAndGoesBackToTheMenu()
        OnUi(Sub()
                 ' At 50 the human is out as soon as the table opens, which sends the program back
                 ' to the menu.
                 g_Players(0).Cash = 50
                 g_UserOptions.FoldSkip = True
                 g_State = GAMESTATE.PLAYING
                 Using d As New DialogAnswerer(DialogResult.OK)
                     OpenTable()
                     Assert.True(Pump(Function() g_State = GAMESTATE.MAIN))
                     Assert.Contains(d.Seen, Function(s) s.Contains("You are out!"))
                 End Using
                 ' The human's cash is reset to 1000 once the program is back at the menu.
                 Assert.Equal(1000, g_Players(0).Cash)
             End Sub)
    End Sub

    <Fact>
    Public Sub AHandWithNoOneElseInEndsAtOnce()
        ' On a friendly table, cash from 50 to 99 is out without a loan.
        g_UserOptions.TableType = cUserOptions.eTABLETYPE.FRIENDLY
        For p As Integer = 1 To 6
            g_Players(p).Cash = 80
        Next
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 ' With no opponent left in, the results show up when the table opens and no turn
                 ' is offered.
                 Assert.True(Results(t).Visible)
                 Assert.False(TurnPanel(t).Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub QuitDuringAHandAsksFirstAndGivesThePotBack()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 Assert.True(Pump(Function() HumansTurn(t)))
                 g_State = GAMESTATE.PLAYING
                 Using d As New DialogAnswerer(DialogResult.No)
                     ' Answering No to the quit prompt shows exactly one dialog and leaves the
                     ' game running.
                     CallPrivate(m_Form, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.QUIT)
                     Assert.Single(d.Seen)
                 End Using
                 Assert.Equal(GAMESTATE.PLAYING, g_State)
                 Using d As New DialogAnswerer(DialogResult.Yes)
                     CallPrivate(m_Form, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.QUIT)
                 End Using
                 Assert.Equal(GAMESTATE.MAIN, g_State)
                 ' Quitting in the middle of a hand takes no rake, so the total cash is back to
                 ' all of the stakes.
                 Assert.Equal(7 * 1000, TotalCash())
             End Sub)
    End Sub

    <Fact>
    Public Sub TheWatchMenuSetsSpeedFoldingAndHints()
        OnUi(Sub()
                 Dim t As cTable = OpenTable()
                 m_Form.mnuSpeedSlow.PerformClick()
                 ' The slow setting is a speed of 1.5.
                 Assert.Equal(1.5, g_UserOptions.Speed)
                 m_Form.mnuSkipOnFold.PerformClick()
                 Assert.True(g_UserOptions.FoldSkip)
                 m_Form.mnuQuickOnFold.PerformClick()
                 ' The quick-on-fold item turns its setting off, so that setting was on before the
                 ' click.
                 Assert.False(g_UserOptions.FoldSpeed)
                 ' The fastest speed makes Pump return sooner before the hint is read.
                 m_Form.mnuSpeedZippy.PerformClick()
                 m_Form.mnuShowHint.PerformClick()
                 Assert.True(Pump(Function() HumansTurn(t)))
                 ' The hint shows the action the computer would take, in braces.
                 TurnPanel(t).btnA.PerformClick()
                 Assert.True(Pump(Function() HumansTurn(t) OrElse Results(t).Visible))
                 ' If the hand ends first, no prompt shows and the pattern is not checked.
                 If HumansTurn(t) Then
                     Assert.Matches("\{(Check|Fold|Call \d+|Bet \d+|Raise \d+)\}", CType(Field(t, "m_PromptLabel"), Label).Text)
                 End If
             End Sub)
    End Sub

    <Fact>
    Public Sub TheCheatMenuIsOnlyForItsPlayer()
        OnUi(Sub()
                 OpenTable()
                 ' A table opened without the argument has no menu.
                 Assert.Null(m_Form.Menu)
                 ' The first form is disposed before the program restarts with an argument, so a
                 ' second table can be opened.
                 Dispose()
                 NewProgram("WelnoRel88")
                 Dim t As cTable = OpenTable()
                 Assert.NotNull(m_Form.Menu)
                 ' Each cheat item toggles its setting, so a second click turns show-all-cards off
                 ' again.
                 m_Form.mnuCheatShowAllCards.PerformClick()
                 Assert.True(g_CheatShowAllCards)
                 m_Form.mnuCheatShowAllCards.PerformClick()
                 m_Form.mnuCheatShowHandValues.PerformClick()
                 Assert.True(t.Cheat_ShowHandValues)
                 Using d As New DialogAnswerer(DialogResult.OK)
                     m_Form.mnuCheatDisplayCurrentHands.PerformClick()
                     ' The dialog lists one line with a colon for each of the seven seats.
                     Assert.Equal(7, d.Seen.Single().Split(ChrW(10)).Count(Function(s) s.Contains(":")))
                 End Using
                 m_Form.mnuWin.PerformClick()
                 ' The win item leaves every opponent at 80.
                 Assert.True(g_Players.Skip(1).All(Function(p) p.Cash = 80))
             End Sub)
    End Sub
End Class

Imports DalvaRia
Imports SolsaRia

''' <summary>Splash, sign-in, main menu toolbar, options, info and new game, as mCommon joins them.</summary>
Public Class SignInTests
    ''' <summary>
    ''' Each test starts from NewProgram() with no player name given.
    ''' </summary>
    Public Sub New()
        NewProgram()
    End Sub

    <Fact>
    Public Sub TheSplashGrowsItsLoadingTextAndADoubleClickSkipsIt()
        OnUi(Sub()
                 Using f As New fSplash
                     f.Show()
                     ' The label is read through its private field so that its entry 3 text can be
                     ' checked after the ticks.
                     Dim lp As cLabelPic = CType(Field(f, "CLabelWelnoRel1"), cLabelPic)
                     CallPrivate(f, "m_Timer_Tick", Nothing, EventArgs.Empty)
                     CallPrivate(f, "m_Timer_Tick", Nothing, EventArgs.Empty)
                     ' Two ticks leave two dots after Loading, so the text grows by one dot per
                     ' tick.
                     Assert.Equal("Loading . . ", lp.WelnoRelText(3))
                     ' The state is set to SPLASH first, so the check below shows that the
                     ' double-click itself moved it on to SIGNIN.
                     g_State = GAMESTATE.SPLASH
                     CallPrivate(f, "fSplash_DoubleClick", Nothing, EventArgs.Empty)
                     Assert.Equal(GAMESTATE.SIGNIN, g_State)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub NewCreatesAndSavesAPlayer()
        OnUi(Sub()
                 Using f As New fSignIn
                     f.Show()
                     ' New stays disabled while the name box is empty.
                     Assert.False(f.btnNew.Enabled)
                     f.TextBox1.Text = "b"
                     f.TextBox1.Text &= "ob"
                     ' The box capitalises the first letter as it is typed, so b followed by ob
                     ' becomes Bob.
                     Assert.Equal("Bob", f.TextBox1.Text)
                     Assert.True(f.btnNew.Enabled)
                     f.btnNew.PerformClick()
                 End Using
             End Sub)
        ' Creating the player moves the program to the main menu and writes a save file under that
        ' name.
        Assert.Equal(GAMESTATE.MAIN, g_State)
        Assert.True(IO.File.Exists(g_GetFilenameFromName("Bob")))
        Assert.Equal("Bob", g_Players(0).Name)
    End Sub

    <Fact>
    Public Sub SignInLoadsTheSelectedPlayerAndPreselectsItNextTime()
        g_NewGame("Cleo")
        ' Cleo gets a distinct cash value so that the later check proves her file, and not Dan's,
        ' was loaded.
        g_Players(0).Cash = 1234
        g_SaveGame()
        g_NewGame("Dan")
        g_SaveGame()
        OnUi(Sub()
                 Using f As New fSignIn
                     f.Show()
                     f.ListBox1.SelectedItem = "Cleo"
                     f.btnSelect.PerformClick()
                 End Using
                 ' Select has loaded Cleo's game and made it the current one.
                 Assert.Equal(1234, g_Players(0).Cash)
                 Assert.Equal("Cleo", g_CurGameName)
                 Using f As New fSignIn
                     f.Show()
                     ' A fresh sign-in form preselects the game signed into last.
                     Assert.Equal("Cleo", f.ListBox1.SelectedItem)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub RenameAndDeleteChangeTheSavedGames()
        g_NewGame("Bob")
        g_SaveGame()
        ' Bob's file text is kept so the failed rename below can be shown to leave it untouched.
        Dim sBob As String = IO.File.ReadAllText(g_GetFilenameFromName("Bob"))
        g_NewGame("Eve")
        g_SaveGame()
        OnUi(Sub()
                 Using f As New fSignIn
                     f.Show()
                     f.ListBox1.SelectedItem = "Eve"
                     ' The rename dialog is answered OK after its single text box is set to Eva.
                     Using d As New DialogAnswerer(DialogResult.OK) With {.OnDialog = Sub(dlg) dlg.Controls.OfType(Of TextBox).Single().Text = "Eva"}
                         f.mnuRename.PerformClick()
                     End Using
                     ' Rename moves the save to the new name and updates the list.
                     Assert.False(IO.File.Exists(g_GetFilenameFromName("Eve")))
                     Assert.Contains("Eva", f.ListBox1.Items.Cast(Of String))
                     ' An empty name does nothing.
                     f.ListBox1.SelectedItem = "Eva"
                     ' Cancelling leaves the file under its current name.
                     Using d As New DialogAnswerer(DialogResult.Cancel)
                         f.mnuRename.PerformClick()
                     End Using
                     Assert.True(IO.File.Exists(g_GetFilenameFromName("Eva")))
                     ' Another player's name is refused, and that player's game stays as it was.
                     Using d As New DialogAnswerer(DialogResult.OK) With {.OnDialog = Sub(dlg) dlg.Controls.OfType(Of TextBox).ToList().ForEach(Sub(tb) tb.Text = "Bob")}
                         ' Every text box gets Bob, a name that is already saved, and the refusal
                         ' shows as a Could not rename! message.
                         f.mnuRename.PerformClick()
                         Assert.Contains(d.Seen, Function(s) s.Contains("Could not rename!"))
                     End Using
                     Assert.True(IO.File.Exists(g_GetFilenameFromName("Eva")))
                     ' Bob's save is exactly what it was before the attempt.
                     Assert.Equal(sBob, IO.File.ReadAllText(g_GetFilenameFromName("Bob")))
                     f.ListBox1.SelectedItem = "Eva"
                     ' Delete asks twice; No to either keeps the game.
                     Using d As New DialogAnswerer(DialogResult.No)
                         f.mnuDelete.PerformClick()
                         ' The first No ends it after a single question.
                         Assert.Single(d.Seen)
                     End Using
                     Assert.True(IO.File.Exists(g_GetFilenameFromName("Eva")))
                     Using d As New DialogAnswerer(DialogResult.Yes)
                         f.mnuDelete.PerformClick()
                         ' Yes to both questions shows two dialogs and removes the file.
                         Assert.Equal(2, d.Seen.Count)
                     End Using
                     Assert.False(IO.File.Exists(g_GetFilenameFromName("Eva")))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheSignInToolbarShowsHelpOptionsAndQuits()
        OnUi(Sub()
                 Using f As New fSignIn
                     f.Show()
                     Dim sPages() As String = Nothing
                     ' The pages are captured from the help form's private array; each Seen entry
                     ' starts with the form type, a colon and the title.
                     Using d As New DialogAnswerer(DialogResult.OK) With {.OnDialog = Sub(dlg) If TypeOf dlg Is fHelpPages Then sPages = CType(Field(dlg, "m_sPagesArray"), String())}
                         CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.INFO)
                         CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.OPTIONS)
                         Assert.StartsWith("fHelpPages:Sign-In Help", d.Seen(0))
                         Assert.StartsWith("fUserOptions:Options", d.Seen(1))
                     End Using
                     ' Sign-in help is a single page, the SignInHelpHTML resource.
                     Assert.Equal({DalvaRia.My.Resources.SignInHelpHTML}, sPages)
                     Assert.Contains("Sign-In", sPages(0))
                     ' QUIT sets the close state while the form is still open.
                     CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.QUIT)
                     Assert.Equal(GAMESTATE.CLOSE, g_State)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub HelpPagesTurnWithPrevAndNextAndOnePageCloses()
        OnUi(Sub()
                 Using f As New fHelpPages
                     ' MenuItem2 steps forward and MenuItem1 steps back; the three pages run from
                     ' index 0 to 2.
                     f.Init("Help", {"<p>1</p>", "<p>2</p>", "<p>3</p>"})
                     f.Show()
                     f.MenuItem2.PerformClick()
                     f.MenuItem2.PerformClick()
                     f.MenuItem2.PerformClick()
                     ' Three forward clicks from page 0 stop at the last page, 2, instead of
                     ' running past it.
                     Assert.Equal(2, CInt(Field(f, "m_iCurPage")))
                     f.MenuItem1.PerformClick()
                     ' One back click returns to page 1.
                     Assert.Equal(1, CInt(Field(f, "m_iCurPage")))
                 End Using
                 Using f As New fHelpPages
                     f.Init("Help", {"<p>1</p>"})
                     f.Show()
                     ' With one page the forward item is blank and the back item closes the form.
                     Assert.Equal("", f.MenuItem2.Text)
                     f.MenuItem1.PerformClick()
                     Assert.False(f.Visible)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub NewGameFromTheMainMenuResetsWithTheChosenStartMoneyAndPlayers()
        ' Nonzero hands and an odd cash value make the reset visible.
        g_Players(0).Cash = 50
        g_Players(0).HandsDealt = 9
        OnUi(Sub()
                 Using f As New fMain
                     f.Show()
                     Using d As New DialogAnswerer(DialogResult.No)
                         CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.NEWGAME)
                     End Using
                     ' Answering No to the new-game question leaves the player as it was.
                     Assert.Equal(50, g_Players(0).Cash)
                     ' Picks a start money of 2000 and four players in the new-game dialog's
                     ' option panel, which holds one combo box and one up-down.
                     Dim chooser As Action(Of Form) = Sub(dlg)
                                                          If TypeOf dlg Is fNewGame Then
                                                              CType(dlg, fNewGame).CUserOptionsNewGame.Controls.OfType(Of ComboBox).Single().SelectedItem = "2000"
                                                              CType(dlg, fNewGame).CUserOptionsNewGame.Controls.OfType(Of NumericUpDown).Single().Value = 4
                                                          End If
                                                      End Sub
                     Using d As New DialogAnswerer(DialogResult.Yes) With {.OnDialog = chooser}
                         CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.NEWGAME)
                     End Using
                 End Using
             End Sub)
        ' The chosen start money becomes the option, the player's cash and the stored setting;
        ' hands go back to 0 and play starts.
        Assert.Equal(2000, g_UserOptions.StartMoney)
        Assert.Equal(2000, g_Players(0).Cash)
        Assert.Equal(0, g_Players(0).HandsDealt)
        Assert.Equal(GAMESTATE.PLAYING, g_State)
        Assert.Equal("2000", cRegistry.GetSetting("DalvaRia", "StartMoney", ""))
        Assert.Equal("4", cRegistry.GetSetting("DalvaRia", "NumPlayers", ""))
        ' The table that mCommon opens next seats four.
        OnUi(Sub()
                 Using f As New fPoker
                     f.Show()
                     ' The table's hand array has one entry per seat, four here.
                     Assert.Equal(4, CType(Field(f.CTable1, "m_Hands"), cHand()).Length)
                     f.CTable1.AbortGame()
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub OptionsAreShownSavedOnCloseAndResetByDefaults()
        ' Deck is changed only in memory; the read-back below shows 0 was stored on close, and the
        ' defaults store 1 later.
        g_UserOptions.Deck = 1
        OnUi(Sub()
                 Using f As New fUserOptions
                     f.Show()
                     ' The boxes are taken in their order in the user-interface panel, so indexes
                     ' 0, 1 and 6 depend on that order: box 0 reads back as ShowSplash, box 1 as
                     ' the speed.
                     Dim boxes As List(Of ComboBox) = f.CUserOptionsUserInterface.Controls.OfType(Of ComboBox).ToList()
                     Assert.Equal("True", boxes(0).Text)
                     Assert.Equal("Zippy", boxes(1).Text)
                     boxes(0).SelectedItem = "False"
                     boxes(1).SelectedItem = "Slow"
                     boxes(6).SelectedItem = "False"
                     ' Closing the form stores its choices, which a new cUserOptions then reads.
                     f.Close()
                 End Using
             End Sub)
        Dim saved As New cUserOptions
        Assert.Equal(0, saved.Deck)
        Assert.Equal("Slow", saved.sSpeed)
        Assert.False(saved.ShowSplash)
        OnUi(Sub()
                 Using f As New fUserOptions
                     f.Show()
                     Using d As New DialogAnswerer(DialogResult.Yes)
                         ' Yes to the defaults question resets the form's values, putting AI Speed
                         ' back to Medium, and closing the form stores them.
                         f.btnOptionDefaults.PerformClick()
                     End Using
                     Assert.Equal("Medium", f.CUserOptionsUserInterface.GetValueString("AI Speed"))
                     f.Close()
                 End Using
             End Sub)
        Assert.Equal("Medium", New cUserOptions().sSpeed)
        Assert.Equal(1, New cUserOptions().Deck)
    End Sub

    <Fact>
    Public Sub InfoShowsStandingsResetsRowsGraphsAboutAndClearsTheHallOfFame()
        ' Distinct cash values for seats 2 and 3 show that the reset below touches only the
        ' selected row.
        g_Players(2).Cash = 77
        g_Players(3).Cash = 88
        g_HOFPlayers(1, 0).Name = "Star"
        OnUi(Sub()
                 Using f As New fInfo
                     f.Show()
                     ' There are seven standings rows, and row 2 shows seat 2's cash in its second
                     ' column.
                     Assert.Equal(7, f.lvStandings.Items.Count)
                     Assert.Equal("77", f.lvStandings.Items(2).SubItems(1).Text)
                     ' The first 14 characters of the about text are the hands-played caption.
                     Assert.Equal("Hands played: ", CType(Field(f.UcAbout1, "lblExtra"), Label).Text.Substring(0, 14))
                     Assert.Equal("DalvaRia", CType(Field(f.UcAbout1, "lblTitle"), Label).Text)
                     f.lvStandings.Items(2).Selected = True
                     f.mnuResetCash.PerformClick()
                     ' Reset cash gives the selected seat 1000 and leaves seat 3 alone.
                     Assert.Equal(1000, g_Players(2).Cash)
                     Assert.Equal(88, g_Players(3).Cash)
                     ' No graph covers the caption of another.
                     Dim bCovered As Boolean = True
                     ' bCovered starts True, so the check fails if the graphs dialog never opens;
                     ' each label's rectangle is cut 3 pixels short at the bottom so that a graph
                     ' which only touches a caption does not count.
                     Using d As New DialogAnswerer(DialogResult.OK) With {.OnDialog = Sub(dlg) bCovered = dlg.Controls.OfType(Of Label).Any(Function(l) dlg.Controls.OfType(Of ucGraph).Any(Function(g) g.Bounds.IntersectsWith(New Rectangle(l.Left, l.Top, l.Width, l.Height - 3))))}
                         f.btnGraphs.PerformClick()
                         Assert.StartsWith("fGraphs:", d.Seen.Single())
                     End Using
                     Assert.False(bCovered)
                     f.TabControl1.SelectedTab = f.tbHOF
                     ' The first Hall of Fame row shows the name set on g_HOFPlayers(1, 0) above.
                     Assert.Equal("Star", f.lvHOF.Items(0).Text)
                     Using d As New DialogAnswerer(DialogResult.No)
                         f.btnClearHOF.PerformClick()
                     End Using
                     ' No to the first question keeps the Hall of Fame.
                     Assert.Equal("Star", g_HOFPlayers(1, 0).Name)
                     Using d As New DialogAnswerer(DialogResult.Yes)
                         f.btnClearHOF.PerformClick()
                         ' Clearing asks twice; after two Yes answers the first row holds the
                         ' default name PokPlayer.
                         Assert.Equal(2, d.Seen.Count)
                     End Using
                     Assert.Equal("PokPlayer", f.lvHOF.Items(0).Text)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheMainMenuToolbarOpensInfoAndOptionsGoesBackToSignInAndQuits()
        OnUi(Sub()
                 Using f As New fMain
                     f.Show()
                     Using d As New DialogAnswerer(DialogResult.OK)
                         CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.INFO)
                         CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.OPTIONS)
                         ' INFO and OPTIONS each open exactly one dialog, in that order; only the
                         ' type name before the colon in each Seen entry is compared.
                         Assert.Equal({"fInfo", "fUserOptions"}, d.Seen.Select(Function(s) s.Split(":"c)(0)).ToArray())
                     End Using
                     ' Each click is checked by the state it leaves in g_State.
                     CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.SIGNIN)
                     Assert.Equal(GAMESTATE.SIGNIN, g_State)
                     CallPrivate(f, "m_CILToolbar_UserClick", cILToolbar.USERCLICKENUM.QUIT)
                     Assert.Equal(GAMESTATE.CLOSE, g_State)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheMainMenuToolbarLiesBelowTheFormsControls()
        OnUi(Sub()
                 Using f As New fMain
                     f.Show()
                     ' The toolbar is held in a private field, so it is read through Field.
                     Dim tb As cILToolbar = CType(Field(f, "m_CILToolbar"), cILToolbar)
                     Assert.Equal(DockStyle.Bottom, tb.Dock)
                     For Each c As Control In f.Controls
                         ' Every other control must stay clear of the bottom-docked toolbar, and
                         ' the message names the control that overlaps.
                         If c IsNot tb Then Assert.False(c.Bounds.IntersectsWith(tb.Bounds), c.Name & " lies under the toolbar")
                     Next
                 End Using
             End Sub)
    End Sub
End Class

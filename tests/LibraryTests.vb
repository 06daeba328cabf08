Imports System.IO
Imports SolsaRia

''' <summary>The SolsaRia library as any caller uses it.</summary>
Public Class LibraryTests
    Implements IDisposable
    ''' <summary>
    ''' A fresh folder name for each instance, made unique by a GUID written without hyphens.
    ''' </summary>
    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "solsaria-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' xUnit makes a new instance for each test, so each test starts with an empty folder of
        ' its own.
        Directory.CreateDirectory(m_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removed with everything in it once the test ends, including the tree cache written
        ' below.
        Directory.Delete(m_Dir, True)
    End Sub

    <Fact>
    Public Sub TcpMessagesGoRoundTripOverLoopback()
        ' The PC address is read back from the setting saved under "SolsaRia" and "PCIPAddress".
        cRegistry.SaveSetting("SolsaRia", "PCIPAddress", "127.0.0.1")
        Assert.Equal("127.0.0.1", cTCPMessaging.GetPCIPAddress())
        Assert.True(cTCPMessaging.TestIPAddress(cTCPMessaging.GetMyIPAddress()))
        Assert.False(cTCPMessaging.TestIPAddress("not.an.address"))
        ' Everything that shows forms or dialogs runs through OnUi, so the DialogAnswerer timers
        ' below tick inside the modal loops of that same thread.
        OnUi(Sub()
                 Dim tcp As New cTCPMessaging
                 Dim sGot As String = Nothing
                 AddHandler tcp.MessageReceived, Sub(s) sGot = s
                 ' The instance listens on port 13021; the held client below connects to that port
                 ' directly.
                 tcp.Init("127.0.0.1", 13021)
                 Assert.True(tcp.SendMessage("Hello", "127.0.0.1"))
                 ' cTCPMessaging looks once a second: the wait is Pump's usual one, for a busy machine.
                 Assert.True(Pump(Function() sGot IsNot Nothing))
                 Assert.Equal("Hello", sGot)
                 ' A peer that sends and keeps the connection open: the read gives up, and says so,
                 ' instead of holding the program (the peer lets go after 15 s in any case).
                 Using d As New DialogAnswerer(DialogResult.OK), held As New Net.Sockets.TcpClient("127.0.0.1", 13021)
                     held.GetStream().Write({72, 105}, 0, 2)
                     ' Closes the peer after 15 s without blocking; the Pump below waits at most
                     ' 10 s for the IOException dialog, so the failure has to come from the read
                     ' giving up first.
                     Threading.Tasks.Task.Delay(15000).ContinueWith(Sub(x) held.Close())
                     Assert.True(Pump(Function() d.Seen.Any(Function(s) s.Contains("IOException")), 10000))
                 End Using
                 ' The two stray bytes never became a message, so the last one received is still
                 ' "Hello".
                 Assert.Equal("Hello", sGot)
                 tcp.Close()
                 ' Nothing listens now: the send fails and says why.
                 Using d As New DialogAnswerer(DialogResult.OK)
                     ' With the listener closed, the send returns False and shows a
                     ' SocketException; an unparsable address also returns False, with a
                     ' FormatException instead.
                     Assert.False(tcp.SendMessage("Lost", "127.0.0.1"))
                     Assert.Contains(d.Seen, Function(s) s.Contains("SocketException"))
                     Assert.False(tcp.SendMessage("Lost", "not.an.address"))
                     Assert.Contains(d.Seen, Function(s) s.Contains("FormatException"))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub IrDACommandsReachTheReceiverWithALengthPrefix()
        Dim sender As New cIrDA
        ' Init runs before any service listens, so discovery finds nothing: AvailableList is
        ' Nothing rather than an empty list, and a send to an unknown name returns "Failed".
        sender.Init()
        Assert.Null(sender.AvailableList)
        Assert.Equal("Failed", sender.SendCommand("Hi", "nobody"))

        ' The frame: a 4-byte length, then the UTF-8 text and a trailing zero.
        Dim raw As New System.Net.Sockets.IrDAListener("raw")
        ' Starting a listener adds "raw" to the names discovery reports, so the same sender now
        ' lists one device without a new Init.
        raw.Start()
        Assert.Equal(1, sender.AvailableList.Count)
        ' Each entry ends with the name, the character set and the hints, both 0 for these
        ' devices.
        Assert.EndsWith(": raw 0 0", CStr(sender.AvailableList(0)))
        Assert.Equal("OK", sender.SendCommand("Hi", "raw"))
        ' Seven bytes for "Hi": the length 2 as 2, 0, 0, 0, then the letters 72 and 105, then the
        ' trailing 0.
        Dim b(6) As Byte
        Dim s As Stream = raw.AcceptIrDAClient().GetStream()
        Dim n As Integer = 0
        ' Read may return fewer bytes than asked, so the loop keeps reading at offset n until all
        ' seven are in.
        Do While n < 7
            n += s.Read(b, n, 7 - n)
        Loop
        ' The sender closes its connection after each command.
        s.ReadTimeout = 5000
        ' A read of 0 means the far end has closed; the timeout makes a connection left open fail
        ' the test instead of hanging it.
        Assert.Equal(0, s.Read(b, 0, 1))
        ' A command longer than the receiver takes fails instead of throwing.
        Assert.Equal("Failed", sender.SendCommand(New String("x"c, 5000), "raw"))
        ' Stopping takes "raw" off the discovery list, so the wait below for a non-empty list
        ' passes only once the receiver's own service is listening.
        raw.Stop()
        Assert.Equal({2, 0, 0, 0, AscW("H"c), AscW("i"c), 0}, b.Select(Function(x) CInt(x)).ToArray())

        OnUi(Sub()
                 Dim receiver As New cIrDA
                 receiver.StartReceiverThread("sync")
                 ' Waiting for a non-empty list makes sure the receiver is listening before the
                 ' first send.
                 Assert.True(Pump(Function() sender.AvailableList IsNot Nothing, 5000))
                 Using d As New DialogAnswerer(DialogResult.OK)
                     ' Letters of two UTF-8 bytes each: the length prefix counts bytes.
                     Assert.Equal("OK", sender.SendCommand("Deal: Grüße über IrDA", "sync"))
                     ' IsSynced turns true once the receiver has taken a command, and the
                     ' command's text shows up in one of the answered dialogs.
                     Assert.True(Pump(Function() receiver.IsSynced, 5000))
                     Assert.Contains(d.Seen, Function(x) x.Contains("Deal: Grüße über IrDA"))
                     ' A command that comes in two parts is shown whole.
                     Dim split As New System.Net.Sockets.IrDAClient
                     split.Connect("sync")
                     Dim ss As Stream = split.GetStream()
                     Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes("Split over two reads")
                     ss.Write(BitConverter.GetBytes(bytes.Length), 0, 4)
                     ss.Write(bytes, 0, 5)
                     ' With a condition that never holds, Pump just runs the message loop for 500
                     ' ms, giving the receiver time to read the first part on its own.
                     Pump(Function() False, 500)
                     ss.Write(bytes, 5, bytes.Length - 5)
                     ' Closing ends the connection after the last bytes, as cIrDA's sender does
                     ' after each command.
                     split.Close()
                     Assert.True(Pump(Function() d.Seen.Any(Function(x) x.Contains("Split")), 5000))
                     Assert.Contains(d.Seen, Function(x) x.Contains("Split over two reads"))
                 End Using
                 ' The receiver is taken down through its private fields: the thread is aborted
                 ' and the listener stopped, which also takes "sync" off the discovery list.
                 CType(Field(receiver, "m_th"), Threading.Thread).Abort()
                 CType(Field(receiver, "m_irListen"), System.Net.Sockets.IrDAListener).Stop()
             End Sub)
    End Sub

    <Fact>
    Public Sub ProgressBarsShowTheirTextPaintAndReportClicks()
        OnUi(Sub()
                 ' 31 of 105 seconds shows as "0:31/1:45", 105 s being 1 minute 45 seconds.
                 Dim pb As New cProgressBar With {.Width = 120, .Height = 16, .Type = cProgressBar.BARTYPE.DURATION, .Maximum = 105, .Value = 31}
                 Assert.Equal("0:31/1:45", pb.Text)
                 pb.Type = cProgressBar.BARTYPE.PERCENT
                 ' 30 of the maximum 105 is 28.6 percent, shown rounded as "29%".
                 pb.Value = 30
                 Assert.Equal("29%", pb.Text)
                 pb.Type = cProgressBar.BARTYPE.BATTERY
                 ' Switching to BATTERY sets the maximum to 100, which the paint and click checks
                 ' below rely on.
                 Assert.Equal(100, pb.Maximum)
                 pb.Type = cProgressBar.BARTYPE.FIXEDTEXT
                 pb.Text = "Step 3 of 6"
                 pb.Value = 60
                 Assert.Equal("Step 3 of 6", pb.Text)
                 ' 3725 s = 1 hour, 2 minutes and 5 seconds; once hours show, minutes and seconds
                 ' take two digits each.
                 Assert.Equal("1:02:05", cProgressBar.FormatAsTime(3725))
                 Using bmp As New Bitmap(120, 16)
                     pb.DrawToBitmap(bmp, New Rectangle(0, 0, 120, 16))
                     ' The bar fills with cyan from the left: at value 60 of 100 the fill reaches
                     ' about x = 72 of 120, so x = 5 lies in it and x = 110 still shows the
                     ' background.
                     Assert.Equal(Color.Cyan.ToArgb(), bmp.GetPixel(5, 2).ToArgb())
                     Assert.Equal(pb.BackColor.ToArgb(), bmp.GetPixel(110, 2).ToArgb())
                 End Using
                 Dim iPos As Integer = -1
                 AddHandler pb.UserClick, Sub(p) iPos = p
                 ' OnMouseDown is called directly with x = 30 on the 120-wide bar: a quarter of
                 ' the width, reported as 25 of the maximum 100.
                 CallPrivate(pb, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 30, 5, 0))
                 Assert.Equal(25, iPos)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheSleepBarCountsDownChangesColourAddsTimeAndAsksForSleep()
        OnUi(Sub()
                 Dim sb As New cSleepProgressBar
                 Dim bSleep As Boolean = False
                 AddHandler sb.SleepRequest, Sub() bSleep = True
                 ' The colour follows the time from the start.
                 sb.StartTimer(120)
                 Assert.Equal(Color.FromArgb(255, 128, 128), sb.BackColor)
                 sb.StartTimer(300)
                 Assert.Equal(Color.Yellow, sb.BackColor)
                 sb.StartTimer(600)
                 Assert.True(sb.IsActive)
                 ' 600 s reads as Value 10, the bar counting whole minutes, with a white
                 ' background.
                 Assert.Equal(10, sb.Value)
                 Assert.Equal(Color.White, sb.BackColor)
                 ' Setting TimeRemaining recolours the bar at once: 240 s gives yellow and 60 s
                 ' the light red.
                 sb.TimeRemaining = 240
                 Assert.Equal(Color.Yellow, sb.BackColor)
                 sb.TimeRemaining = 60
                 Assert.Equal(Color.FromArgb(255, 128, 128), sb.BackColor)
                 Assert.Equal({"Add 15 Minutes", "Add 60 Minutes"}, sb.ContextMenu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text).ToArray())
                 ' The first context-menu item adds 15 minutes: 60 + 900 = 960 s, shown as Value
                 ' 16.
                 sb.ContextMenu.MenuItems(0).PerformClick()
                 Assert.Equal(60 + 15 * 60, sb.TimeRemaining)
                 Assert.Equal(16, sb.Value)
                 sb.TimeRemaining = 1
                 ' One tick with 1 second left runs the time out: the bar raises SleepRequest and
                 ' stops, so IsActive turns False.
                 CallPrivate(sb, "m_Timer_Tick", Nothing, EventArgs.Empty)
                 Assert.True(bSleep)
                 Assert.False(sb.IsActive)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheFolderTreeSizesFoldersListsFilesLargestFirstAndCachesItsTree()
        Directory.CreateDirectory(Path.Combine(m_Dir, "A", "B"))
        ' A holds small.txt (100 bytes) and B holds big.txt (1500) and mid.txt (700), so B totals
        ' 2,200 and A 2,300.
        File.WriteAllText(Path.Combine(m_Dir, "A", "small.txt"), New String("x"c, 100))
        File.WriteAllText(Path.Combine(m_Dir, "A", "B", "big.txt"), New String("x"c, 1500))
        File.WriteAllText(Path.Combine(m_Dir, "A", "B", "mid.txt"), New String("x"c, 700))
        ' Two folders of the same name and size in different branches.
        Directory.CreateDirectory(Path.Combine(m_Dir, "A", "B", "X", "Temp"))
        Directory.CreateDirectory(Path.Combine(m_Dir, "A", "B", "Y", "Temp"))
        ' RemoveParenthesis drops each " (size)" after a folder name and one of the two leading
        ' backslashes.
        Assert.Equal("\Windows\System", ucFolderTree.RemoveParenthesis("\\Windows (1,024)\System (512)"))
        ' Brackets in a folder's own name are kept.
        Assert.Equal("\Docs (old)\Sub", ucFolderTree.RemoveParenthesis("\\Docs (old) (1,024)\Sub (5)"))
        OnUi(Sub()
                 Dim ft As New ucFolderTree
                 Dim f As New Form
                 f.Controls.Add(ft)
                 ' lv.Visible reads True only while every parent is visible, so the control sits
                 ' on a form that is shown.
                 f.Show()
                 ' Listing B shows only its own files, largest first: big.txt, then mid.txt, with
                 ' sizes written with group separators; small.txt belongs to A.
                 ft.FillFileList(Path.Combine(m_Dir, "A", "B"))
                 Dim lv As ListView = CType(Field(ft, "ListView1"), ListView)
                 Assert.Equal({"big.txt", "mid.txt"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
                 Assert.Equal("1,500", lv.Items(0).SubItems(1).Text)

                 Dim tv As TreeView = CType(Field(ft, "TreeView1"), TreeView)
                 Dim root As TreeNode = tv.Nodes.Add("\")
                 ' FillTree is called directly on a bare root node: it returns the total bytes
                 ' under m_Dir and labels each node with its name and size.
                 Dim iTotal As Long = CLng(CallPrivate(ft, "FillTree", root, m_Dir, ""))
                 Assert.Equal(2300L, iTotal)
                 Assert.Equal("A (2,300)", root.Nodes(0).Text)
                 Assert.Equal("B (2,200)", root.Nodes(0).Nodes(0).Text)

                 Dim sXml As String = Path.Combine(m_Dir, "tree.xml")
                 ' The tree is saved to XML and reloaded into a second TreeView; the two empty
                 ' Temp folders under X and Y both come back, each with size 0.
                 CallPrivate(ft, "SaveTreeXML", tv, sXml)
                 Dim tv2 As New TreeView With {.PathSeparator = "\"}
                 Assert.True(CBool(CallPrivate(ft, "LoadTreeXML", tv2, sXml)))
                 Assert.Equal("B (2,200)", tv2.Nodes(0).Nodes(0).Nodes(0).Text)
                 Assert.Equal({"Temp (0)", "Temp (0)"}, tv2.Nodes(0).Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Nodes(0).Text).ToArray())
                 ' A damaged cache fails to load, and the rescan's save then replaces it.
                 File.WriteAllText(sXml, "damaged")
                 ' The answerer is there to close any dialog the failed load puts up.
                 Using d As New DialogAnswerer(DialogResult.OK)
                     Assert.False(CBool(CallPrivate(ft, "LoadTreeXML", tv2, sXml)))
                 End Using
                 CallPrivate(ft, "SaveTreeXML", tv, sXml)
                 Assert.True(CBool(CallPrivate(ft, "LoadTreeXML", tv2, sXml)))

                 ' Once the tree is filled, the file list shows and hides at once.
                 ft.FileListVisible = True
                 Assert.True(lv.Visible)
                 ft.FileListVisible = False
                 Assert.False(lv.Visible)
                 ' Disposing the form also disposes the tree control added to it.
                 f.Dispose()
             End Sub)
    End Sub

    <Fact>
    Public Sub DialogsAndCaptionBoxWorkForAnyCaller()
        Directory.CreateDirectory(Path.Combine(m_Dir, "One"))
        Directory.CreateDirectory(Path.Combine(m_Dir, "Two"))
        OnUi(Sub()
                 Using f As New fFolderBrowser
                     ' m_Dir holds only One and Two at this point, so the list has exactly those
                     ' two rows.
                     f.Init("Pick", m_Dir)
                     f.Show()
                     Dim lv As ListView = CType(Field(f, "ListView1"), ListView)
                     Assert.False(CType(Field(f, "btnOK"), Button).Enabled)
                     Assert.Equal("", f.SelectedFolder)
                     ' Rows follow Directory.GetDirectories, whose order is not guaranteed, so
                     ' "Two" is found by its text; selecting it raises SelectedIndexChanged, which
                     ' enables OK.
                     lv.Items(lv.Items.Cast(Of ListViewItem).ToList().FindIndex(Function(i) i.Text = "Two")).Selected = True
                     Assert.True(CType(Field(f, "btnOK"), Button).Enabled)
                     Assert.Equal(Path.Combine(m_Dir, "Two"), f.SelectedFolder)
                 End Using
                 Using f As New fConnecting
                     f.Show()
                     CType(Field(f, "btnCancel"), Button).PerformClick()
                     Assert.False(f.Visible)
                 End Using
                 Using f As New Form
                     Dim tbc As New ucTextBoxCaption With {.Caption = "Name"}
                     f.Controls.Add(tbc)
                     f.Show()
                     ' Text set on the captioned box goes to its inner TextBox, and Caption goes
                     ' to Label1.
                     tbc.Text = "Ann"
                     Assert.Equal("Ann", tbc.TextBox.Text)
                     Assert.Equal("Name", CType(Field(tbc, "Label1"), Label).Text)
                     Dim oFocused As Object = Nothing
                     AddHandler tbc.GotFocus, Sub(s, e) oFocused = s
                     ' The inner box's focus handler is called directly: it raises the control's
                     ' own GotFocus with the inner TextBox as sender.
                     CallPrivate(tbc, "TextBox1_GotFocus", tbc.TextBox, EventArgs.Empty)
                     Assert.Same(tbc.TextBox, oFocused)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub TheOptionsPanelReadsValuesByLabel()
        OnUi(Sub()
                 Dim op As New cUserOptionsPanel
                 op.Add("Name", cUserOptionsPanel.OptionType.TEXT, "Ann", Nothing)
                 ' TEXTENUM takes its choices as a "|"-separated list, here Low and High.
                 op.Add("Level", cUserOptionsPanel.OptionType.TEXTENUM, "High", "Low|High")
                 ' Numbers are held within a range: with none given, 2000 reads back as 1024; with
                 ' {2, 7}, 9 reads back as 7.
                 op.Add("Count", cUserOptionsPanel.OptionType.NUMBER, 2000, Nothing)
                 op.Add("Players", cUserOptionsPanel.OptionType.NUMBER, 9, Nothing, {2, 7})
                 op.Add("Sound", cUserOptionsPanel.OptionType.TRUEFALSE, True, Nothing)
                 Assert.Equal("Ann", op.GetValueString("Name"))
                 Assert.Equal("High", op.GetValueString("Level"))
                 Assert.Equal(1024, op.GetValueInt("Count"))
                 Assert.Equal(7, op.GetValueInt("Players"))
                 Assert.True(op.GetValueBool("Sound"))
                 ' An unknown label reads as an empty string or False rather than throwing; Clear
                 ' removes every option, so "Name" then reads as empty too.
                 Assert.Equal("", op.GetValueString("Missing"))
                 Assert.False(op.GetValueBool("Missing"))
                 op.Clear()
                 Assert.Equal("", op.GetValueString("Name"))
             End Sub)
    End Sub

    <Fact>
    Public Sub LabelPicAndAboutDrawWhatTheCallerSets()
        OnUi(Sub()
                 Using f As New Form With {.ClientSize = New Size(100, 100)}
                     Dim lp As New cLabelPic With {.Dock = DockStyle.Fill}
                     f.Controls.Add(lp)
                     Dim img As New Bitmap(10, 10)
                     ' The picture is plain red, so a pixel away from the text, such as (5, 5),
                     ' must stay red.
                     Graphics.FromImage(img).Clear(Color.Red)
                     lp.Image = img
                     ' Text, colour and font are set for item 0, and the default property of item
                     ' 0 is set to 40; the scan below looks for blue in rows 40 to 60.
                     lp.WelnoRelText(0) = "WWWW"
                     lp(0) = 40
                     lp.WelnoRelForeColor(0) = Color.Blue
                     lp.WelnoRelFont(0) = New Font("Tahoma", 14, FontStyle.Bold)
                     f.Show()
                     lp.RefreshText(0)
                     Using bmp As New Bitmap(100, 100)
                         lp.DrawToBitmap(bmp, New Rectangle(0, 0, 100, 100))
                         Assert.Equal(Color.Red.ToArgb(), bmp.GetPixel(5, 5).ToArgb())
                         Dim bBlue As Boolean = False
                         For x As Integer = 0 To 99
                             For y As Integer = 40 To 60
                                 ' Blue is judged loosely, as high blue with low red, so pixels at
                                 ' the edges of the letters still count.
                                 If bmp.GetPixel(x, y).B > 200 AndAlso bmp.GetPixel(x, y).R < 100 Then bBlue = True
                             Next
                         Next
                         Assert.True(bBlue)
                     End Using
                     Dim ab As New ucAbout
                     ab.Init("Title", "v1", "<p>About</p>", "Extra")
                     Assert.Equal("Title", CType(Field(ab, "lblTitle"), Label).Text)
                     Assert.Equal("Extra", CType(Field(ab, "lblExtra"), Label).Text)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub RegistryFilesRandomNumbersAndDrawingHelpers()
        cRegistry.SaveSetting("SolsaRiaTest", "Name", "Ann")
        ' A Boolean is saved as its text, so it reads back as "True"; a missing name returns the
        ' given default.
        cRegistry.SaveSetting("SolsaRiaTest", "Flag", True)
        Assert.Equal("Ann", cRegistry.GetSetting("SolsaRiaTest", "Name", "x"))
        Assert.Equal("True", cRegistry.GetSetting("SolsaRiaTest", "Flag", False))
        Assert.Equal("x", cRegistry.GetSetting("SolsaRiaTest", "Missing", "x"))

        Dim sFile As String = Path.Combine(m_Dir, "a.txt")
        Assert.True(cFileSystem.WriteAllText(sFile, "one"))
        ' AppendTextLine adds the text and then a line break, so "one" and "two" end up as
        ' "onetwo" followed by CR LF.
        Assert.True(cFileSystem.AppendTextLine(sFile, "two"))
        Assert.Equal("onetwo" & vbCrLf, cFileSystem.ReadAllText(sFile))
        ' A missing file reads as an empty string, and a write into a missing folder returns
        ' False; neither throws.
        Assert.Equal("", cFileSystem.ReadAllText(Path.Combine(m_Dir, "none.txt")))
        Assert.False(cFileSystem.WriteAllText(Path.Combine(m_Dir, "no", "dir.txt"), "x"))
        ' Only a.txt exists: none.txt was never created, and the failed write left nothing.
        Assert.Equal(1, cFileSystem.GetAllFiles(m_Dir, "*.txt").Count)
        Assert.Equal(File.GetLastWriteTime(sFile), cFileSystem.GetFileDate(sFile))
        ' AppFolder is the folder of the library's own assembly.
        Assert.Equal(Path.GetDirectoryName(GetType(cFileSystem).Assembly.Location), cFileSystem.AppFolder)

        Dim seen As New HashSet(Of Integer)
        Dim weighted As New HashSet(Of Integer)
        For i As Integer = 1 To 3000
            ' RandomInt's bounds are inclusive: 3000 draws from 1 to 6 stay in range and reach all
            ' six values.
            Dim r As Integer = cMath.RandomInt(1, 6)
            Assert.InRange(r, 1, 6)
            seen.Add(r)
            ' RandomIntWeighted draws from 10 to 12 inclusive, and all three values appear within
            ' 3000 draws.
            Dim w As Integer = cMath.RandomIntWeighted(10, 12, 20, 30)
            Assert.InRange(w, 10, 12)
            weighted.Add(w)
        Next
        Assert.Equal(6, seen.Count)
        Assert.Equal(3, weighted.Count)

        OnUi(Sub()
                 Using p As New Panel With {.Size = New Size(100, 50)}
                     ' A one-pixel inset on every side: 100 by 50 gives (1, 1, 98, 48).
                     Assert.Equal(New Rectangle(1, 1, 98, 48), cGraphics.GetControlBounds(p))
                 End Using
                 Using bmp As New Bitmap(40, 20), g As Graphics = Graphics.FromImage(bmp)
                     cGraphics.DrawBoxFilled(g, New Rectangle(0, 0, 40, 20), Color.Green)
                     Assert.Equal(Color.Green.ToArgb(), bmp.GetPixel(20, 10).ToArgb())
                     ' The returned value, checked as a bottom edge, lies between 8 and 20 for one
                     ' 8-point letter.
                     Dim iBottom As Integer = cGraphics.DrawText(g, New Rectangle(0, 0, 40, 20), "A", Color.Black, New Font("Tahoma", 8))
                     Assert.InRange(iBottom, 8, 20)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub DeviceCallsStopAtTheMissingWindowsCELibraries()
        ' Each of these calls goes to a Windows CE native library that is not on this machine, so
        ' each throws DllNotFoundException.
        Assert.Throws(Of DllNotFoundException)(Sub() Process.GetProcesses())
        Assert.Throws(Of DllNotFoundException)(Sub() cCoreDLL.GetBatteryPercent())
        Assert.Throws(Of DllNotFoundException)(Sub() cCoreDLL.SystemIdleTimerReset())
        ' Power calls swallow the failure.
        cCoreDLL.SetPower_BacklightOff()
        Assert.ThrowsAny(Of Exception)(Sub() cHardware.ControlPanel_Today())
        OnUi(Sub()
                 Using f As New Form
                     ' Button 3 maps to ApplicationKey3 (&HC3), and the form becomes the control
                     ' the key is routed to.
                     Dim hb As Microsoft.WindowsCE.Forms.HardwareButton = cHardware.AddHardwareButton(f, 3)
                     Assert.Equal(Microsoft.WindowsCE.Forms.HardwareKeys.ApplicationKey3, hb.HardwareKey)
                     Assert.Same(f, hb.AssociatedControl)
                 End Using
             End Sub)
        ' Keys.C (&H43) with the F17 bit (&H80) gives &HC3, ApplicationKey3, so 3 is returned; C
        ' alone is no application key and gives 0.
        Assert.Equal(3, cHardware.Handle_KeyUp(Nothing, New KeyEventArgs(Keys.C Or Keys.F17)))
        Assert.Equal(0, cHardware.Handle_KeyUp(Nothing, New KeyEventArgs(Keys.C)))
    End Sub
End Class

Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports PelveNex
Imports Res = PelveNex.My.Resources.Resources

''' <summary>
''' One test for each job of the program, run from its own start against the stand-in server.
''' </summary>
<Collection("program")>
Public Class JobTests
    ''' <summary>
    ''' Each entry is id|type|lat|lon|name as Gpx.Write reads it: seven caches of five types, of
    ''' which the first, second and last are Unknown Caches.
    ''' </summary>
    Public Shared ReadOnly Caches() As String = {"GC100A|Unknown Cache|48.5|9.25|Baumrätsel", "GC100B|Unknown Cache|48.6|9.3|Gefunden", "GC100C|Multi-cache|48.7|9.4|Multi",
                                                 "GC100D|Letterbox Hybrid|48.8|9.5|Box", "GC100E|Wherigo Cache|48.9|9.6|Wig", "GC100F|Traditional Cache|49|9.7|Tradi", "GC100G|Unknown Cache|49.1|9.8|Offen"}
    ''' <summary>
    ''' A row as App.Rows joins it (id|type|name|lat|lon|notes): the type cell holds the whole GPX
    ''' type "Geocache|Unknown Cache", so this one row has seven fields. 48.5 becomes N48° 30.000
    ''' because 0.5 × 60 = 30 minutes, and 9.25 becomes E9° 15.000 because 0.25 × 60 = 15.
    ''' </summary>
    Public Const Solved As String = "GC100A|Geocache|Unknown Cache|Baumrätsel|N48° 30.000|E9° 15.000|Final am Baum [baum]"

    <Fact>
    Public Sub StartRestoresTheLastSettings()
        ' Only ProcessMulti of the cache types is given here, so the checks below show the
        ' defaults of the other two.
        Using app As New App("Settings\SymbolColor=2", "Settings\SymName=Flagge", "Settings\ProcessMulti=1", "Settings\UseLastFile=0", "Settings\LoginWWW=2", "Settings\Width=900", "Settings\Height=600")
            Dim f As MainForm = app.Form
            Assert.Equal({"Datei", "Einstellungen", "Hilfe"}, app.Run(Function() f.MenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray()))
            Assert.Equal({"GC-Code", "Typ", "Symbol", "Name", "Breite", "Länge", "Notizen"}, app.Run(Function() f.DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray()))
            Assert.Equal("Wegpunkte exportieren", f.Button2.Text)
            ' SymbolColor 2 stands for blue, which SymbolColourAndOwnSymbol confirms from the
            ' other side: clicking blue stores 2.
            Assert.True(f.BlauToolStripMenuItem.Checked And Not f.RotToolStripMenuItem.Checked)
            Assert.Equal("Eigenes: ""Flagge""", f.EigenesSymbolToolStripMenuItem.Text)
            ' Mystery is checked although no setting for it was given, and Wherigo is not, so the
            ' two types start with different defaults.
            Assert.True(f.ProcessMysteryCachesToolStripMenuItem.Checked And f.ProcessMultiCachesToolStripMenuItem.Checked And Not f.ProcessWherigoCachesToolStripMenuItem.Checked)
            Assert.False(f.UseLastFileToolStripMenuItem.Checked)
            ' LoginWWW 2 selects the second login item, which LoginModeAlwaysAsks uses to force
            ' the login window.
            Assert.True(f.LoginToolStripMenuItem2.Checked And Not f.LoginToolStripMenuItem1.Checked)
            ' The X server reports each of Load's two resizes later; the size settles with the last.
            App.Wait(Function() app.Run(Function() f.Size) = New Size(900, 600), 5)
            Assert.Equal(9, f.ContextMenuStrip1.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LoadGpxSignsInAndListsTheSolvedCaches()
        ' No cookie is stored here, so loading has to open the login window.
        Dim file As String = Gpx.Write("loadgpx", Caches)
        Using app As New App()
            ' The worker is taken before the click so that WaitDone waits for the thread this load
            ' starts, not for an earlier one.
            Dim before = app.Worker()
            app.Click(app.Form.LoadGPXFileToolStripMenuItem)
            app.ChooseFile(file)
            ' The login has to be answered between choosing the file and WaitDone, because the
            ' worker waits for the sign-in before it can finish.
            app.SignIn("geheim")
            app.WaitDone(before)
            Assert.Equal({Solved}, app.Rows())
            ' The first label counts all seven waypoints of the file, and the second counts only
            ' the one cache that became a row.
            Assert.Equal("7 " & Res.Message1021, app.Form.ToolStripStatusLabel1.Text)
            Assert.Equal("1 " & Res.Message1010, app.Form.ToolStripStatusLabel2.Text)
            Assert.Equal(Res.Message1013, app.Form.ToolStripStatusLabel4.Text)
            Assert.StartsWith("gspkauth=", GetSetting("MysterTracker", "Settings", "LastCookie"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadZipTakesTheGpxOfItsName()
        ' The archive name has a space but its entry does not, so the GPX is expected to be found
        ' under the zip name with the space removed.
        Dim zip As String = Path.Combine(Server.Work, "Meine Abfrage.zip")
        Using archive = ZipFile.Open(zip, ZipArchiveMode.Create)
            archive.CreateEntryFromFile(Gpx.Write("MeineAbfrage", Caches), "MeineAbfrage.gpx")
        End Using
        ' This zip holds a GPX of a different name, so the entry that the zip name calls for is
        ' missing.
        Using archive = ZipFile.Open(Path.Combine(Server.Work, "Andere.zip"), ZipArchiveMode.Create)
            archive.CreateEntryFromFile(Gpx.Write("Fremd", Caches), "Fremd.gpx")
        End Using
        ' A download cut off halfway holds only part of its GPX.
        Using archive = ZipFile.Open(Path.Combine(Server.Work, "Abgebrochen.zip"), ZipArchiveMode.Create)
            ' Five hundred waypoints, GC2000 to GC2499, make the archive large enough that half of
            ' it cuts into the entry's data.
            archive.CreateEntryFromFile(Gpx.Write("Abgebrochen", Enumerable.Range(2000, 500).Select(Function(i) "GC" & i & "|Unknown Cache|48|9|Rätsel " & i).ToArray()), "Abgebrochen.gpx")
        End Using
        Dim bytes() As Byte = IO.File.ReadAllBytes(Path.Combine(Server.Work, "Abgebrochen.zip"))
        ' Integer division keeps the first half of the bytes, which drops the central directory
        ' stored at the end of a zip archive.
        IO.File.WriteAllBytes(Path.Combine(Server.Work, "Abgebrochen.zip"), bytes.Take(bytes.Length \ 2).ToArray())
        Using app As New App(App.SignedIn())
            For Each name In {"Andere", "Abgebrochen"}
                app.Click(app.Form.LoadGPXFileToolStripMenuItem)
                app.ChooseFile(Path.Combine(Server.Work, name & ".zip"))
                ' The same message is expected for both broken archives, with the zip name in {0}
                ' and the expected GPX name in {1}. No worker is waited for here, because the
                ' message ends each attempt.
                app.Answer(rpl(Res.Message1036, name & ".zip", name & ".gpx", "", "", ""))
            Next
            Dim offThread As Boolean = False
            ' The handler is added only after the failed attempts, so it sees just the good load.
            ' InvokeRequired is true whenever the status text changes on a thread other than the
            ' window's.
            AddHandler app.Form.ToolStripStatusLabel4.TextChanged, Sub() offThread = offThread Or app.Form.InvokeRequired
            app.Load(zip)
            Assert.False(offThread)
            Assert.Equal({Solved}, app.Rows())
            ' The setting keeps the path of the zip, while the state file is named after the GPX
            ' inside it.
            Assert.Equal(zip, GetSetting("MysterTracker", "Settings", "ZIPFile"))
            Assert.True(File.Exists(StateFile("MeineAbfrage")))
        End Using
    End Sub

    <Fact>
    Public Sub FileArgumentStartsProcessing()
        Dim file As String = Gpx.Write("argument", Caches)
        ' The program runs in a process of its own here, so the settings are written directly
        ' instead of through New App.
        App.SetUp(App.SignedIn())
        Using program As Process = App.Start("""" & file & """")
            ' The wait returns only once the state file has been written far enough to contain
            ' GC100B. The program is then killed, because the test does not close it.
            Dim text As String = App.Wait(Function() If(IO.File.Exists(StateFile("argument")) AndAlso IO.File.ReadAllText(StateFile("argument")).Contains("GC100B"), IO.File.ReadAllText(StateFile("argument")), Nothing))
            program.Kill()
            ' The fields are id, lat, lon, a flag and the notes. GC100A, which becomes a row
            ' elsewhere, carries 1.
            Assert.Contains(StateLine("GC100A", "48.5", "9.25", "1", "Final am Baum [baum]"), text)
        End Using
    End Sub

    <Fact>
    Public Sub GgzArgumentSavesTheWaypointsAndCloses()
        Dim file As String = Gpx.Write("ggz", Caches)
        App.SetUp(App.SignedIn())
        ' With /GGZ, the save dialog and then a message box each take a Return before the program
        ' exits on its own.
        Using program As Process = App.Start("/GGZ """ & file & """")
            App.PressReturn("Save As")
            App.PressReturn("PelveNex")
            Assert.True(program.WaitForExit(30000))
        End Using
        Dim saved As String = GetSetting("MysterTracker", "GGZ", "LastWaypointFile")
        ' The expected name is the GPX base name, then _Solved_, then today as two-digit day,
        ' abbreviated month and two-digit year.
        Assert.EndsWith("ggz_Solved_" & Format(Date.Today, "dd-MMM-yy") & ".gpx", saved)
        Assert.Contains("<link href=""http://coord.info/GC100A""/>", IO.File.ReadAllText(saved))
        IO.File.Delete(saved)
    End Sub

    <Fact>
    Public Sub StateFileSkipsUnchangedCaches()
        Dim file As String = Gpx.Write("unchanged", Caches)
        ' The existing state file already holds GC100G with flag 1 and its own note, and GC100B
        ' with flag 0, both at the coordinates the GPX gives them.
        IO.File.WriteAllLines(StateFile("unchanged"), {StateLine("GC100G", "49.1", "9.8", "1", "aus Datei"), StateLine("GC100B", "48.6", "9.3", "0", "")})
        Using app As New App(App.SignedIn())
            Dim from As Integer = Server.Requests.Count
            app.Load(file)
            ' GC100G comes back as a row from the state file without being queried, and GC100B,
            ' which has flag 0, does not appear. Of the three Unknown Caches, only GC100A is left
            ' to ask the server about.
            Assert.Equal({"GC100G", "GC100A"}, app.Ids())
            Assert.Equal({"GC100A"}, Server.Queried(from))
            ' The rewritten file is expected to list GC100B before GC100G, the reverse of the
            ' order in which they were written, with the new GC100A appended last.
            Assert.Equal({StateLine("GC100B", "48.6", "9.3", "0", ""), StateLine("GC100G", "49.1", "9.8", "1", "aus Datei"), StateLine("GC100A", "48.5", "9.25", "1", "Final am Baum [baum]")}, IO.File.ReadAllLines(StateFile("unchanged")))
        End Using
        ' With UseLastFile set to 0, the state file is not used, and the row of GC100G that came
        ' from it is gone.
        Using app As New App(App.SignedIn(), "Settings\UseLastFile=0")
            app.Load(file)
            Assert.Equal({"GC100A"}, app.Ids())
            ' Clicking the item is expected to show message 1039 and to store UseLastFile as 1
            ' again.
            app.Click(app.Form.UseLastFileToolStripMenuItem)
            app.Answer(Res.Message1039)
            Assert.Equal("1", GetSetting("MysterTracker", "Settings", "UseLastFile"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheWaypointsAndRemovesEarlierOnes()
        ' An older file with the same export_Solved_ prefix is expected to be deleted by the
        ' export.
        Dim earlier As String = Path.Combine(Server.Work, "export_Solved_01-Jan-20.gpx")
        IO.File.WriteAllText(earlier, "")
        Using app As New App(App.SignedIn())
            ' Exporting with an empty grid is expected to give message 1037 instead of a save
            ' dialog.
            app.Click(app.Form.Button2)
            app.Answer(Res.Message1037)
            app.Load(Gpx.Write("export", Caches))
            Dim text As String = app.Export(Path.Combine(Server.Work, "export_Solved_heute.gpx"))
            Assert.False(IO.File.Exists(earlier))
            Assert.Contains("<wpt lat=""48.5"" lon=""9.25"">", text)
            Assert.Contains("<name>Baumrätsel</name>", text)
            Assert.Contains("<cmt>Final am Baum [baum]</cmt>", text)
            ' With no SymbolColor stored, the symbol is red. The colours tested in this class are
            ' 1 black, 2 blue, the keyword colour 3 green, and red by default.
            Assert.Contains("<sym>Navaid, Red</sym>", text)
        End Using
    End Sub

    <Fact>
    Public Sub CacheTypeTogglesChooseTheQueriedCaches()
        Using app As New App(App.SignedIn())
            ' Run is enough here because these toggles open no dialog. Before the clicks Multi was
            ' off and Mystery on, as the stored values 1 and 0 afterwards show.
            app.Run(Sub() app.Form.ProcessMultiCachesToolStripMenuItem.PerformClick())
            app.Run(Sub() app.Form.ProcessMysteryCachesToolStripMenuItem.PerformClick())
            Assert.Equal("1", GetSetting("MysterTracker", "Settings", "ProcessMulti"))
            Assert.Equal("0", GetSetting("MysterTracker", "Settings", "ProcessMystery"))
            app.Load(Gpx.Write("types", Caches))
            ' Only Multi-caches are processed now, so GC100C is the one row left.
            Assert.Equal({"GC100C"}, app.Ids())
        End Using
    End Sub

    <Fact>
    Public Sub SymbolColourAndOwnSymbol()
        Using app As New App(App.SignedIn())
            app.Load(Gpx.Write("colour", Caches))
            app.Run(Sub() app.Form.BlauToolStripMenuItem.PerformClick())
            Assert.Equal("2", GetSetting("MysterTracker", "Settings", "SymbolColor"))
            Assert.Contains("<sym>Navaid, Blue</sym>", app.Export(Path.Combine(Server.Work, "colour_Solved_a.gpx")))
            app.Click(app.Form.EigenesSymbolToolStripMenuItem)
            ' Click does not wait, because the dialog is modal, and Dialog returns it once it is
            ' visible and has a handle.
            Dim dialog As OwnSymbolForm = app.Dialog(Of OwnSymbolForm)()
            dialog.Invoke(Sub()
                              dialog.txtbxSymbolname.Text = "Flagge"
                              dialog.OK_Button.PerformClick()
                          End Sub)
            ' The main form updates its item only after the modal dialog has returned, which can
            ' happen after this Invoke has already come back.
            App.Wait(Function() app.Form.EigenesSymbolToolStripMenuItem.Checked)
            Assert.Equal("Eigenes: ""Flagge""", app.Form.EigenesSymbolToolStripMenuItem.Text)
            Assert.Equal("Flagge", GetSetting("MysterTracker", "Settings", "SymName"))
            Assert.Contains("<sym>Flagge</sym>", app.Export(Path.Combine(Server.Work, "colour_Solved_b.gpx")))
        End Using
    End Sub

    <Fact>
    Public Sub KeywordGivesItsColour()
        Using app As New App(App.SignedIn())
            app.Click(app.Form.ToolStripMenuItem4)
            Dim dialog As KeywordForm = app.Dialog(Of KeywordForm)()
            dialog.Invoke(Sub()
                              ' Index 3 is stored under Keywords\3. The keyword is in capitals
                              ' while the note of GC100A has "Baum" and "[baum]", so the match is
                              ' expected to ignore case.
                              dialog.ComboBox1.SelectedIndex = 3
                              dialog.txtbxKeyword.Text = "BAUM"
                              Assert.NotNull(dialog.PictureBox1.Image)
                              dialog.OK_Button.PerformClick()
                          End Sub)
            App.Wait(Function() GetSetting("MysterTracker", "Keywords", "3") = "BAUM")
            app.Load(Gpx.Write("keyword", Caches))
            Assert.Contains("<sym>Navaid, Green</sym>", app.Export(Path.Combine(Server.Work, "keyword_Solved_a.gpx")))
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenuSetsTheSymbolOfACache()
        ' The keyword alone would make GC100A green, so the black chosen below has to override it.
        Using app As New App(App.SignedIn(), "Keywords\3=BAUM")
            app.Load(Gpx.Write("contextmenu", Caches))
            ' A right click on the symbol cell opens the menu; a click on its second item chooses black.
            Dim cell As Point = app.Run(Function() app.Form.DataGridView1.PointToScreen(app.Form.DataGridView1.GetCellDisplayRectangle(2, 0, False).Location + New Size(10, 5)))
            ' The window lives in the test process, so its own DISPLAY is used, not
            ' Server.Display.
            App.Xdotool(Environment.GetEnvironmentVariable("DISPLAY"), "mousemove " & cell.X & " " & cell.Y & " click 3")
            Dim menu As ContextMenuStrip = app.Form.ContextMenuStrip1
            App.Wait(Function() menu.Visible)
            Dim item As Point = app.Run(Function() menu.PointToScreen(menu.Items(1).Bounds.Location + New Size(10, 5)))
            App.Xdotool(Environment.GetEnvironmentVariable("DISPLAY"), "mousemove " & item.X & " " & item.Y & " click 1")
            ' The test waits both for the setting and for the menu to close, so the export below
            ' does not race the menu.
            App.Wait(Function() GetSetting("MysterTracker", "CacheSymbols", "GC100A") <> "" AndAlso Not menu.Visible)
            Assert.Equal("1", GetSetting("MysterTracker", "CacheSymbols", "GC100A"))
            Assert.Contains("<sym>Navaid, Black</sym>", app.Export(Path.Combine(Server.Work, "contextmenu_Solved_a.gpx")))
        End Using
    End Sub

    <Fact>
    Public Sub LoginModeAlwaysAsks()
        Using app As New App(App.SignedIn())
            Dim earlier As String = GetSetting("MysterTracker", "Settings", "LastCookie")
            ' The second login item makes every load ask for a login, even though a stored cookie
            ' exists.
            app.Click(app.Form.LoginToolStripMenuItem2)
            app.Answer(Res.Message1033)
            Assert.Equal("2", GetSetting("MysterTracker", "Settings", "LoginWWW"))
            Assert.True(app.Form.LoginToolStripMenuItem2.Checked And Not app.Form.LoginToolStripMenuItem1.Checked)
            Dim before = app.Worker()
            app.Click(app.Form.LoadGPXFileToolStripMenuItem)
            app.ChooseFile(Gpx.Write("alwaysask", Caches))
            app.SignIn("geheim")
            app.WaitDone(before)
            ' A new sign-in gives a new session, so the stored cookie changes.
            Assert.NotEqual(earlier, GetSetting("MysterTracker", "Settings", "LastCookie"))
            Assert.Equal({"GC100A"}, app.Ids())
        End Using
    End Sub

    <Fact>
    Public Sub VersionShowsTheAccount()
        Using app As New App(App.SignedIn())
            app.Click(app.Form.VersionToolStripMenuItem)
            Assert.Matches("tester\s+Remaining Requests: \d+", app.Answer("Remaining Requests"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateCheckOffersTheNewerVersion()
        Using app As New App()
            app.Click(app.Form.AufToolStripMenuItem)
            app.Answer(rpl(Res.Message1006, "9.0.0.0", "", "", "", ""), DialogResult.Yes)
            App.Wait(Function() IO.File.Exists(Server.BrowserLog) AndAlso IO.File.ReadAllText(Server.BrowserLog).Contains("http://www.tracker-home.example/mysterytracker/PelveNexSetup.exe"))
        End Using
    End Sub

    <Fact>
    Public Sub BrowserOpensTheCachePageDocumentationAndSymbolLink()
        Using app As New App(App.SignedIn())
            app.Load(Gpx.Write("browser", Caches))
            ' OnDoubleClick is protected, so it is raised through reflection. It is expected to
            ' open the page of the cache in the first row.
            app.Run(Sub() GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app.Form.DataGridView1, {New MouseEventArgs(MouseButtons.Left, 2, 20, 30, 0)}))
            app.Run(Sub() app.Form.OnlineDokumentationToolStripMenuItem.PerformClick())
            app.Click(app.Form.EigenesSymbolToolStripMenuItem)
            Dim dialog As OwnSymbolForm = app.Dialog(Of OwnSymbolForm)()
            dialog.Invoke(Sub()
                              ' OnLinkClicked is protected as well, and is raised with the label's
                              ' first link before the dialog is cancelled.
                              GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog.LinkLabel1, {New LinkLabelLinkClickedEventArgs(dialog.LinkLabel1.Links(0))})
                              dialog.Cancel_Button.PerformClick()
                          End Sub)
            ' Each address is waited for on its own, so the order of the log lines does not
            ' matter.
            For Each address In {"http://coord.info/GC100A", "http://www.tracker-home.example/mysterytracker/", "http://garminoregon.wikispaces.com/Custom+Symbols"}
                App.Wait(Function() IO.File.Exists(Server.BrowserLog) AndAlso IO.File.ReadAllLines(Server.BrowserLog).Contains(address))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub CancelRefusedCloseAndExitWhileProcessing()
        Using app As New App(App.SignedIn()), busy As New Net.Sockets.TcpClient("127.0.0.1", 18642)
            ' A sign-in whose body is still missing holds the stand-in, so the worker waits for its reply.
            Dim stream As Stream = busy.GetStream()
            Dim head() As Byte = Text.Encoding.ASCII.GetBytes("POST /account/signin HTTP/1.1" & vbCrLf & "Host: 127.0.0.1" & vbCrLf & "Content-Length: 1" & vbCrLf & vbCrLf)
            stream.Write(head, 0, head.Length)
            Dim before = app.Worker()
            app.Click(app.Form.LoadGPXFileToolStripMenuItem)
            app.ChooseFile(Gpx.Write("cancel", Caches))
            ' The sleep gives the new worker time to reach its request and block on it.
            App.Wait(Function() app.Worker() IsNot before AndAlso app.Worker().IsAlive)
            Threading.Thread.Sleep(1000)
            app.Form.BeginInvoke(Sub() app.Form.ToolStripStatusLabel4.PerformClick())
            ' The label click is expected to ask whether to cancel, and answering Cancel lets the
            ' processing go on.
            app.Answer(rpl(Res.Message1003, "", "", "", "", ""), DialogResult.Cancel)
            app.Form.BeginInvoke(Sub() app.Form.Close())
            ' Closing while the worker runs is refused with message 1004, so the window is still
            ' visible afterwards.
            app.Answer(Res.Message1004)
            Assert.True(app.Run(Function() app.Form.Visible))
            stream.WriteByte(AscW("x"))
            app.WaitDone(before)
            Assert.Equal(Res.Message1026, app.Form.ToolStripStatusLabel4.Text)
            app.Run(Sub() app.Form.Width = 820)
            app.Form.BeginInvoke(Sub() app.Form.ExitToolStripMenuItem1.PerformClick())
            App.Wait(Function() app.Form.IsDisposed)
            ' Leaving through the Exit item is expected to store the width as it is at that
            ' moment.
            Assert.Equal("820", GetSetting("MysterTracker", "Settings", "Width"))
        End Using
    End Sub
End Class

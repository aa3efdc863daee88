Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports PelveNex
Imports Res = PelveNex.My.Resources.Resources

''' <summary>
''' The rules and error paths the jobs rest on.
''' </summary>
<Collection("program")>
Public Class RuleTests
    ''' <summary>
    ''' These xUnit tests drive the program through an App harness and a test Server that records
    ''' every request, then check rows, status labels, exported GPX text, the state file and which
    ''' cache codes were queried. Each test builds App from "Section\Key=Value" setting strings,
    ''' writes input with Gpx.Write, and loads it directly or through the menu, file dialog and
    ''' message-box answers. Queried(from) reads only the requests made after the count taken before
    ''' loading. Tests that point PELVENEX_SERVER at an unreachable port restore Server.Address in
    ''' Finally, so later tests in the "program" collection reach the server again.
    ''' </summary>
    Private Shared Function Symbols(ByVal gpx As String) As String()
        ' The regex dot stops at line ends, so this yields one symbol per line in document order;
        ' two sym elements on one line would merge into one greedy match.
        Return Regex.Matches(gpx, "<sym>(.*)</sym>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub Symbol_OverrideBeforeKeywordBeforeDefault()
        ' The per-cache CacheSymbols entry for GC100E outranks the keyword match, and a keyword
        ' match outranks the SymbolColor default.
        Using app As New App(App.SignedIn(), "Settings\ProcessMulti=1", "Settings\ProcessWherigo=1", "Settings\SymbolColor=6", "Keywords\3=BAUM", "Keywords\4=MULTI", "CacheSymbols\GC100E=1")
            app.Load(Gpx.Write("symbols", JobTests.Caches))
            Assert.Equal({"GC100A", "GC100C", "GC100E"}, app.Ids())
            ' GC100A: "[baum]" in its notes; GC100C: "Multi" without brackets; GC100E: its own symbol beats "[baum]".
            Assert.Equal({"Navaid, Green", "Navaid, Violet", "Navaid, Black"}, Symbols(app.Export(Path.Combine(Server.Work, "symbols_Solved_a.gpx"))))
        End Using
    End Sub

    <Fact>
    Public Sub Coordinates_HemispheresAndZero()
        Using app As New App()
            ' Minutes come from the fraction times 60, so 0.5 gives 30.000 and 0.25 gives 15.000.
            ' Zero is written with S, so only strictly positive values count as north.
            Assert.Equal({"N48° 30.000", "S33° 15.000", "S0° 00.000"}, {app.Form.MakeLat(48.5D), app.Form.MakeLat(-33.25D), app.Form.MakeLat(0D)})
            ' 0.0001 degrees times 60 is 0.006 minutes, which shows three minute decimals are
            ' kept. Zero gets W in the same way that zero latitude gets S.
            Assert.Equal({"E9° 00.006", "W12° 15.000", "W0° 00.000"}, {app.Form.MakeLon(9.0001D), app.Form.MakeLon(-12.25D), app.Form.MakeLon(0D)})
        End Using
    End Sub

    <Fact>
    Public Sub Export_EscapesXmlAndKeepsADotDecimal()
        Using app As New App(App.SignedIn())
            app.Load(Gpx.Write("escape", "GC100A|Unknown Cache|48.5|9.25|A & <B> ""C"" 'D'"))
            ' German culture uses a comma decimal, so the export must format numbers on its own to
            ' still write "48.5".
            app.Run(Sub() Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE"))
            Dim text As String = app.Export(Path.Combine(Server.Work, "escape_Solved_a.gpx"))
            ' Restores the culture on the form's thread before asserting, so a failed assertion
            ' cannot leave de-DE behind for later tests.
            app.Run(Sub() Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture)
            Assert.Contains("<name>A &amp; &lt;B&gt; &quot;C&quot; &apos;D&apos;</name>", text)
            Assert.Contains("<wpt lat=""48.5"" lon=""9.25"">", text)
        End Using
    End Sub

    <Fact>
    Public Sub Gpx_OnlyGcIdsTheFirstOfARepeatAndEnabledTypesAreQueried()
        Using app As New App(App.SignedIn())
            Dim from As Integer = Server.Requests.Count
            app.Load(Gpx.Write("parse", "WP100A|Unknown Cache|48.5|9.25|Wegpunkt", "GC100A|Unknown Cache|48.5|9.25|Erster", "GC100A|Unknown Cache|48.5|9.25|Zweiter",
                               "GC100F|Traditional Cache|49|9.7|Tradi", "GC100D|Letterbox Hybrid|48.8|9.5|Box"))
            ' The WP code is dropped, and the repeated GC100A keeps its first name "Erster".
            ' Traditional and Letterbox caches are not listed as rows.
            Assert.Equal({"GC100A|Geocache|Unknown Cache|Erster|N48° 30.000|E9° 15.000|Final am Baum [baum]"}, app.Rows())
            ' The count 3 matches the distinct GC codes left after the WP entry and the repeat are
            ' removed.
            Assert.Equal("3 " & Res.Message1021, app.Form.ToolStripStatusLabel1.Text)
            Assert.Equal({"GC100A"}, Server.Queried(from))
        End Using
    End Sub

    <Fact>
    Public Sub Gpx_BrokenFileKeepsTheCachesReadBeforeTheFault()
        Dim file As String = Gpx.Write("broken", JobTests.Caches(0))
        ' The unclosed wpt makes the XML invalid after the first cache, so parsing fails partway
        ' through.
        IO.File.AppendAllText(file, "<wpt lat=")
        Using app As New App(App.SignedIn())
            Dim before = app.Worker()
            app.Click(app.Form.LoadGPXFileToolStripMenuItem)
            app.ChooseFile(file)
            ' The dialog is matched by the text before its {0} placeholder, because the program
            ' fills that part in at run time.
            app.Answer(Split(Res.Message1035, "{0}")(0))
            app.WaitDone(before)
            Assert.Equal({JobTests.Solved}, app.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub StateFile_ShortLinesSkippedAndChangedCoordinatesQueriedAgain()
        Dim file As String = Gpx.Write("state", JobTests.Caches)
        ' The GC100G line carries one field fewer than the GC100A line and is skipped. The GC100A
        ' line stores latitude 48, unlike the 48.5 used elsewhere for GC100A, so both caches are
        ' queried again.
        IO.File.WriteAllLines(StateFile("state"), {StateLine("GC100G", "49.1", "9.8", "1"), StateLine("GC100A", "48", "9.25", "0", "alt")})
        Using app As New App(App.SignedIn())
            Dim from As Integer = Server.Requests.Count
            app.Load(file)
            Assert.Equal({JobTests.Solved}, app.Rows())
            ' All codes go out in one request, joined by commas.
            Assert.Equal({"GC100A,GC100B,GC100G"}, Server.Queried(from))
        End Using
    End Sub

    <Fact>
    Public Sub Batches_FiftyCachesARequestAndTheRestAtTheEnd()
        Using app As New App(App.SignedIn())
            Dim from As Integer = Server.Requests.Count
            app.Load(Gpx.Write("batches", Enumerable.Range(2000, 120).Select(Function(i) "GC" & i & "|Unknown Cache|48|9|Rätsel " & i).ToArray()))
            ' 120 codes split into full batches of 50, and the remaining 20 are sent last.
            Assert.Equal({50, 50, 20}, Server.Queried(from).Select(Function(codes) Split(codes, ",").Length).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Batches_FailedRequestDroppedOnCancelAndOnOkAtTheEnd()
        Using app As New App(App.SignedIn())
            ' Nothing listens on loopback port 9, so every request fails and the retry dialog
            ' appears.
            Environment.SetEnvironmentVariable("PELVENEX_SERVER", "http://127.0.0.1:9")
            Try
                For Each answer In {DialogResult.Cancel, DialogResult.OK}
                    Dim before = app.Worker()
                    app.Click(app.Form.LoadGPXFileToolStripMenuItem)
                    app.ChooseFile(Gpx.Write("failed", JobTests.Caches))
                    ' GC100A is the code filled into the failure message, and the dialog is
                    ' answered with Cancel on the first pass and OK on the second.
                    app.Answer(rpl(Res.Message1023, "GC100A", "", "", "", ""), answer)
                    app.WaitDone(before)
                    Assert.Equal(If(answer = DialogResult.Cancel, Res.Message1026, Res.Message1013), app.Form.ToolStripStatusLabel4.Text)
                    Assert.Empty(app.Rows())
                    ' With either answer the state file is created but stays empty.
                    Assert.Empty(IO.File.ReadAllText(StateFile("failed")))
                Next
            Finally
                Environment.SetEnvironmentVariable("PELVENEX_SERVER", Server.Address)
            End Try
            ' The batch given up with OK is not sent with the caches of the next file.
            Dim from As Integer = Server.Requests.Count
            app.Load(Gpx.Write("next", JobTests.Caches(6)))
            Assert.Equal({"GC100G"}, Server.Queried(from))
            Assert.Empty(app.Rows())
        End Using
    End Sub

    <Fact>
    Public Sub Zip_EntriesLeavingTheFolderAreSkipped()
        Dim zip As String = Path.Combine(Server.Work, "flucht.zip")
        Using archive = ZipFile.Open(zip, ZipArchiveMode.Create)
            ' This entry would land outside the target folder. Unzip must leave it out of the
            ' returned list and must not write it.
            archive.CreateEntry("../ausserhalb.gpx")
            archive.CreateEntry("innen/drin.gpx")
        End Using
        Dim target As String = Path.Combine(Server.Work, "entpackt")
        Assert.Equal({"innen/drin.gpx"}, Global.PelveNex.ZIP.Unzip(zip, target).Cast(Of String).ToArray())
        Assert.False(IO.File.Exists(Path.Combine(Server.Work, "ausserhalb.gpx")))
        Assert.True(IO.File.Exists(Path.Combine(target, "innen", "drin.gpx")))
    End Sub

    <Fact>
    Public Sub Update_FailedRequestGivesEmptyResultsAndTheCurrentMessage()
        Using app As New App()
            Environment.SetEnvironmentVariable("PELVENEX_SERVER", "http://127.0.0.1:9")
            Try
                ' Both values start as "x", which proves the failed check overwrites them with
                ' empty strings.
                Dim version As String = "x", installer As String = "x"
                app.Form.CheckOnlineVersion(version, installer)
                Assert.Equal({"", ""}, {version, installer})
                app.Click(app.Form.AufToolStripMenuItem)
                app.Answer(Res.Message1007)
            Finally
                Environment.SetEnvironmentVariable("PELVENEX_SERVER", Server.Address)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Login_FailedSignInWarnsAndKeepsNoCookie()
        Using app As New App()
            Dim before = app.Worker()
            app.Click(app.Form.LoadGPXFileToolStripMenuItem)
            app.ChooseFile(Gpx.Write("login", "GC100F|Traditional Cache|49|9.7|Tradi"))
            ' A wrong password makes the sign-in fail, and the warning is answered before the
            ' worker finishes.
            app.SignIn("falsch")
            app.Answer(rpl(Res.Message1034, "", "", "", "", ""))
            app.WaitDone(before)
            ' GetSetting returns "" when no value was ever stored, so a failed sign-in must leave
            ' LastCookie unset or empty.
            Assert.Equal("", GetSetting("MysterTracker", "Settings", "LastCookie"))
        End Using
    End Sub
End Class

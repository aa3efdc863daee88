' Loads a GPX cache file, which may first be extracted from a ZIP, and lists the caches the web
' service reports as having corrected coordinates, then exports them as a new GPX file with
' coloured symbols. MainForm_Load restores the settings from the registry. StartProcessing logs in
' and then starts ProcessGPX on a worker thread. ProcessGPX parses the waypoints, merges them with
' a per-file state text file and sends changed caches in batches through AddToCheckList.
' AddToCheckList queries the service and rewrites the state lines. Worker results reach the grid
' only through UpdateStatus, which moves the call to the UI thread. GenerateWaypointXML writes the
' caches in listedCaches, and in GGZ mode Timer1 runs the export and closes the form once
' processing ends.
Imports System.Net
Imports System.IO
Imports System.Text

Public Class MainForm
    Inherits System.Windows.Forms.Form
    Private Const isBeta As Boolean = False
    ''' <summary>
    ''' 0 disables login, and 1 or 2 selects which login menu item is checked. The value 2 is passed
    ''' to getCookie as True.
    ''' </summary>
    Private loginwww As Integer
    ''' <summary>
    ''' Symbol ID for caches without an override or keyword hit. IDs 0 to 7 index colorConst and the
    ''' colour images, and 8 means the own symbol named by symbolName. It defaults to 5, which is
    ''' Red.
    ''' </summary>
    Private symbolCol As Integer
    Private gpxFile As String
    ''' <summary>
    ''' Non-empty only when gpxFile was extracted from this ZIP. ProcessGPX then unzips it again
    ''' before parsing.
    ''' </summary>
    Private zipfile As String
    ''' <summary>
    ''' Set on the UI thread by the status label prompt and by a cancelled batch in AddToCheckList.
    ''' The ProcessGPX loop reads it after each processed cache.
    ''' </summary>
    Private cancelFlag As Boolean
    Private symbolName As String
    ''' <summary>
    ''' These four type filters hold 0 or 1. They are flipped with 1 - value and stored as text in
    ''' the registry.
    ''' </summary>
    Private processMystery As Integer
    Private processMulti As Integer
    Private processLetterbox As Integer
    Private processWherigo As Integer
    Private useLastFile As Integer
    ''' <summary>
    ''' Login cookie string passed to every web service call. It is stored in the registry only when
    ''' it contains "gspkauth=".
    ''' </summary>
    Private useCookie As String
    ''' <summary>
    ''' Position matters: index i is symbol ID i, keyword slot i and the colour part of the exported
    ''' "Navaid, &lt;colour&gt;" symbol.
    ''' </summary>
    Private colorConst() As String = {"Amber", "Black", "Blue", "Green", "Orange", "Red", "Violet", "White"}
    ''' <summary>
    ''' One keyword per colour, sized to colorConst in MainForm_Load and stored in the registry
    ''' under its index.
    ''' </summary>
    Private keywords() As String
    ''' <summary>
    ''' Every cacheClass added to the grid by UpdateStatus. It is the only source for the GPX export
    ''' and is cleared together with the grid in StartProcessing.
    ''' </summary>
    Private listedCaches As New Collection
    Private autostart As Boolean = False
    Private ggzmode As Boolean = False
    ''' <summary>
    ''' This first instance is never started, so IsAlive stays False until StartProcessing replaces
    ''' it with a running thread.
    ''' </summary>
    Private thread As New Threading.Thread(AddressOf ProcessGPX)

    ''' <summary>
    ''' Order matters: file arguments are handled before SaveGPXFilename so a file given on the
    ''' command line is stored. The menu checks are set from the same registry values that the
    ''' processing code reads.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim startup As String
        Dim param() As String, conti As Integer
        Dim intval As Integer

        Me.Text = Application.ProductName & " - " & IIf(isBeta, "BETA BETA BETA", Replace(Application.ProductVersion, ".0.0", ""))
        'Read last GPX file from registry
        gpxFile = GetSetting("MysterTracker", "Settings", "GPXFile")
        zipfile = GetSetting("MysterTracker", "Settings", "ZIPFile")
        'Get installation path and save it for external webservice requests and upgrades
        SaveSetting("MysterTracker", "Installation", "ExecutablePath", Application.ExecutablePath)
        'Clear save filename
        SaveSetting("MysterTracker", "GGZ", "LastWaypointFile", "")
        'Check for parameters
        param = Environment.GetCommandLineArgs
        ' Index 0 is the executable itself. An argument counts as a file when ".gpx" or ".zip"
        ' appears anywhere in it, case-insensitively, and a later file argument replaces an
        ' earlier one.
        For conti = LBound(param) To UBound(param)
            If param(conti) = "/GGZ" Then
                ggzmode = True
                param(conti) = ""
            End If
            If param(conti) <> "" And InStr(LCase(param(conti)), ".gpx") > 0 Then
                'Filename was given -> autostart
                gpxFile = Replace(param(conti), """", "")
                zipfile = ""
                autostart = True
            ElseIf param(conti) <> "" And InStr(LCase(param(conti)), ".zip") > 0 Then
                'ZIP File -> Unzip & go
                startup = UnzipGPXFile(Replace(param(conti), """", ""))
                If startup <> "" Then
                    zipfile = Replace(param(conti), """", "")
                    gpxFile = startup
                    autostart = True
                End If
            End If
        Next
        Label2.Visible = ggzmode
        'Save file into settings (if not zip)
        SaveGPXFilename()
        'Read process settings from registry
        processMystery = Val(GetSetting("MysterTracker", "Settings", "ProcessMystery", "1"))
        ProcessMysteryCachesToolStripMenuItem.Checked = (processMystery = 1)
        processMulti = Val(GetSetting("MysterTracker", "Settings", "ProcessMulti", "0"))
        ProcessMultiCachesToolStripMenuItem.Checked = (processMulti = 1)
        processLetterbox = Val(GetSetting("MysterTracker", "Settings", "ProcessLetterbox", "0"))
        ProcessLetterboxCachesToolStripMenuItem.Checked = (processLetterbox = 1)
        processWherigo = Val(GetSetting("MysterTracker", "Settings", "ProcessWherigo", "0"))
        ProcessWherigoCachesToolStripMenuItem.Checked = (processWherigo = 1)
        'Read use last file from registry
        useLastFile = Val(GetSetting("MysterTracker", "Settings", "UseLastFile", "1"))
        UseLastFileToolStripMenuItem.Checked = (useLastFile = 1)
        'Get login settings
        loginwww = Val(GetSetting("MysterTracker", "Settings", "LoginWWW", "1"))
        LoginToolStripMenuItem1.Checked = (loginwww = 1)
        LoginToolStripMenuItem2.Checked = (loginwww = 2)
        'Restore the windows size to last known value
        intval = Val(GetSetting("MysterTracker", "Settings", "Width", "0"))
        If intval > 0 Then
            Me.Width = intval
        End If
        intval = Val(GetSetting("MysterTracker", "Settings", "Height", "0"))
        If intval > 0 Then
            Me.Height = intval
        End If
        'Read symbol color from registry
        symbolCol = Val(GetSetting("MysterTracker", "Settings", "SymbolColor", "5"))
        AmberToolStripMenuItem.Checked = (symbolCol = 0)
        SchwarzToolStripMenuItem.Checked = (symbolCol = 1)
        BlauToolStripMenuItem.Checked = (symbolCol = 2)
        GrünToolStripMenuItem.Checked = (symbolCol = 3)
        OrangeToolStripMenuItem.Checked = (symbolCol = 4)
        RotToolStripMenuItem.Checked = (symbolCol = 5)
        ViolettToolStripMenuItem.Checked = (symbolCol = 6)
        WeissToolStripMenuItem.Checked = (symbolCol = 7)
        EigenesSymbolToolStripMenuItem.Checked = (symbolCol = 8)
        symbolName = GetSetting("MysterTracker", "Settings", "SymName", "Light")
        ' Shows the stored own-symbol name inside the menu text, for example Eigenes: "Light".
        EigenesSymbolToolStripMenuItem.Text = "Eigenes: """ & symbolName & """"
        'Get last cookie value
        useCookie = GetSetting("MysterTracker", "Settings", "LastCookie", "")
        'Create Context menu for symbol changing
        intval = 0
        For Each item As ToolStripItem In SymbolToolStripMenuItem.DropDownItems
            ContextMenuStrip1.Items.Add(item.Text, getSolidBackgroundSymbolByID(intval))
            intval = intval + 1
        Next
        'Read keywords
        ReDim keywords(UBound(colorConst))
        For conti = LBound(keywords) To UBound(keywords)
            keywords(conti) = GetSetting("MysterTracker", "Keywords", conti.ToString, "")
        Next conti
    End Sub

    ''' <summary>
    ''' Autostart waits until the form is visible because StartProcessing may show the login dialog
    ''' and writes to the status bar.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Check if start is needed
        If autostart And gpxFile <> "" And File.Exists(gpxFile) Then
            StartProcessing()
        End If
    End Sub

    ''' <summary>
    ''' Closing is refused while the worker runs. The window size is saved even when the close is
    ''' cancelled.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If thread.IsAlive Then
            MsgBox(My.Resources.Message1004, MsgBoxStyle.Exclamation)
            e.Cancel = True
        End If
        'Save the windows size for the next time it is opened
        SaveSetting("MysterTracker", "Settings", "Width", Me.Width.ToString)
        SaveSetting("MysterTracker", "Settings", "Height", Me.Height.ToString)
    End Sub

    ''' <summary>
    ''' Filter index 1 is used for GPX and 2 for ZIP, based on which file was last chosen. A ZIP
    ''' that yields no matching GPX leaves the previous selection untouched and starts nothing.
    ''' </summary>
    Private Sub LoadGPXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadGPXFileToolStripMenuItem.Click
        Dim dlg As New OpenFileDialog
        Dim unzip As String
        Dim chosen As String

        'Configure dialog
        dlg.Filter = My.Resources.FileMask
        dlg.ReadOnlyChecked = True
        dlg.ValidateNames = True
        dlg.Multiselect = False
        'Set last known selection
        If zipfile = "" Then
            dlg.FileName = gpxFile
            dlg.FilterIndex = 1
            If gpxFile <> "" Then
                dlg.InitialDirectory = System.IO.Path.GetDirectoryName(gpxFile)
            End If
        Else
            dlg.FileName = zipfile
            dlg.FilterIndex = 2
            dlg.InitialDirectory = System.IO.Path.GetDirectoryName(zipfile)
        End If
        'Open file selection
        If dlg.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            chosen = dlg.FileName
            If LCase(System.IO.Path.GetExtension(chosen)) = ".zip" Then
                unzip = UnzipGPXFile(chosen)
                If unzip = "" Then
                    Exit Sub
                End If
                zipfile = chosen
                gpxFile = unzip
            Else
                zipfile = ""
                gpxFile = chosen
            End If
            'Save file into settings (if not zip)
            SaveGPXFilename()
            'Start processing GPX file
            StartProcessing()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub

    Private Sub ProcessMysteryCachesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessMysteryCachesToolStripMenuItem.Click
        ProcessMysteryCachesToolStripMenuItem.Checked = Not ProcessMysteryCachesToolStripMenuItem.Checked
        ' 1 - value flips between 0 and 1, keeping the field in step with the menu check mark.
        processMystery = 1 - processMystery
        SaveSetting("MysterTracker", "Settings", "ProcessMystery", processMystery.ToString)
    End Sub

    Private Sub ProcessMultiCachesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessMultiCachesToolStripMenuItem.Click
        ProcessMultiCachesToolStripMenuItem.Checked = Not ProcessMultiCachesToolStripMenuItem.Checked
        processMulti = 1 - processMulti
        SaveSetting("MysterTracker", "Settings", "ProcessMulti", processMulti.ToString)
    End Sub

    Private Sub ProcessLetterboxCachesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessLetterboxCachesToolStripMenuItem.Click
        ProcessLetterboxCachesToolStripMenuItem.Checked = Not ProcessLetterboxCachesToolStripMenuItem.Checked
        processLetterbox = 1 - processLetterbox
        SaveSetting("MysterTracker", "Settings", "ProcessLetterbox", processLetterbox.ToString)
    End Sub

    Private Sub ProcessWherigoCachesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessWherigoCachesToolStripMenuItem.Click
        ProcessWherigoCachesToolStripMenuItem.Checked = Not ProcessWherigoCachesToolStripMenuItem.Checked
        processWherigo = 1 - processWherigo
        SaveSetting("MysterTracker", "Settings", "ProcessWherigo", processWherigo.ToString)
    End Sub

    ''' <summary>
    ''' Both login items share this handler. The clicked one becomes the only checked item, and the
    ''' informational message is shown on every click.
    ''' </summary>
    Private Sub LoginToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoginToolStripMenuItem1.Click, LoginToolStripMenuItem2.Click
        LoginToolStripMenuItem1.Checked = sender.Equals(LoginToolStripMenuItem1)
        LoginToolStripMenuItem2.Checked = sender.Equals(LoginToolStripMenuItem2)
        If sender.Equals(LoginToolStripMenuItem1) Then
            loginwww = 1
        ElseIf sender.Equals(LoginToolStripMenuItem2) Then
            loginwww = 2
        End If
        ' Str puts a leading space before positive numbers, for example Str(2) = " 2", so Trim is
        ' needed before saving.
        SaveSetting("MysterTracker", "Settings", "LoginWWW", Trim(Str(loginwww)))
        'Warning message when changing settings
        MsgBox(PublicStuff.rpl(My.Resources.Message1033, "", "", "", "", ""), vbInformation)
    End Sub


    ''' <summary>
    ''' For the own-symbol item, the name dialog opens first. Cancelling it or leaving the name
    ''' empty exits before any check mark or symbolCol changes. Afterwards every grid row is
    ''' redrawn, because rows without an override or keyword now take the new default.
    ''' </summary>
    Private Sub SymbolSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchwarzToolStripMenuItem.Click, AmberToolStripMenuItem.Click, BlauToolStripMenuItem.Click, GrünToolStripMenuItem.Click, OrangeToolStripMenuItem.Click, RotToolStripMenuItem.Click, ViolettToolStripMenuItem.Click, WeissToolStripMenuItem.Click, EigenesSymbolToolStripMenuItem.Click
        Dim dia As OwnSymbolForm
        Dim row As DataGridViewRow

        If sender.Equals(EigenesSymbolToolStripMenuItem) Then
            'Open dialog to enter/select own symbol
            dia = New OwnSymbolForm
            dia.symName = symbolName
            dia.ShowDialog()
            If dia.DialogResult = Windows.Forms.DialogResult.Cancel Or dia.symName = "" Then Exit Sub
            SaveSetting("MysterTracker", "Settings", "SymName", dia.symName)
            symbolName = dia.symName
            EigenesSymbolToolStripMenuItem.Text = "Eigenes: """ & dia.symName & """"
        End If
        AmberToolStripMenuItem.Checked = sender.Equals(AmberToolStripMenuItem)
        SchwarzToolStripMenuItem.Checked = sender.Equals(SchwarzToolStripMenuItem)
        BlauToolStripMenuItem.Checked = sender.Equals(BlauToolStripMenuItem)
        GrünToolStripMenuItem.Checked = sender.Equals(GrünToolStripMenuItem)
        OrangeToolStripMenuItem.Checked = sender.Equals(OrangeToolStripMenuItem)
        RotToolStripMenuItem.Checked = sender.Equals(RotToolStripMenuItem)
        ViolettToolStripMenuItem.Checked = sender.Equals(ViolettToolStripMenuItem)
        WeissToolStripMenuItem.Checked = sender.Equals(WeissToolStripMenuItem)
        EigenesSymbolToolStripMenuItem.Checked = sender.Equals(EigenesSymbolToolStripMenuItem)
        If sender.Equals(AmberToolStripMenuItem) Then
            symbolCol = 0
        ElseIf sender.Equals(SchwarzToolStripMenuItem) Then
            symbolCol = 1
        ElseIf sender.Equals(BlauToolStripMenuItem) Then
            symbolCol = 2
        ElseIf sender.Equals(GrünToolStripMenuItem) Then
            symbolCol = 3
        ElseIf sender.Equals(OrangeToolStripMenuItem) Then
            symbolCol = 4
        ElseIf sender.Equals(RotToolStripMenuItem) Then
            symbolCol = 5
        ElseIf sender.Equals(ViolettToolStripMenuItem) Then
            symbolCol = 6
        ElseIf sender.Equals(WeissToolStripMenuItem) Then
            symbolCol = 7
        ElseIf sender.Equals(EigenesSymbolToolStripMenuItem) Then
            symbolCol = 8
        End If
        'Update all symbols
        For Each row In DataGridView1.Rows
            ' Cell 0 holds the cache ID and cell 6 its notes, which are the inputs
            ' getSymbolByCache needs. Per-cache overrides and keyword hits still win over the new
            ' colour.
            row.Cells(2).Value = getSymbolByCache(row.Cells(0).Value, row.Cells(6).Value)
        Next
        SaveSetting("MysterTracker", "Settings", "SymbolColor", symbolCol.ToString)
    End Sub

    Private Sub UseLastFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseLastFileToolStripMenuItem.Click
        UseLastFileToolStripMenuItem.Checked = Not UseLastFileToolStripMenuItem.Checked
        useLastFile = 1 - useLastFile
        SaveSetting("MysterTracker", "Settings", "UseLastFile", useLastFile.ToString)
        'Warning message when changing settings
        If useLastFile = 1 Then
            MsgBox(My.Resources.Message1039, vbInformation)
        End If
    End Sub


    ''' <summary>
    ''' Saves only when the dialog is not cancelled. Each slot is written under its index, so slot
    ''' positions must keep matching colorConst.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        Dim dlg As New KeywordForm
        Dim conti As Integer

        'Showing keyword dialog
        dlg.colorConst = colorConst
        dlg.keyWords = keywords
        dlg.ShowDialog()
        If dlg.DialogResult <> Windows.Forms.DialogResult.Cancel Then
            'Save keywords
            keywords = dlg.keyWords
            For conti = LBound(keywords) To UBound(keywords)
                SaveSetting("MysterTracker", "Keywords", conti.ToString, keywords(conti))
            Next conti
        End If
    End Sub

    Private Sub OnlineDokumentationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OnlineDokumentationToolStripMenuItem.Click
        OpenBrowser("http://www.tracker-home.example/mysterytracker/")
    End Sub

    ''' <summary>
    ''' Uses the current cookie to fetch the user's name and remaining request count. A positive
    ''' seconds-to-live value is added to the current time, so 3600 shows a refresh time one hour
    ''' from now.
    ''' </summary>
    Private Sub VersionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionToolStripMenuItem.Click
        Dim live As WS_GeocacheUser
        Dim nextupdate As String = ""
        Dim nexttime As Date

        live = WebService.GetUserLiveData(useCookie)
        If Val(live.geocacheLimits.liteCallsSecondsToLive) > 0 Then
            nexttime = Now.AddSeconds(Val(live.geocacheLimits.liteCallsSecondsToLive))
            nextupdate = "Refresh at " & nexttime.ToString
        End If
        MsgBox(Application.ProductName & " - " & Application.ProductVersion & vbCrLf & _
                    "(c)2011,2019 Max Sample (MXS)" & vbCrLf & _
                    "contact@mail.example" & vbCrLf & vbCrLf & _
                    live.username & vbCrLf & _
                    "Remaining Requests: " & live.geocacheLimits.liteCallsRemaining.ToString & vbCrLf & _
                    nextupdate, vbInformation)
    End Sub

    Private Sub AufToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AufToolStripMenuItem.Click
        Dim curInstaller As String = ""
        Dim curVersion As String = ""

        ' Both arguments are filled ByRef. They come back empty when the server cannot be reached
        ' or its answer has no separator.
        CheckOnlineVersion(curVersion, curInstaller)
        ' Versions are compared by number, so 1.10 is newer than 1.9. An empty curVersion after a
        ' failed check doesn't parse, so the up-to-date message shows.
        Dim online As Version = Nothing
        If Version.TryParse(curVersion, online) AndAlso online > New Version(Application.ProductVersion) Then
            If MsgBox(PublicStuff.rpl(My.Resources.Message1006, curVersion, "", "", "", ""), vbInformation + vbYesNo) = MsgBoxResult.Yes Then
                OpenBrowser("http://www.tracker-home.example/mysterytracker/" & curInstaller)
            End If
        Else
            MsgBox(My.Resources.Message1007, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Opens the cache page using the GC code in the first selected row. A selected row is
    ''' required.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        'Start the GC page for the selected row
        OpenBrowser("http://coord.info/" + DataGridView1.SelectedRows(0).Cells("GCName").Value)
    End Sub

    Private Sub DataGridView1_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDown
        ' Mono's DataGridView doesn't open the symbol column's context menu itself.
        If e.Button = MouseButtons.Right And e.ColumnIndex = 2 And e.RowIndex >= 0 And Type.GetType("Mono.Runtime") IsNot Nothing Then ContextMenuStrip1.Show(Cursor.Position)
    End Sub

    ''' <summary>
    ''' The clicked item's position is its symbol ID. It is shown on the first selected row and
    ''' stored per cache under CacheSymbols. getSymbolIDByCache checks that store first, so it
    ''' overrides both the default colour and keyword matches.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Dim i As Integer = 0
        Dim row As DataGridViewRow

        For Each item As ToolStripItem In ContextMenuStrip1.Items
            If item.Equals(e.ClickedItem) Then
                'Found the item
                row = DataGridView1.SelectedRows(0)
                row.Cells(2).Value = getSymbolByID(i)
                SaveSetting("MysterTracker", "CacheSymbols", row.Cells(0).Value, i.ToString)
                Exit For
            End If
            i = i + 1
        Next
    End Sub


    ''' <summary>
    ''' Runs on the UI thread before the worker starts. The form is disabled while getCookie runs. A
    ''' cookie without "gspkauth=" only produces a warning and processing continues with it. The
    ''' grid and listedCaches are cleared together so the export matches what is shown.
    ''' </summary>
    Private Sub StartProcessing()
        If loginwww > 0 Then
            Dim login As New Loginform

            ToolStripStatusLabel4.Text = "Login..."
            Refresh()
            Me.Enabled = False
            ' The previous cookie is passed in, and whatever comes back replaces it even if the
            ' login failed.
            useCookie = login.getCookie(loginwww = 2, useCookie)
            Me.Enabled = True
            If InStr(useCookie, "gspkauth=") = 0 Then
                MsgBox(PublicStuff.rpl(My.Resources.Message1034, "", "", "", "", ""), vbExclamation)
            Else
                SaveSetting("MysterTracker", "Settings", "LastCookie", useCookie)
            End If
            ToolStripStatusLabel4.Text = ""
            Refresh()
        Else
            useCookie = ""
        End If
        Me.Text = Application.ProductName & " - " & System.IO.Path.GetFileName(gpxFile)
        'Clear data
        DataGridView1.Rows.Clear()
        listedCaches.Clear()
        'Start new thread to process data
        thread = New Threading.Thread(AddressOf ProcessGPX)
        thread.Start()
    End Sub


    'Cross-Thread processing
    Private Sub UpdateStatus(ByVal sender As Object, ByVal e As UpdateStatusEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(AddressOf UpdateStatus), sender, e)
        Else
            Dim row As DataGridViewRow

            ' A cache is added to both the grid and listedCaches in one step. The symbol comes
            ' from the cache ID and its notes.
            If e.addCache IsNot Nothing Then
                row = New DataGridViewRow
                row.CreateCells(DataGridView1)
                row.Cells(0).Value = e.addCache.id
                row.Cells(1).Value = e.addCache.type
                row.Cells(2).Value = getSymbolByCache(e.addCache.id, e.addCache.notes)
                row.Cells(3).Value = e.addCache.name
                row.Cells(4).Value = MakeLat(e.addCache.lat)
                row.Cells(5).Value = MakeLon(e.addCache.lon)
                row.Cells(6).Value = e.addCache.notes
                DataGridView1.Rows.Add(row)
                listedCaches.Add(e.addCache)
            End If
            'Content building
            ToolStripStatusLabel1.Text = e.boxText1
            ' Status label 2 always shows the current grid row count rather than a value carried
            ' in the args.
            ToolStripStatusLabel2.Text = DataGridView1.Rows.Count.ToString & " " & My.Resources.Message1010
            ToolStripStatusLabel3.Text = e.boxText3
            ToolStripStatusLabel4.Text = e.boxText4
            ' Maximum is set before Value so the new Value is never compared against an older,
            ' smaller Maximum. For example, 0 of 0 at the start and then 12 of 40.
            ToolStripProgressBar1.Maximum = e.progressMax
            ToolStripProgressBar1.Value = e.progressCur
            'Button enabling / Disabling
            MenuStrip1.Enabled = e.GUIEnabled
            Button2.Enabled = e.GUIEnabled
            'Check if GGZ timer activation is needed
            If e.ActivateGPXTimer Then Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only moves the call to the UI thread. The final UpdateStatus in ProcessGPX has already
    ''' re-enabled the controls.
    ''' </summary>
    Private Sub FinishThread(ByVal sender As Object, ByVal e As EventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New EventHandler(AddressOf FinishThread), sender, e)
        Else
            'Buttons etc already updated
        End If
    End Sub


    ''' <summary>
    ''' The worker is paused while the question is shown. Choosing Cancel sets cancelFlag, which
    ''' ProcessGPX reads after its next processed cache.
    ''' </summary>
    Private Sub ToolStripStatusLabel4_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel4.Click
        'Click on status label -> ask for cancel
        If thread.IsAlive Then
            thread.Suspend()
            If MsgBox(PublicStuff.rpl(My.Resources.Message1003, "", "", "", "", ""), vbInformation + vbOKCancel) = MsgBoxResult.Cancel Then cancelFlag = True
            thread.Resume()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GenerateWaypointXML()
    End Sub

    ''' <summary>
    ''' Nothing is written while the grid is empty. The default file name is the GPX base name plus
    ''' "_Solved_" and today's date in dd-MMM-yy form.
    ''' </summary>
    Private Sub GenerateWaypointXML()
        Dim dlg As New SaveFileDialog
        Dim output As IO.TextWriter
        Dim cache As cacheClass
        Dim intval As Integer
        Dim Path As String
        Dim filename As String

        If DataGridView1.Rows.Count < 1 Then
            MsgBox(My.Resources.Message1037, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        dlg.FileName = System.IO.Path.GetFileNameWithoutExtension(gpxFile) & "_Solved_" & Format(Date.Today, "dd-MMM-yy") & ".gpx"
        dlg.CheckPathExists = True
        If dlg.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            'Set GGZ connect file
            If ggzmode Then SaveSetting("MysterTracker", "GGZ", "LastWaypointFile", dlg.FileName)
            'Throw away all previous waypoints
            Path = System.IO.Path.GetDirectoryName(dlg.FileName) & "\"
            Do
                filename = Dir(Path & System.IO.Path.GetFileNameWithoutExtension(gpxFile) & "_Solved_*.gpx")
                If filename = "" Then Exit Do
                Try
                    Kill(Path & filename)
                Catch ex As Exception
                    Exit Do     'No access -> can't delete so don't wait for nothing
                End Try
            Loop
            'Since the file doesn't exist we save it
            output = New IO.StreamWriter(dlg.FileName, False, System.Text.Encoding.UTF8)
            output.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" ?>")
            output.WriteLine("<gpx xmlns=""http://www.topografix.com/GPX/1/1"" version=""1.1"" creator=""PelveNex"">")
            For Each cache In listedCaches
                ' Decimal ToString follows the current culture, so a comma separator is turned
                ' into a dot. For example, 48,1234 becomes 48.1234, as GPX requires.
                output.WriteLine("  <wpt lat=""" & Replace(cache.lat.ToString, ",", ".") & """ lon=""" & Replace(cache.lon.ToString, ",", ".") & """>")
                ' Uses the current local time with a literal Z, and the same time stamp is used
                ' for every waypoint in the file.
                output.WriteLine("    <time>" & Format(Now, "yyyy-MM-ddTHH:mm:ssZ") & "</time>")
                output.WriteLine("    <name>" & EncodeXML(cache.name) & "</name>")
                ' The notes fill both cmt and desc, and both are omitted when the notes are empty.
                If cache.notes <> "" Then
                    output.WriteLine("    <cmt>" & EncodeXML(cache.notes) & "</cmt>")
                    output.WriteLine("    <desc>" & EncodeXML(cache.notes) & "</desc>")
                End If
                output.WriteLine("    <link href=""http://coord.info/" & cache.id & """/>")
                ' IDs 0 to 7 give "Navaid, <colour>", so ID 5 writes "Navaid, Red". ID 8 writes
                ' the own symbol name, escaped for XML.
                intval = getSymbolIDByCache(cache.id, cache.notes)
                If intval <= UBound(colorConst) Then
                    'Standard color -> standard Garmin symbol
                    output.WriteLine("    <sym>Navaid, " & colorConst(intval) & "</sym>")
                Else
                    'Own color -> Own symbol -> name of symbol
                    output.WriteLine("    <sym>" & EncodeXML(symbolName) & "</sym>")
                End If
                output.WriteLine("  </wpt>")
            Next
            output.WriteLine("</gpx>")
            output.Close()
            MsgBox(My.Resources.Message1038, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by StartProcessing. All UI changes go through UpdateStatus
    ''' or Invoke. It parses the waypoints, filters them by type, reuses unchanged results from the
    ''' state file, sends the rest through AddToCheckList and rewrites the state file.
    ''' </summary>
    Private Sub ProcessGPX()
        Dim gpxCaches As New Collection
        Dim cache As cacheClass
        Dim lastcache As cacheClass
        Dim reader As System.Xml.XmlReader
        Dim readerSettings As System.Xml.XmlReaderSettings
        Dim conti As Integer
        Dim handleWPT As Boolean
        Dim bounceData As New UpdateStatusEventArgs
        Dim unchanged As Boolean
        Dim lastfile As String
        Dim lastreader As IO.StreamReader
        Dim lastwriter As IO.TextWriter
        Dim cachelist As Collection = New Collection
        Dim lastfields(4) As String

        'Unzip (if non GPX file) on the UI thread, which owns the status label and the message box
        If zipfile <> "" Then
            Me.Invoke(New MethodInvoker(Sub() UnzipGPXFile(zipfile)))
        End If
        cancelFlag = False
        bounceData.GUIEnabled = False
        bounceData.boxText1 = ""
        bounceData.boxText3 = ""
        bounceData.boxText4 = My.Resources.Message1020  'Parsing GPX file
        bounceData.progressCur = 0
        bounceData.progressMax = 0
        bounceData.addCache = Nothing
        UpdateStatus(Me, bounceData)
        'Do initial parsing of GPX file
        handleWPT = False
        cache = New cacheClass
        readerSettings = New System.Xml.XmlReaderSettings
        ' Fragment conformance and disabled character checking let the reader accept loosely
        ' formed files. Whitespace and comments are skipped so that only element and text nodes
        ' reach the loop.
        readerSettings.ConformanceLevel = System.Xml.ConformanceLevel.Fragment
        readerSettings.IgnoreWhitespace = True
        readerSettings.IgnoreComments = True
        readerSettings.CheckCharacters = False
        reader = System.Xml.XmlReader.Create(gpxFile, readerSettings)
        Try
            'Try parse GPX file
            While reader.Read()
                ' handleWPT is True only between a wpt start tag and its end tag. Name, url,
                ' urlname and type elements outside a waypoint are ignored, and a later matching
                ' element inside the same waypoint overwrites an earlier one.
                If LCase(reader.Name) = "wpt" And reader.NodeType = System.Xml.XmlNodeType.Element Then
                    'Start of new cache
                    cache = New cacheClass
                    handleWPT = True
                    'Read all data from attributes
                    If reader.HasAttributes Then
                        While reader.MoveToNextAttribute()
                            If LCase(reader.Name) = "lat" Then
                                ' Val always reads a dot as the decimal separator, so "48.1234"
                                ' parses the same in every culture. Text that is not a number
                                ' gives 0.
                                cache.lat = Val(reader.Value)
                            ElseIf LCase(reader.Name) = "lon" Then
                                cache.lon = Val(reader.Value)
                            End If
                        End While
                    End If
                ElseIf LCase(reader.Name) = "name" And handleWPT Then
                    'CacheName
                    cache.id = reader.ReadString
                ElseIf LCase(reader.Name) = "url" And handleWPT Then
                    'Cache URL
                    cache.url = reader.ReadString
                ElseIf LCase(reader.Name) = "urlname" And handleWPT Then
                    'Cache Long Name
                    cache.name = reader.ReadString
                ElseIf LCase(reader.Name) = "type" And handleWPT Then
                    'Type of cache
                    cache.type = reader.ReadString
                ElseIf LCase(reader.Name) = "wpt" And reader.NodeType = System.Xml.XmlNodeType.EndElement And handleWPT Then
                    'Add Cache to list
                    handleWPT = False
                    ' Only IDs starting with "GC" are kept. A repeated ID makes Collection.Add
                    ' throw, which is ignored, so the first occurrence wins.
                    If Mid(cache.id, 1, 2) = "GC" Then
                        Try
                            gpxCaches.Add(cache, cache.id)
                        Catch ex As Exception
                            'Cache Already added
                        End Try
                    End If
                End If
            End While
            reader.Close()
        Catch ex As Exception
            reader.Close()
            MsgBox(PublicStuff.rpl(My.Resources.Message1035, ex.Message, "", "", "", ""), MsgBoxStyle.Exclamation)
        End Try
        'Start processing
        bounceData.boxText1 = Trim(Str(gpxCaches.Count)) & " " & My.Resources.Message1021
        bounceData.progressMax = gpxCaches.Count
        UpdateStatus(Me, bounceData)
        'LAST DATA
        lastfile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\PelveNex_" & System.IO.Path.GetFileNameWithoutExtension(gpxFile) & ".txt"
        If useLastFile And File.Exists(lastfile) Then
            'Read all data in dictionary
            lastreader = New StreamReader(lastfile)
            Do While lastreader.EndOfStream = False
                lastfields = Split(lastreader.ReadLine(), Chr(1))
                ' Lines with fewer than five fields are skipped.
                If UBound(lastfields) >= 4 Then
                    lastcache = New cacheClass
                    lastcache.id = lastfields(0)
                    lastcache.lat = lastfields(1)
                    lastcache.lon = lastfields(2)
                    lastcache.solved = (lastfields(3) = "1")
                    lastcache.notes = lastfields(4)
                    cachelist.Add(lastcache, lastcache.id)
                End If
            Loop
            lastreader.Close()
        End If
        'NEW DATA
        lastwriter = New StreamWriter(lastfile, False)
        ReDim lastfields(4)
        For conti = 1 To gpxCaches.Count
            cache = gpxCaches.Item(conti)
            bounceData.progressCur = conti
            bounceData.boxText3 = Trim(Str(conti)) & " - " & cache.id
            bounceData.addCache = Nothing
            UpdateStatus(Me, bounceData)
            'Check if reload is needed
            unchanged = False
            'Check search for mystery (unknown) cache, multi and letterbox and wherigo
            If cache.type <> "Geocache|Unknown Cache" And _
                    cache.type <> "Geocache|Multi-cache" And _
                    cache.type <> "Geocache|Letterbox Hybrid" And _
                    cache.type <> "Geocache|Wherigo Cache" Then
                'Other cache types are not processed
            ElseIf cache.type = "Geocache|Unknown Cache" And processMystery = 0 Then
                'Mystery (unknow) caches filt out
            ElseIf cache.type = "Geocache|Multi-cache" And processMulti = 0 Then
                'Multi Caches filt out
            ElseIf cache.type = "Geocache|Letterbox Hybrid" And processLetterbox = 0 Then
                'Letterbox caches filt out
            ElseIf cache.type = "Geocache|Wherigo Cache" And processWherigo = 0 Then
                'Wherigo caches filt out
            Else
                'Find current cache in the last data
                If cachelist.Contains(cache.id) Then
                    lastcache = cachelist.Item(cache.id)
                    cache.notes = lastcache.notes
                    cache.solved = lastcache.solved
                    ' The web request is skipped only when both coordinates equal the stored ones,
                    ' so a cache whose listed coordinates changed is queried again. Notes come from
                    ' the state file either way, the solved state only when the request is skipped.
                    unchanged = (cache.lat = lastcache.lat) And (cache.lon = lastcache.lon)
                End If
                ' New or moved caches lose their stored solved state and get a default URL when
                ' the GPX has none. They then wait in the batch, which writes their state lines
                ' once the service has answered.
                If unchanged = False Then
                    cache.solved = False
                    If cache.url = "" Then
                        'Classic cache -> default URL
                        cache.url = "http://coord.info/" & cache.id
                    End If
                    'Store in Cache for future check
                    AddToCheckList(cache, bounceData, lastwriter)
                End If
                ' Unchanged caches cost no request. A stored solved state puts the cache straight
                ' into the grid, and its previous values are written back so the next run still
                ' finds it.
                If unchanged Then
                    'Go into /dev/null mode, but copy previous data into writefile
                    If cache.solved Then
                        'Add solved to output window
                        bounceData.addCache = cache
                        UpdateStatus(Me, bounceData)
                    End If
                    lastfields(0) = cache.id
                    lastfields(1) = cache.lat
                    lastfields(2) = cache.lon
                    lastfields(3) = IIf(cache.solved, "1", "0")
                    lastfields(4) = cache.notes
                    lastwriter.WriteLine(Join(lastfields, Chr(1)))

                End If
                If cancelFlag Then Exit For 'Cancel button pressed, this doesn't really work now
            End If
        Next
        'Update last 
        AddToCheckList(Nothing, bounceData, lastwriter)
        lastwriter.Close()
        bounceData.GUIEnabled = True
        bounceData.boxText4 = IIf(cancelFlag, My.Resources.Message1026, My.Resources.Message1013)
        bounceData.addCache = Nothing
        ' In GGZ mode this makes UpdateStatus enable Timer1, which exports and closes the form.
        bounceData.ActivateGPXTimer = ggzmode
        UpdateStatus(Me, bounceData)
        FinishThread(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Queues caches and sends them as one comma-separated ID list once 50 are waiting, or when
    ''' called with Nothing. The Static list lives across calls and across runs. Each returned
    ''' geocache is matched back by referenceCode and gets a state line. Queued caches missing from
    ''' the answer are cleared without a line.
    ''' </summary>
    Private Sub AddToCheckList(ByVal addCache As cacheClass, ByVal statusData As UpdateStatusEventArgs, ByVal lastwriter As IO.TextWriter)
        Static cachelist As New List(Of cacheClass)
        Dim item As cacheClass
        Dim list As String
        Dim ourcache As cacheClass
        Dim lastfields(4) As String
        Dim items() As WS_Geocache

        'Check if caches are given
        If addCache IsNot Nothing Then
            'Add to list
            cachelist.Add(addCache)
            'Check if do sending again
            If cachelist.Count < 50 Then Exit Sub
        End If
        If cachelist.Count < 1 Then Exit Sub
        'Send request
        list = ""
        For Each item In cachelist
            If list = "" Then
                list = item.id
            Else
                list = list & "," & item.id
            End If
        Next
        'Send the request to The web service
        items = WebService.GetGeocacheLiveData(list, useCookie)
        ' Nothing means the request gave no result. On Cancel the batch is dropped without being
        ' written to the state file, so those caches are queried again next run. On OK the batch
        ' stays in the list and goes out again with the next added cache; after the final flush
        ' nothing follows, so it is dropped as on Cancel and not sent with the next run's caches.
        If items Is Nothing Then
            'Check for timeout, web error, user cancel
            If MsgBox(PublicStuff.rpl(My.Resources.Message1023, cachelist(0).id, "", "", "", ""), MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                ' Read by ProcessGPX after the current cache, and it selects the cancelled message
                ' at the end.
                cancelFlag = True   'User Cancel Flag -> action must be taken after loop termination
                cachelist.Clear()
                Exit Sub
            Else
                'user wants to continue
                If addCache Is Nothing Then cachelist.Clear()
            End If
        Else
            'Process all caches
            For Each w In items
                'Find matching cache in list
                ourcache = cachelist.Find(Function(p) p.id = w.referenceCode)
                'Check for correction information
                If w.userData.correctedCoordinates IsNot Nothing Then
                    If w.userData.foundDate.Year < 2000 Then
                        'Solved Cache
                        ourcache.solved = True
                        ourcache.notes = w.userData.note
                        statusData.addCache = ourcache
                        UpdateStatus(Me, statusData)
                    End If
                End If
                ' Written for every returned cache, solved or not, so an unchanged cache is
                ' skipped on the next run.
                lastfields(0) = ourcache.id
                lastfields(1) = ourcache.lat
                lastfields(2) = ourcache.lon
                lastfields(3) = IIf(ourcache.solved, "1", "0")
                lastfields(4) = ourcache.notes
                lastwriter.WriteLine(Join(lastfields, Chr(1)))
            Next
            cachelist.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Fires only in GGZ mode after processing. Disabling the timer first keeps it from firing
    ''' again while the save dialog is open, and the form closes after the export.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        GenerateWaypointXML()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the ZIP and its extracted GPX together, or the GPX alone with the ZIP cleared. When
    ''' neither file exists, gpxFile is blanked so no start is attempted with it.
    ''' </summary>
    Private Sub SaveGPXFilename()
        'Save file into settings (if not zip)
        If zipfile <> "" And gpxFile <> "" And File.Exists(zipfile) Then
            'Valid zipfilename and GPX file found
            SaveSetting("MysterTracker", "Settings", "GPXFile", gpxFile)
            SaveSetting("MysterTracker", "Settings", "ZIPFile", zipfile)
        ElseIf gpxFile <> "" And System.IO.File.Exists(gpxFile) Then
            'GPX file validated
            SaveSetting("MysterTracker", "Settings", "GPXFile", gpxFile)
            SaveSetting("MysterTracker", "Settings", "ZIPFile", "")
        Else
            'No valid file
            gpxFile = ""
        End If
    End Sub


    ''' <summary>
    ''' Resolution order: a per-cache override from the registry, then the first keyword slot whose
    ''' bracketed keyword appears in the notes, then symbolCol. For example, with keywords(5) =
    ''' "DONE" and notes "[done] ok", the upper-cased notes contain "[DONE]", so the result is 5.
    ''' Notes are upper-cased but the keyword is not, so a match needs the keyword in capitals.
    ''' </summary>
    Private Function getSymbolIDByCache(ByVal cacheid As String, ByVal notes As String) As Integer
        Dim col As String, conti As Integer

        'Check if symbol is overwritten
        col = GetSetting("MysterTracker", "CacheSymbols", cacheid, "")
        If col <> "" Then Return Val(col)
        getSymbolIDByCache = symbolCol
        'Check if notes contains key words
        For conti = LBound(keywords) To UBound(keywords)
            If notes <> "" Then
                If keywords(conti) <> "" Then
                    If InStr(UCase(notes), "[" & Trim(keywords(conti)) & "]") > 0 Then
                        'found a hit
                        Return conti
                    End If
                End If
            End If
        Next
    End Function

    Private Function getSymbolByCache(ByVal cacheid As String, ByVal notes As String) As Image
        getSymbolByCache = getSymbolByID(getSymbolIDByCache(cacheid, notes))
    End Function

    ''' <summary>
    ''' IDs 0 to 7 follow the colorConst order, and any other value, including 8, gives the custom
    ''' symbol.
    ''' </summary>
    Public Function getSymbolByID(ByVal id As Integer) As Image
        Select Case id
            Case 0
                Return My.Resources.Amber
            Case 1
                Return My.Resources.Black
            Case 2
                Return My.Resources.Blue
            Case 3
                Return My.Resources.Green
            Case 4
                Return My.Resources.Orange
            Case 5
                Return My.Resources.Red
            Case 6
                Return My.Resources.Violet
            Case 7
                Return My.Resources.White
            Case Else
                Return My.Resources.Custom
        End Select
    End Function

    ''' <summary>
    ''' Same mapping as getSymbolByID, using the solid-background images for the context menu
    ''' entries.
    ''' </summary>
    Public Function getSolidBackgroundSymbolByID(ByVal id As Integer) As Image
        Select Case id
            Case 0
                Return My.Resources.Amber_BG
            Case 1
                Return My.Resources.Black_BG
            Case 2
                Return My.Resources.Blue_BG
            Case 3
                Return My.Resources.Green_BG
            Case 4
                Return My.Resources.Orange_BG
            Case 5
                Return My.Resources.Red_BG
            Case 6
                Return My.Resources.Violet_BG
            Case 7
                Return My.Resources.White_BG
            Case Else
                Return My.Resources.Custom_BG
        End Select
    End Function

    ''' <summary>
    ''' Converts decimal degrees to degrees and decimal minutes. 48.5 gives "N48° 30.000", and
    ''' -12.25 gives "S12° 15.000". Zero counts as S because only values above 0 are N.
    ''' </summary>
    Public Function MakeLat(ByVal lat As Decimal) As String
        If lat > 0 Then
            MakeLat = "N"
        Else
            MakeLat = "S"
        End If
        MakeLat = MakeLat & Int(Math.Abs(lat)).ToString & "° " & Format(Math.Round((Math.Abs(lat) - Int(Math.Abs(lat))) * 60, 3), "00.000")
    End Function

    ''' <summary>
    ''' Same conversion for longitude. -7.1 gives "W7° 06.000" because minutes are padded to two
    ''' digits, and zero counts as W.
    ''' </summary>
    Public Function MakeLon(ByVal lon As Decimal) As String
        If lon > 0 Then
            MakeLon = "E"
        Else
            MakeLon = "W"
        End If
        MakeLon = MakeLon & Int(Math.Abs(lon)).ToString & "° " & Format(Math.Round((Math.Abs(lon) - Int(Math.Abs(lon))) * 60, 3), "00.000")
    End Function

    ''' <summary>
    ''' The ampersand is replaced first so the entities added afterwards are not escaped again. For
    ''' example, "A&amp;B&lt;C" becomes "A&amp;amp;B&amp;lt;C".
    ''' </summary>
    Private Function EncodeXML(ByVal text As String) As String
        text = Replace(text, "&", "&amp;")
        text = Replace(text, "<", "&lt;")
        text = Replace(text, ">", "&gt;")
        text = Replace(text, """", "&quot;")
        text = Replace(text, "'", "&apos;")
        EncodeXML = text
    End Function

    ''' <summary>
    ''' Expects the server text "version;installer". For example, "2.5;setup25.exe" gives curVersion
    ''' "2.5" and curInstaller "setup25.exe". Any exception, a missing ";" or a ";" as the first
    ''' character leaves both empty.
    ''' </summary>
    Public Sub CheckOnlineVersion(ByRef curVersion As String, ByRef curInstaller As String)
        Dim answerstream As IO.Stream
        Dim response As System.Net.HttpWebResponse
        Dim reader As IO.StreamReader
        Dim data As String
        Dim pos As Integer

        data = ""
        Try
            'REQUEST + RESPONSE
            response = WebRequest.Create(New Uri(ServerUrl("http://www.tracker-home.example/mysterytracker/currentversion.dat"))).GetResponse()
            answerstream = response.GetResponseStream()
            reader = New IO.StreamReader(answerstream)
            data = reader.ReadToEnd
            'CLOSETHIS
            reader.Close()
            answerstream.Close()
            response.Close()
        Catch ex As Exception
            'Error -> no update
        End Try
        pos = InStr(data, ";")
        If pos > 1 Then
            curVersion = Mid(data, 1, pos - 1)
            curInstaller = Mid(data, pos + 1)
        Else
            curVersion = ""
            curInstaller = ""
        End If
    End Sub

    ''' <summary>
    ''' Extracts the ZIP into the temp folder. It picks the entry whose base name equals the ZIP's
    ''' base name once spaces are removed, so "My Caches.zip" matches "MyCaches.gpx". The extension
    ''' is not checked, a later match replaces an earlier one, and on failure a message is shown and
    ''' "" is returned.
    ''' </summary>
    Public Function UnzipGPXFile(ByVal zipfilename) As String
        Dim fileList As Collection
        Dim curFile As String
        Dim Result = ""

        ToolStripStatusLabel4.Text = "Unzipping..."
        ' DoEvents lets the status text paint before the extraction blocks the UI thread.
        Application.DoEvents()
        fileList = ZIP.Unzip(zipfilename, System.IO.Path.GetTempPath())
        For Each curFile In fileList
            If Replace(System.IO.Path.GetFileNameWithoutExtension(curFile), " ", "") = Replace(System.IO.Path.GetFileNameWithoutExtension(zipfilename), " ", "") Then
                Result = System.IO.Path.GetTempPath() & curFile
            End If
        Next
        ToolStripStatusLabel4.Text = ""
        If Result = "" Or Not File.Exists(Result) Then
            MsgBox(PublicStuff.rpl(My.Resources.Message1036, System.IO.Path.GetFileName(zipfilename), System.IO.Path.GetFileNameWithoutExtension(zipfilename) & ".gpx", "", "", ""), vbExclamation)
            Return ""
        Else
            Return Result
        End If
    End Function


    ''' <summary>
    ''' Carries one status update from the worker to UpdateStatus. ProcessGPX reuses a single
    ''' instance and changes only some fields between calls. A non-Nothing addCache adds one grid
    ''' row, so it is reset to Nothing after each use.
    ''' </summary>
    Public Class UpdateStatusEventArgs
        Inherits EventArgs
        Public boxText1 As String
        Public boxText3 As String
        Public boxText4 As String
        Public addCache As cacheClass
        Public progressCur As Integer
        Public progressMax As Integer
        Public GUIEnabled As Boolean
        Public ActivateGPXTimer As Boolean
    End Class
End Class

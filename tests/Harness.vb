Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports PelveNex

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of Server)
End Class

''' <summary>
''' Starts the stand-in server of stubs/ with the tests' data file for the whole run and points the
''' program at it; the stand-in browser goes first on PATH, state files go to a folder of the run.
''' </summary>
Public Class Server
    Implements IDisposable
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
    Public Shared ReadOnly Address As String = "http://127.0.0.1:18642"
    Public Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "pelvenex-tests")
    Public Shared ReadOnly BrowserLog As String = Path.Combine(Work, "browser.log")
    Public Shared ReadOnly Requests As New List(Of String)
    ''' <summary>
    ''' A display of its own for the program's own processes, so that their windows and the keys
    ''' pressed there don't touch the windows of the test process.
    ''' </summary>
    Public Shared Display As String
    Private ReadOnly process, xvfb As Process

    Public Sub New()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        Environment.SetEnvironmentVariable("PELVENEX_SERVER", Address)
        Environment.SetEnvironmentVariable("PELVENEX_BROWSER_LOG", BrowserLog)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Work)
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs", "bin") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim exe As String = Path.Combine(Root, "stubs", "GeocachingServer", AppContext.BaseDirectory.Substring(Path.Combine(Root, "tests").Length + 1), "GeocachingServer.exe")
        process = Diagnostics.Process.Start(New ProcessStartInfo("mono", """" & exe & """ 18642 """ & Path.Combine(Root, "tests", "data.json") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler process.OutputDataReceived, Sub(s, e)
                                                   SyncLock Requests
                                                       Requests.Add(e.Data)
                                                   End SyncLock
                                               End Sub
        process.BeginOutputReadLine()
        App.Wait(Function() Requests.Count > 0)
        xvfb = Diagnostics.Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 1280x1024x24") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        Display = ":" & xvfb.StandardOutput.ReadLine()
    End Sub

    ''' <summary>
    ''' The codes of each geocache request the server got since the request number from.
    ''' </summary>
    Public Shared Function Queried(ByVal from As Integer) As String()
        SyncLock Requests
            Return Requests.Skip(from).Where(Function(r) r IsNot Nothing AndAlso r.StartsWith("GET /v1/geocaches?")).Select(Function(r) Split(Split(r, "referenceCodes=")(1), "&")(0)).ToArray()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
        xvfb.Kill()
    End Sub
End Class

''' <summary>
''' The program as its start joins it: My.MyApplication creates MainForm on a UI thread of its own.
''' The test thread acts on the window through Invoke and answers its dialogs.
''' </summary>
Public Class App
    Implements IDisposable
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Public ReadOnly Form As MainForm
    Private ReadOnly closed As New ManualResetEventSlim

    ''' <summary>
    ''' Settings start empty; pass "section\key=value" for those a user left from an earlier run.
    ''' </summary>
    Public Sub New(ParamArray settings() As String)
        SetUp(settings)
        Dim ui As New Thread(Sub()
                                 Call New Global.PelveNex.My.MyApplication().Run(New String() {})
                                 closed.Set()
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Form = Wait(Function() Forms().OfType(Of MainForm).FirstOrDefault(Function(f) Ready(f)))
        Run(Sub() Application.DoEvents())
    End Sub

    Public Shared Sub SetUp(ParamArray settings() As String)
        Try
            DeleteSetting("MysterTracker")
        Catch ex As Exception
        End Try
        For Each setting In settings
            Dim parts() As String = Split(setting, "=", 2)
            SaveSetting("MysterTracker", Split(parts(0), "\")(0), Split(parts(0), "\")(1), parts(1))
        Next
    End Sub

    ''' <summary>
    ''' The cookie of an earlier login at the stand-in, so that loads don't show the login window.
    ''' </summary>
    Public Shared Function SignedIn() As String
        Dim request As Net.HttpWebRequest = Net.WebRequest.Create(Server.Address & "/account/signin")
        Dim body() As Byte = Text.Encoding.UTF8.GetBytes("UsernameOrEmail=tester&Password=geheim")
        request.Method = "POST"
        request.GetRequestStream().Write(body, 0, body.Length)
        Using response = request.GetResponse()
            Return "Settings\LastCookie=" & Split(response.Headers("Set-Cookie"), ";")(0)
        End Using
    End Function

    ''' <summary>
    ''' Starts the program as a user does, with arguments, in a process of its own.
    ''' </summary>
    Public Shared Function Start(ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppContext.BaseDirectory, "PelveNex.exe") & """ " & arguments) With {.UseShellExecute = False}
        info.EnvironmentVariables("DISPLAY") = Server.Display
        Return Process.Start(info)
    End Function

    ''' <summary>
    ''' Presses Return in the window of that title of another process, as a user would.
    ''' </summary>
    Public Shared Sub PressReturn(ByVal title As String)
        Xdotool(Server.Display, "search --sync --onlyvisible --name ""^" & title & "$"" windowfocus --sync key Return")
    End Sub

    Public Shared Sub Xdotool(ByVal display As String, ByVal arguments As String)
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False}
        info.EnvironmentVariables("DISPLAY") = display
        Assert.True(Process.Start(info).WaitForExit(30000))
    End Sub

    Public Shared Function Forms() As Form()
        Try
            Return Application.OpenForms.Cast(Of Form).ToArray()
        Catch ex As InvalidOperationException
            Return New Form() {}
        End Try
    End Function

    ''' <summary>
    ''' Mono shows a window as visible before its handle and Load; Invoke runs on the caller's
    ''' thread until the handle is made, and on the window's thread after Load once it is.
    ''' </summary>
    Public Shared Function Ready(ByVal f As Form) As Boolean
        Return f.Visible AndAlso f.InvokeRequired
    End Function

    Public Shared Function Wait(Of T)(ByVal found As Func(Of T), Optional ByVal seconds As Integer = 30) As T
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            Dim result As T = found()
            If result IsNot Nothing AndAlso Not result.Equals(False) Then Return result
            Thread.Sleep(50)
        Loop While Now < until
        Throw New TimeoutException()
    End Function

    Public Sub Run(ByVal action As Action)
        Form.Invoke(action)
    End Sub

    Public Function Run(Of T)(ByVal action As Func(Of T)) As T
        Return Form.Invoke(action)
    End Function

    ''' <summary>
    ''' Clicks a menu item or button without waiting, since it may show a modal dialog.
    ''' </summary>
    Public Sub Click(ByVal item As Object)
        Form.BeginInvoke(Sub() item.PerformClick())
    End Sub

    Public Function Dialog(Of T As Form)() As T
        Return Wait(Function() Forms().OfType(Of T).FirstOrDefault(Function(f) Ready(f)))
    End Function

    ''' <summary>
    ''' Waits for a message box whose text holds text, answers it with result and returns its text.
    ''' </summary>
    Public Function Answer(ByVal text As String, Optional ByVal result As DialogResult = DialogResult.OK) As String
        Dim message As String = Nothing
        Dim box As Form
        Try
            box = Wait(Function() Forms().FirstOrDefault(Function(f)
                                                             If f.GetType.Name <> "MessageBoxForm" OrElse Not Ready(f) Then Return False
                                                             message = f.GetType.GetField("msgbox_text", Flags).GetValue(f)
                                                             Return message.Contains(text)
                                                         End Function))
        Catch ex As TimeoutException
            Throw New TimeoutException("no message """ & text & """; open: " & String.Join(" / ", Forms().Select(Function(f) f.GetType.Name & ":" & f.Visible & ":" & f.Text)))
        End Try
        box.Invoke(Sub() box.DialogResult = result)
        Wait(Function() Not box.Visible)
        Return message
    End Function

    ''' <summary>
    ''' Answers the open or save dialog with a file name.
    ''' </summary>
    Public Sub ChooseFile(ByVal fileName As String)
        Dim dlg As Form = Wait(Function() Forms().FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso Ready(f)))
        Dim owner As Object = dlg.GetType.GetField("owner", Flags).GetValue(dlg)
        Dim combo As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(owner)
        Dim button As Button = GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(owner)
        dlg.Invoke(Sub()
                       combo.Text = fileName
                       button.PerformClick()
                   End Sub)
    End Sub

    ''' <summary>
    ''' Answers the login window with the stand-in's user and password.
    ''' </summary>
    Public Sub SignIn(ByVal password As String)
        Dim login As Loginform = Dialog(Of Loginform)()
        login.Invoke(Sub()
                         login.txtbxUsername.Text = "tester"
                         login.txtbxPassword.Text = password
                         login.OK_Button.PerformClick()
                     End Sub)
    End Sub

    Public Function Worker() As Thread
        Return GetType(MainForm).GetField("thread", Flags).GetValue(Form)
    End Function

    ''' <summary>
    ''' Waits until a worker other than before has run to its end.
    ''' </summary>
    Public Sub WaitDone(ByVal before As Thread)
        Dim current As Thread = Wait(Function() If(Worker() IsNot before AndAlso Worker().ThreadState <> ThreadState.Unstarted, Worker(), Nothing), 60)
        Assert.True(current.Join(60000))
        Run(Sub() Application.DoEvents())
    End Sub

    ''' <summary>
    ''' Datei > GPX-Datei laden with fileName, then waits for the processing to end.
    ''' </summary>
    Public Sub Load(ByVal fileName As String)
        Dim before As Thread = Worker()
        Click(Form.LoadGPXFileToolStripMenuItem)
        ChooseFile(fileName)
        WaitDone(before)
    End Sub

    ''' <summary>
    ''' The grid's rows as "id|type|name|lat|lon|notes".
    ''' </summary>
    Public Function Rows() As String()
        Return Run(Function() Form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(3).Value & "|" & r.Cells(4).Value & "|" & r.Cells(5).Value & "|" & r.Cells(6).Value)).ToArray())
    End Function

    Public Function Ids() As String()
        Return Rows().Select(Function(r) Split(r, "|")(0)).ToArray()
    End Function

    ''' <summary>
    ''' Exports through Button2 into fileName and returns the file's text.
    ''' </summary>
    Public Function Export(ByVal fileName As String) As String
        Click(Form.Button2)
        ChooseFile(fileName)
        Answer(Global.PelveNex.My.Resources.Message1038)
        Return File.ReadAllText(fileName)
    End Function

    ''' <summary>
    ''' Closes the window, again while a close that came too early leaves it open. Once it is gone, a
    ''' start that doesn't return under Mono is left to its own thread.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For i As Integer = 1 To 30
            If Not Form.IsDisposed Then Form.BeginInvoke(Sub() Form.Close())
            If closed.Wait(1000) OrElse Form.IsDisposed Then Return
        Next
        Throw New TimeoutException("the window did not close; open: " & String.Join(" / ", Forms().Select(Function(f) f.GetType.Name & ":" & f.Visible & ":" & f.Text)))
    End Sub
End Class

''' <summary>
''' Writes a GPX file of waypoints "id|type|lat|lon|name" into the run's folder and returns its path.
''' </summary>
Public Module Gpx
    Public Function Write(ByVal name As String, ParamArray waypoints() As String) As String
        Dim fileName As String = Path.Combine(Server.Work, name & ".gpx")
        Dim text As New Text.StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<gpx xmlns=""http://www.topografix.com/GPX/1/0"" version=""1.0"">" & vbLf)
        For Each waypoint In waypoints
            Dim f() As String = Split(waypoint, "|")
            text.AppendFormat("<wpt lat=""{2}"" lon=""{3}""><name>{0}</name><urlname>{4}</urlname><type>Geocache|{1}</type></wpt>", f(0), f(1), f(2), f(3), Security.SecurityElement.Escape(f(4))).Append(vbLf)
        Next
        File.WriteAllText(fileName, text.Append("</gpx>").ToString())
        Return fileName
    End Function

    Public Function StateFile(ByVal name As String) As String
        Return Path.Combine(Server.Work, "PelveNex_" & name & ".txt")
    End Function

    ''' <summary>
    ''' A line of the state file: the fields joined with Chr(1).
    ''' </summary>
    Public Function StateLine(ParamArray fields() As String) As String
        Return Join(fields, Chr(1))
    End Function
End Module

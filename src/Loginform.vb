Imports System.Net
Imports System.Text

''' <summary>
''' Login window of StartProcessing; getCookie shows it when a new sign-in is needed.
''' </summary>
Public Class Loginform
    Private cookie As String

    ''' <summary>
    ''' Without showAlways a lastCookie holding "gspkauth=" is returned as it is. Otherwise the form
    ''' asks for user name and password: OK returns the cookies of the sign-in ("" when it fails),
    ''' Cancel returns lastCookie.
    ''' </summary>
    Public Function getCookie(ByVal showAlways As Boolean, ByVal lastCookie As String) As String
        If Not showAlways And InStr(lastCookie, "gspkauth=") > 0 Then Return lastCookie
        cookie = lastCookie
        Me.ShowDialog()
        Return cookie
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        cookie = SignIn(txtbxUsername.Text, txtbxPassword.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Posts the credentials and returns the cookies the reply sets as a Cookie header value
    ''' ("name=value; name=value"), or "" when the sign-in fails.
    ''' </summary>
    Private Function SignIn(ByVal user As String, ByVal password As String) As String
        Dim request As HttpWebRequest
        Dim body() As Byte = Encoding.UTF8.GetBytes("UsernameOrEmail=" & Uri.EscapeDataString(user) & "&Password=" & Uri.EscapeDataString(password))

        Try
            request = WebRequest.Create(ServerUrl("https://www.geocaching.com/account/signin"))
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.AllowAutoRedirect = False
            request.CookieContainer = New CookieContainer
            Using stream As IO.Stream = request.GetRequestStream()
                stream.Write(body, 0, body.Length)
            End Using
            request.GetResponse().Close()
            Return request.CookieContainer.GetCookieHeader(request.RequestUri)
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Class

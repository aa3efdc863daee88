' Stand-in for the hosts PelveNex can't reach here: the sign-in and token addresses of
' www.geocaching.com, the geocaching API (v1/geocaches, v1/users/me) and the update file
' currentversion.dat. It answers on 127.0.0.1 from a JSON data file.
' Start: GeocachingServer.exe <port> <data file>
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq

Module Program
    Private data As JObject
    Private ReadOnly sessions As New Dictionary(Of String, JObject)
    Private ReadOnly tokens As New Dictionary(Of String, JObject)

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener

        data = JObject.Parse(File.ReadAllText(args(1)))
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("listening on http://127.0.0.1:" & args(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.ToString)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Dim account As JObject

        Console.WriteLine(request.HttpMethod & " " & request.Url.PathAndQuery)
        Select Case request.Url.AbsolutePath
            Case "/account/signin"
                account = SignIn(New StreamReader(request.InputStream).ReadToEnd())
                If account Is Nothing Then
                    context.Response.StatusCode = 401
                Else
                    Dim session As String = Guid.NewGuid().ToString("N")
                    sessions(session) = account
                    context.Response.AddHeader("Set-Cookie", "gspkauth=" & session & "; path=/")
                    Reply(context, "text/html", "<html><body>Angemeldet</body></html>")
                End If
            Case "/account/oauth/token"
                Dim cookie As Cookie = request.Cookies("gspkauth")
                If cookie Is Nothing OrElse Not sessions.ContainsKey(cookie.Value) Then
                    context.Response.StatusCode = 401
                Else
                    Dim token As String = Guid.NewGuid().ToString("N")
                    tokens(token) = sessions(cookie.Value)
                    ' The token is only looked up and never aged here, so the expires_in of 3600
                    ' seconds is not enforced, unlike an OAuth server, which stops accepting a
                    ' bearer token once its lifetime has passed.
                    Reply(context, "application/json", "{""access_token"":""" & token & """,""token_type"":""bearer"",""expires_in"":3600}")
                End If
            Case "/v1/geocaches"
                account = TokenAccount(request)
                If account Is Nothing Then
                    context.Response.StatusCode = 401
                Else
                    Geocaches(context, account)
                End If
            Case "/v1/users/me"
                account = TokenAccount(request)
                If account Is Nothing Then
                    context.Response.StatusCode = 401
                Else
                    Dim limits As New JObject From {{"liteCallsRemaining", account("liteCallsRemaining")}, {"liteCallsSecondsToLive", account("liteCallsSecondsToLive")}}
                    Reply(context, "application/json", New JObject From {{"username", account("username")}, {"avatarUrl", account("avatarUrl")}, {"geocacheLimits", limits}}.ToString())
                End If
            Case "/mysterytracker/currentversion.dat"
                Reply(context, "text/plain", data.Value(Of String)("version"))
            Case Else
                context.Response.StatusCode = 404
        End Select
    End Sub

    ''' <summary>
    ''' The account whose user name and password the form body (UsernameOrEmail, Password) gives.
    ''' </summary>
    Private Function SignIn(ByVal body As String) As JObject
        Dim fields As New Dictionary(Of String, String)

        For Each pair As String In body.Split("&"c)
            Dim parts() As String = pair.Split("="c)
            If parts.Length = 2 Then fields(parts(0)) = Uri.UnescapeDataString(parts(1).Replace("+", " "))
        Next
        For Each account As JObject In data("accounts")
            If fields.ContainsKey("UsernameOrEmail") AndAlso fields.ContainsKey("Password") AndAlso
                    account.Value(Of String)("username") = fields("UsernameOrEmail") AndAlso
                    account.Value(Of String)("password") = fields("Password") Then
                Return account
            End If
        Next
        Return Nothing
    End Function

    Private Function TokenAccount(ByVal request As HttpListenerRequest) As JObject
        Dim header As String = request.Headers("Authorization")
        If header Is Nothing OrElse Not header.StartsWith("bearer ", StringComparison.OrdinalIgnoreCase) Then Return Nothing
        If Not tokens.ContainsKey(header.Substring(7)) Then Return Nothing
        Return tokens(header.Substring(7))
    End Function

    ''' <summary>
    ''' One object for each requested code the data file holds; at most 50 codes. Each cache
    ''' returned counts against the account's lite calls, and with none left the answer is 429.
    ''' </summary>
    Private Sub Geocaches(ByVal context As HttpListenerContext, ByVal account As JObject)
        Dim codes() As String = If(context.Request.QueryString("referenceCodes"), "").Split(","c)
        Dim result As New JArray

        If codes.Length > 50 Then
            context.Response.StatusCode = 400
            Return
        End If
        If account.Value(Of Integer)("liteCallsRemaining") <= 0 Then
            context.Response.StatusCode = 429
            Return
        End If
        For Each cache As JObject In data("geocaches")
            If Array.IndexOf(codes, cache.Value(Of String)("referenceCode")) >= 0 Then
                Dim userData As New JObject From {{"note", cache("note")}, {"isFavorited", cache("isFavorited")}, {"foundDate", cache("foundDate")}, {"dnfDate", cache("dnfDate")}, {"correctedCoordinates", cache("correctedCoordinates")}}
                result.Add(New JObject From {{"referenceCode", cache("referenceCode")}, {"userData", userData}, {"postedCoordinates", cache("postedCoordinates")}})
            End If
        Next
        account("liteCallsRemaining") = Math.Max(0, account.Value(Of Integer)("liteCallsRemaining") - result.Count)
        Reply(context, "application/json", result.ToString())
    End Sub

    Private Sub Reply(ByVal context As HttpListenerContext, ByVal contentType As String, ByVal text As String)
        Dim body() As Byte = Encoding.UTF8.GetBytes(text)
        context.Response.ContentType = contentType & "; charset=utf-8"
        context.Response.OutputStream.Write(body, 0, body.Length)
    End Sub
End Module

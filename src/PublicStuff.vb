Imports System.IO
Imports System.Net

Public Module PublicStuff
    ''' <summary>
    ''' Returns text with the placeholders {0} to {4} replaced by a to e.
    ''' </summary>
    Public Function rpl(ByVal text As String, ByVal a As String, ByVal b As String, ByVal c As String, ByVal d As String, ByVal e As String) As String
        Return Replace(Replace(Replace(Replace(Replace(text, "{0}", a), "{1}", b), "{2}", c), "{3}", d), "{4}", e)
    End Function

    ''' <summary>
    ''' With the environment variable PELVENEX_SERVER set (for example http://127.0.0.1:8642), the
    ''' scheme and host of url are replaced by it, path and query kept; unset, url stays as it is.
    ''' </summary>
    Public Function ServerUrl(ByVal url As String) As String
        Dim server As String = Environment.GetEnvironmentVariable("PELVENEX_SERVER")
        If server = "" Then Return url
        Return server.TrimEnd("/"c) & New Uri(url).PathAndQuery
    End Function

    ''' <summary>
    ''' Opens url in the browser. Mono's Process.Start of a web address fails on Linux, so there
    ''' xdg-open is started with it.
    ''' </summary>
    Public Sub OpenBrowser(ByVal url As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", url)
        Else
            Process.Start(url)
        End If
    End Sub

    ''' <summary>
    ''' GET of url; returns the body of the reply, or "" when the request fails.
    ''' </summary>
    Public Function getHTTP(ByVal url As String, ByVal json As Boolean, ByVal cookie As String, ByVal token As String) As String
        Dim request As HttpWebRequest

        Try
            request = WebRequest.Create(ServerUrl(url))
            If cookie <> "" Then request.Headers.Add("Cookie", cookie)
            If token <> "" Then request.Headers.Add("Authorization", "bearer " & token)
            If json Then request.Accept = "application/json"
            Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                Return reader.ReadToEnd()
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module

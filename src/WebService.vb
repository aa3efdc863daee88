' Fetches geocache and current-user data from the Groundspeak API and deserializes the JSON
' replies into the WS_ classes below. Both functions share one cached token. The first call of
' either function gets the token from the token endpoint using the given cookie. Later calls reuse
' it while it is non-empty and ignore their cookie argument. Each function returns Nothing when
' the reply is empty.
Imports System
Imports Newtonsoft.Json

Friend Module WebService
    ''' <summary>
    ''' Cached token shared by both functions. An empty value means it has not been fetched yet, and
    ''' nothing in this module resets it once it is set.
    ''' </summary>
    Private curToken As String = ""

    Public Function GetGeocacheLiveData(referenceCodes As String, useCookie As String) As WS_Geocache()
        Dim queryFields As String = "referenceCode,userData,postedCoordinates"
        Dim x As Integer

        If curToken = "" Then
            curToken = getHTTP("https://www.geocaching.com/account/oauth/token", True, useCookie, "")
            ' Drops the first 17 characters of the reply and then keeps only the text before the
            ' next double quote. If no quote follows (x = 0) or the quote is the very first
            ' character (x = 1), the rest is kept as it is.
            curToken = Mid(curToken, 18)
            x = InStr(curToken, Chr(34))
            If x > 1 Then
                curToken = Mid(curToken, 1, x - 1)
            End If
        End If

        Dim result As String = getHTTP("https://api.groundspeak.com/v1/geocaches?referenceCodes=" & referenceCodes & "&lite=true&fields=" & queryFields, True, "", curToken)
        ' Returns Nothing on an empty reply, so callers must check before use. A null value (no found
        ' date, for example) leaves the property at its default.
        If result = "" Then Return Nothing
        Return JsonConvert.DeserializeObject(Of WS_Geocache())(result, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
    End Function

    Public Function GetUserLiveData(useCookie As String) As WS_GeocacheUser
        Dim queryFields As String = "username,avatarUrl,geocacheLimits[liteCallsRemaining,liteCallsSecondsToLive]"
        Dim x As Integer

        If curToken = "" Then
            ' Same token fetch and parsing as in GetGeocacheLiveData.
            curToken = getHTTP("https://www.geocaching.com/account/oauth/token", True, useCookie, "")
            curToken = Mid(curToken, 18)
            x = InStr(curToken, Chr(34))
            If x > 1 Then
                curToken = Mid(curToken, 1, x - 1)
            End If
        End If

        Dim result As String = getHTTP("https://api.groundspeak.com/v1/users/me?fields=" & queryFields, True, "", curToken)
        If result = "" Then Return Nothing
        Return JsonConvert.DeserializeObject(Of WS_GeocacheUser)(result)
    End Function

End Module
Public Class WS_GeocacheCoordinates
    Public Property latitude As Decimal
    Public Property longitude As Decimal
End Class
Public Class WS_GeocacheUserData
    Public Property note As String
    Public Property isFavorited As Boolean
    Public Property foundDate As DateTime
    Public Property dnfDate As DateTime
    Public Property correctedCoordinates As WS_GeocacheCoordinates
End Class
Public Class WS_Geocache
    Public Property referenceCode As String
    Public Property userData As WS_GeocacheUserData
    Public Property postedCoordinates As WS_GeocacheCoordinates
End Class

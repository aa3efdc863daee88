''' <summary>
''' Holds one cache's fields; the constructor empties all strings but id, zeroes coordinates and
''' clears solved.
''' </summary>
Public Class cacheClass
    Public id, url As String
    Public type, name As String
    Public lat, lon As Decimal
    Public notes As String
    Public solved As Boolean
    Public Sub New()
        url = ""
        type = ""
        name = ""
        lat = 0.0
        lon = 0.0
        notes = ""
        solved = False
    End Sub
End Class

''' <summary>
''' Plain property holders with no logic: a user record nests one limits object holding remaining
''' call counts and seconds-to-live stored as strings.
''' </summary>
Public Class WS_GeocacheLimit
    Public Property liteCallsRemaining As Integer
    Public Property liteCallsSecondsToLive As String
    Public Property fullCallsRemaining As Integer
    Public Property fullCallsSecondsToLive As String
End Class

Public Class WS_GeocacheUser
    Public Property username As String
    Public Property avatarUrl As String
    Public Property geocacheLimits As WS_GeocacheLimit
End Class

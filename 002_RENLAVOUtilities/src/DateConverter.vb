Option Strict On
Option Explicit On

''' <summary>
''' Provides conversions from numeric time values to dates.
''' </summary>
Public Class DateConverter

    ''' <summary>
    ''' Converts milliseconds since 1970-01-01 00:00:00 UTC to a UTC date.
    ''' </summary>
    Public Shared Function FromUnixMilliseconds(milliseconds As Long) As DateTime
        Return New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddMilliseconds(milliseconds)
    End Function

End Class

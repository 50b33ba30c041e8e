' Stand-in for the program's hidden-string table. It decodes nothing: the text of each id is the id's own
' digits, so the same id always gives the same text (see README).
Public NotInheritable Class StringTable

    Public Shared Function GetString(id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function GetCachedString(id As Integer) As String
        Return GetString(id)
    End Function

End Class

' The other version's name for the same table; the same stand-in.
Public NotInheritable Class StringDecoder

    Public Shared Function GetString(id As Integer) As String
        Return StringTable.GetString(id)
    End Function

End Class

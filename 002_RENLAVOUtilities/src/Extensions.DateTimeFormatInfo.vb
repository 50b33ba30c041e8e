' Collects date-time format strings into one sorted array without duplicates. It draws on the
' patterns a culture-independent DateTimeFormatInfo gives for several standard format specifiers,
' plus a fixed list of extra patterns. A set drops repeats before the list is sorted and returned.
Imports System.Globalization

Public Class DateTimePatterns

    ''' <summary>
    ''' Generates a list of all distinct date-time patterns based on the DateTimeFormatInfo.
    ''' </summary>
    ''' <returns>An array of date-time patterns.</returns>
    Public Shared Function GetAllDateTimePatterns() As String()
        ' Ordinal comparison treats patterns differing only in letter case, such as "yyyy-MM-dd"
        ' and "YYYY-MM-DD", as distinct entries.
        Dim patterns As New HashSet(Of String)(StringComparer.Ordinal)

        ' Create a DateTimeFormatInfo instance
        Dim dtfi As New DateTimeFormatInfo

        ' Add patterns for each relevant format specifier
        Dim shortDatePatterns() As String = dtfi.GetAllDateTimePatterns("d"c)
        ' Each GetAllDateTimePatterns call returns every pattern known for that specifier, and
        ' UnionWith adds only those not already in the set.
        patterns.UnionWith(shortDatePatterns)

        shortDatePatterns = dtfi.GetAllDateTimePatterns("D"c)
        patterns.UnionWith(shortDatePatterns)

        shortDatePatterns = dtfi.GetAllDateTimePatterns("f"c)
        patterns.UnionWith(shortDatePatterns)

        shortDatePatterns = dtfi.GetAllDateTimePatterns("g"c)
        patterns.UnionWith(shortDatePatterns)

        shortDatePatterns = dtfi.GetAllDateTimePatterns("G"c)
        patterns.UnionWith(shortDatePatterns)

        shortDatePatterns = dtfi.GetAllDateTimePatterns("s"c)
        patterns.UnionWith(shortDatePatterns)

        shortDatePatterns = dtfi.GetAllDateTimePatterns("U"c)
        patterns.UnionWith(shortDatePatterns)

        ' Add additional patterns found in the list
        patterns.Add("EEE MMM dd HH:mm:ss yyyy")
        patterns.Add("EEE MMM dd HH:mm:ss zzzz yyyy")
        patterns.Add("yyyy/MM/dd HH:mm:ss 'GMT'")
        patterns.Add("yyyy/MM/dd HH:mm:ssZ")
        patterns.Add("yyyy/MM/dd HH:mm:ss")
        patterns.Add("yyyy-MM-dd")
        patterns.Add("EEE MMM dd HH:mm:ss zzzz 's yyyy")
        patterns.Add("dd MMM yyyy HH:mm:ss 'GMT'")
        patterns.Add("dd-MM-yyyy HH:mm:ss z")
        patterns.Add("yyyyMMddHH")
        patterns.Add("MMddHHmm")
        patterns.Add("yyMMddHHmmss")
        patterns.Add("EEEE, dd-MMM-yyyy HH:mm:ss zzz")
        patterns.Add("MMM, yyyy")
        patterns.Add("EEE, dd MMM yyyy HH:mm:ss")
        patterns.Add("dd-MM-yyyy HH:mm:ss")
        patterns.Add("yyyy-MM-dd HH:mm:ss")
        ' Entries from here to the end repeat ones added just above; the set ignores them, so they
        ' leave the result unchanged.
        patterns.Add("EEE MMM dd HH:mm:ss yyyy")
        patterns.Add("EEE MMM dd HH:mm:ss zzzz yyyy")
        patterns.Add("yyyy/MM/dd HH:mm:ss 'GMT'")
        patterns.Add("yyyy/MM/dd HH:mm:ssZ")
        patterns.Add("yyyy/MM/dd HH:mm:ss")
        patterns.Add("yyyy-MM-dd")

        ' Return the array of patterns
        Dim sortedPatterns As List(Of String) = patterns.ToList()
        ' List.Sort with no comparer uses the current culture's string comparison, so the order of
        ' the returned array can differ between machines.
        sortedPatterns.Sort()

        Return sortedPatterns.ToArray()
    End Function

End Class

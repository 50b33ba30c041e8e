''' <summary>
''' Represents time zone and can convert date values to different time zones.
''' </summary>
Friend NotInheritable Class TimeZoneWrapper

    Private ReadOnly zone As TimeZoneInfo

    Private ReadOnly regionSupported As Boolean = True
    ''' <summary>
    ''' Initializes a new instance of the <see cref="TimeZoneWrapper" /> class.
    ''' </summary>
    ''' <param name="id">The id.</param>
    Public Sub New(ByVal id As String)
        ' The picker's built-in UTC id selects a zone with zero offset and no daylight rules instead of a
        ' system lookup. It is the only case where regionSupported becomes false.
        If id = StringDecoder.GetString(705279213) Then
            regionSupported = False
            zone = TimeZoneInfo.CreateCustomTimeZone(StringDecoder.GetString(705279213), TimeSpan.Zero, "UTC/GMT", "UTC/GMT")
        Else
            Try
                zone = TimeZoneInfo.FindSystemTimeZoneById(id)
            Catch ex As TimeZoneNotFoundException
                ' Only an unknown id falls back to the local zone, so GetId then returns the local
                ' id rather than the requested one. Other exceptions from the lookup propagate.
                zone = TimeZoneInfo.Local
            End Try
        End If
    End Sub


    Public Function GetDaylightName() As String
        Return zone.DaylightName
    End Function


    Public Function GetDisplayName() As String
        If zone.DisplayName = "<Crb/>" Then Return "(GMT+00:00) UTC"
        Return zone.DisplayName
    End Function


    Public Function GetId() As String
        Return zone.Id
    End Function


    Public Function GetStandardName() As String
        Return zone.StandardName
    End Function

    ''' <summary>
    ''' Gets a value indicating whether this timezone supports daylight saving time.
    ''' </summary>
    ''' <returns>true if this timezone supports daylight saving time otherwise, false.</returns>
    Public Function SupportsDaylightSaving() As Boolean
        Return zone.SupportsDaylightSavingTime
    End Function

    ''' <summary>
    ''' Gets if region usage is supported. For the built-in UTC timezone there is no region usage support.
    ''' </summary>
    ''' <returns>false for the built-in UTC timezone otherwise, true.</returns>
    Public Function IsRegionSupported() As Boolean
        Return regionSupported
    End Function


    Public Function GetTimeZoneInfo() As TimeZoneInfo
        Return zone
    End Function

    ''' <summary>
    ''' Get display name for specified timezone identifier.
    ''' </summary>
    ''' <param name="input">TimeZone id i.e. 'Central Europe Standard Time'.</param>
    ''' <returns>An empty string when the identifier is not found; otherwise String representation i.e. (GMT+01:00) Central Europe </returns>
    Public Shared Function GetDisplayNameById(ByVal input As String) As String
        ' The built-in UTC id is answered without a lookup. Any lookup failure, including a null
        ' id, returns an empty string.
        If input = StringDecoder.GetString(705279213) Then Return "UTC/GMT"
        Try
            Dim tz As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(input)
            Return tz.DisplayName
        Catch exp As Exception
            Return [String].Empty
        End Try
    End Function


    Public Function ConvertToZone(input As Date) As Date
        ' ConvertTime treats an input of Unspecified kind as local time.
        Return TimeZoneInfo.ConvertTime(input, zone)
    End Function

    Public Function ConvertToUtc(input As Date) As Date
        ' An input of Local kind throws ArgumentException unless this zone is the local zone.
        Dim ret As Date = TimeZoneInfo.ConvertTimeToUtc(input, zone)
        Return New Date(ret.Ticks, DateTimeKind.Utc)
    End Function

    Public Function IsDaylightSavingTime(input As Date) As Boolean
        Return zone.IsDaylightSavingTime(input)
    End Function

    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents this instance.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents this instance.
    ''' </returns>
    Public Overrides Function ToString() As String
        Return zone.DisplayName
    End Function

    ''' <summary>
    ''' Checks whether the difference between both dates, in whole minutes, equals the UTC offset of this timezone at the current date.
    ''' </summary>
    ''' <param name="currentDate">Current date.</param>
    ''' <param name="input">Input date.</param>
    ''' <returns>true if the difference matches the offset otherwise, false.</returns>
    Public Function OffsetMatches(currentDate As Date, input As Date) As Boolean
        ' The offset is taken at currentDate, not at input. With a +01:00 zone, 12:00 and 11:00
        ' give 60 minutes on both sides and match.
        Dim currentTimespan As TimeSpan = zone.GetUtcOffset(currentDate)
        Dim inputTimespan As TimeSpan = currentDate.Subtract(input)
        Dim currentMinutes As Integer = CInt(currentTimespan.TotalMinutes)
        Dim inputMinutes As Integer = CInt(inputTimespan.TotalMinutes)
        Return currentMinutes = inputMinutes
    End Function

End Class

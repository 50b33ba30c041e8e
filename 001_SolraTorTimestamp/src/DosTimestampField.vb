Friend NotInheritable Class DosTimestampField
    Implements IRecordEntry

    ''' <summary>
    ''' The earliest moment the format can hold. Decode uses it for a date word of 0 or 65535, and
    ''' Record uses it for any moment before 1980.
    ''' </summary>
    Private ReadOnly _baseDate As DateTime = New DateTime(1980, 1, 1)
    Private _payload As Object
    Private _status As ParseStatus
    Private _info As ValueKind
    Private _moment As DateTime

    Public Sub New(kind As ValueKind)
        SetInfo(kind)
    End Sub

    Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
        Return _payload
    End Function

    Public Sub SetPayload(value As Object) Implements IRecordEntry.SetPayload
        _payload = value
    End Sub

    Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
        Return _status
    End Function

    Public Sub SetStatus(value As ParseStatus) Implements IRecordEntry.SetStatus
        _status = value
    End Sub

    Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
        Return _info
    End Function

    Public Sub SetInfo(value As ValueKind) Implements IRecordEntry.SetInfo
        _info = value
    End Sub

    Public Function GetMoment() As DateTime Implements IRecordEntry.GetMoment
        Return _moment
    End Function

    Public Sub SetMoment(value As DateTime) Implements IRecordEntry.SetMoment
        _moment = value
    End Sub

    Public Sub Decode(raw As Object) Implements IRecordEntry.SetValue
        ' A raw value that is not a Byte array throws InvalidCastException here, outside the
        ' handler in FromBytes, so the exception reaches the caller.
        FromBytes(DirectCast(raw, Byte()))
    End Sub

    Public Sub Record(moment As DateTime, timeZone As TimeZoneWrapper) Implements IRecordEntry.Record
        ' A kind other than the three DOS kinds leaves the payload as it was.
        Select Case GetInfo()
            Case ValueKind.DosDateTime
                SetPayload(EncodeDateTime(moment))
            Case ValueKind.DosCentiTimeDate
                SetPayload(EncodeCentiTimeDate(moment))
            Case ValueKind.DosTimeDate
                SetPayload(EncodeTimeDate(moment))
        End Select
    End Sub

    Private Sub FromBytes(data As Byte())
        Dim datePart As UShort
        Dim timePart As UShort
        Dim centiseconds As Byte
        Dim kind As ValueKind
        Try
            centiseconds = 0
            kind = GetInfo()
            ' BitConverter reads in the machine's byte order. An array that is Nothing, or too
            ' short for the layout (4 bytes, or 5 for the centisecond layout), throws and lands in
            ' the Catch, which leaves _moment as it was.
            Select Case kind
                Case ValueKind.DosDateTime
                    datePart = BitConverter.ToUInt16(data, 0)
                    timePart = BitConverter.ToUInt16(data, 2)
                Case ValueKind.DosCentiTimeDate
                    centiseconds = data(0)
                    timePart = BitConverter.ToUInt16(data, 1)
                    datePart = BitConverter.ToUInt16(data, 3)
                Case ValueKind.DosTimeDate
                    timePart = BitConverter.ToUInt16(data, 0)
                    datePart = BitConverter.ToUInt16(data, 2)
            End Select
            ' Status is set before the conversion. If ToDateTime throws for an impossible date
            ' such as month 0, the Catch overwrites it with Failed. A kind that is not matched
            ' leaves both words at 0, which decodes to the base date.
            _status = ParseStatus.Success
            _moment = ToDateTime(datePart, timePart, centiseconds)
        Catch ex As Exception
            _status = ParseStatus.Failed
        End Try
    End Sub

    Private Function ToDateTime(datePart As UShort, timePart As UShort, centiseconds As Byte) As DateTime
        Dim result As DateTime
        ' Date words 0 and 65535 decode to 1980-01-01 whatever the time word holds.
        If datePart = 0 OrElse datePart = 65535 Then
            result = _baseDate
        Else
            ' In the date word, bits 9-15 hold the years since 1980, bits 5-8 the month and bits
            ' 0-4 the day. In the time word, bits 11-15 hold the hour, bits 5-10 the minute and
            ' bits 0-4 the seconds halved. Example: date 22639, time 21462 and centiseconds 167
            ' give 2024-03-15 10:30:45.670.
            Dim year As Integer = 1980 + ((datePart And 65024) >> 9)
            Dim month As Integer = (datePart And 480) >> 5
            Dim day As Integer = datePart And 31
            Dim hour As Integer = (timePart And 63488) >> 11
            Dim minute As Integer = (timePart And 2016) >> 5
            ' The centisecond byte (0-199) carries the odd second in its hundreds and the
            ' hundredths below that, which restores the second lost by halving. For 167, the
            ' second is 22*2 + 1 = 45 and the millisecond is 67*10 = 670.
            Dim second As Integer = (timePart And 31) * 2 + centiseconds \ 100
            Dim millisecond As Integer = (centiseconds Mod 100) * 10
            result = New DateTime(year, month, day, hour, minute, second, millisecond)
        End If
        Return result
    End Function

    Private Sub ToDosParts(moment As DateTime, ByRef datePart As UShort, ByRef timePart As UShort, ByRef centiseconds As Byte)
        ' Moments before 1980 cannot be expressed, so they are clamped to the base date rather
        ' than producing a negative year offset.
        If moment.Year < 1980 Then
            moment = _baseDate
        End If
        ' Example: 2024-03-15 10:30:45.670 packs to date (44<<9)|(3<<5)|15 = 22639 and time
        ' (10<<11)|(30<<5)|22 = 21462. The masks keep each field inside its bits, so a year offset
        ' above 127 loses its high bits.
        datePart = CUShort(((moment.Year - 1980) << 9 And 65024) Or (moment.Month << 5 And 480) Or (moment.Day And 31))
        timePart = CUShort((moment.Hour << 11 And 63488) Or (moment.Minute << 5 And 2016) Or (moment.Second \ 2 And 31))
        ' Keeps the odd second and the hundredths that the two-second resolution drops: 1*100 + 67
        ' = 167 in the example above. Detail below 10 ms is truncated.
        centiseconds = CByte((moment.Second Mod 2) * 100 + moment.Millisecond \ 10)
    End Sub

    ''' <summary>
    ''' Lays out the time word and then the date word, matching what FromBytes reads for
    ''' DosTimeDate. On any exception the status becomes Failed and an empty string is returned.
    ''' </summary>
    Private Function EncodeTimeDate(moment As DateTime) As String
        Dim timeBytes As Byte()
        Dim datePart As UShort
        Dim timePart As UShort
        Dim centiseconds As Byte
        Dim buffer As Byte() = New Byte(3) {}
        Try
            ToDosParts(moment, datePart, timePart, centiseconds)
            timeBytes = BitConverter.GetBytes(timePart)
            Dim dateBytes As Byte() = BitConverter.GetBytes(datePart)
            buffer(0) = timeBytes(0)
            buffer(1) = timeBytes(1)
            buffer(2) = dateBytes(0)
            buffer(3) = dateBytes(1)
            _status = ParseStatus.Success
            Return RENLAVO.Utilities.BitConverter.ToString(buffer)
        Catch ex As Exception
            _status = ParseStatus.Failed
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Five bytes in the order centiseconds, time word, date word, which is the DosCentiTimeDate
    ''' order that FromBytes expects.
    ''' </summary>
    Private Function EncodeCentiTimeDate(moment As DateTime) As String
        Dim timeBytes As Byte()
        Dim datePart As UShort
        Dim timePart As UShort
        Dim centiseconds As Byte
        Dim buffer As Byte() = New Byte(4) {}
        Try
            ToDosParts(moment, datePart, timePart, centiseconds)
            timeBytes = BitConverter.GetBytes(timePart)
            Dim dateBytes As Byte() = BitConverter.GetBytes(datePart)
            buffer(0) = centiseconds
            buffer(1) = timeBytes(0)
            buffer(2) = timeBytes(1)
            buffer(3) = dateBytes(0)
            buffer(4) = dateBytes(1)
            _status = ParseStatus.Success
            Return RENLAVO.Utilities.BitConverter.ToString(buffer)
        Catch ex As Exception
            _status = ParseStatus.Failed
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Puts the date word first and then the time word, the DosDateTime order that FromBytes reads.
    ''' </summary>
    Private Function EncodeDateTime(moment As DateTime) As String
        Dim timeBytes As Byte()
        Dim datePart As UShort
        Dim timePart As UShort
        Dim centiseconds As Byte
        Dim buffer As Byte() = New Byte(3) {}
        Try
            ToDosParts(moment, datePart, timePart, centiseconds)
            timeBytes = BitConverter.GetBytes(timePart)
            Dim dateBytes As Byte() = BitConverter.GetBytes(datePart)
            buffer(0) = dateBytes(0)
            buffer(1) = dateBytes(1)
            buffer(2) = timeBytes(0)
            buffer(3) = timeBytes(1)
            _status = ParseStatus.Success
            Return RENLAVO.Utilities.BitConverter.ToString(buffer)
        Catch ex As Exception
            _status = ParseStatus.Failed
        End Try
        Return String.Empty
    End Function

End Class

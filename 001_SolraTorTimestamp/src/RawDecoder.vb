' Turns one parsed raw value into candidate timestamps from each registered codec whose format
' fits the value's runtime type. Decode picks a Set overload by the exact type of the raw value.
' Each overload walks ComponentRegistry.GetComponents(), feeds the value to the matching codecs
' through AssignSeconds, and then calls AddEntries. AddEntries reads that codec's State and
' Timestamp to decide how many DecodedTimestamp entries to append to the shared BindingList.
' Because AddEntries reads what AssignSeconds just wrote on the same codec object, the two calls
' must stay in that order. DecodedEntry is one such codec, reading a number as microseconds since
' 1970-01-01 UTC, and EncodingInfo pairs a display name with a byte order.
Imports System.ComponentModel

''' <summary>
''' This collects one DecodedTimestamp per readable interpretation of a raw value. Each entry
''' carries the format passed to the constructor.
''' </summary>
Friend NotInheritable Class TimestampDecoder
    ''' <summary>
    ''' The list is created once in the constructor, and in this class only AddEntries adds to it.
    ''' Decode never clears it, so successive Decode calls accumulate entries. Entries hands out
    ''' this same instance, so BindingList change notifications reach whoever holds it on each Add.
    ''' </summary>
    Private ReadOnly mEntries As BindingList(Of IDecoderEntry)
    Private ReadOnly mConverter As TimeConverter
    ''' <summary>
    ''' The String.Empty initializer is replaced by whatever the constructor receives, including
    ''' Nothing. That value is passed unchanged into every DecodedTimestamp.
    ''' </summary>
    Private ReadOnly mFormat As String = String.Empty

    Public Sub New(ByVal converter As TimeConverter, ByVal format As String)
        Me.mConverter = converter
        Me.mFormat = format
        Me.mEntries = New BindingList(Of IDecoderEntry)
    End Sub

    Public Function Entries() As BindingList(Of IDecoderEntry)
        Return Me.mEntries
    End Function

    ''' <summary>
    ''' The dispatch compares the exact runtime Type, so neighbouring numeric types do not match. A
    ''' raw Integer such as 42 reaches Case Else and throws NotImplementedException rather than
    ''' using the Long overload. A Nothing raw value returns without adding anything.
    ''' </summary>
    Public Sub Decode(ByVal argument As ParseResult)
        If argument.GetRawValue() Is Nothing Then Exit Sub
        Select Case argument.GetRawValue().GetType
            Case GetType(Byte())
                Me.Set(CType(argument.GetRawValue(), Byte()), argument)
            Case GetType(Long)
                Me.Set(CType(argument.GetRawValue(), Long))
            Case GetType(Double)
                Me.Set(CType(argument.GetRawValue(), Double))
            Case GetType(Guid)
                Me.Set(CType(argument.GetRawValue(), Guid))
            Case GetType(TickLabel)
                Me.Set(CType(argument.GetRawValue(), TickLabel))
            Case GetType(String)
                Me.Set(CStr(argument.GetRawValue()))
            Case Else
                Throw New NotImplementedException
        End Select
    End Sub

    ''' <summary>
    ''' A codec whose State is None adds nothing. With a Utc timestamp, Success adds one entry built
    ''' with the format, plus a second built with the converter whenever Confmode returns anything
    ''' other than "Sequence". Any other non-None state adds only the single format entry. An
    ''' Unspecified timestamp is logged and still adds one entry, while a Local timestamp adds none.
    ''' </summary>
    Private Sub AddEntries(ByVal record As ITimestampCodec)
        If record.State = ConversionStatus.None Then Exit Sub
        Dim formatName As String = FormatNames.GetShortFormatName(record.Kind)
        If record.Timestamp.Kind = DateTimeKind.Utc Then

            ' add entry from line 1
            If record.State = ConversionStatus.Success Then
                Me.mEntries.Add(New DecodedTimestamp(formatName, record, Me.mFormat))
                ' add entry from next line, if in sequence
                If Me.mConverter.Confmode() <> "Sequence" Then Me.mEntries.Add(New DecodedTimestamp(formatName, record, Me.mConverter, Me.mFormat))
            Else
                Me.mEntries.Add(New DecodedTimestamp(formatName, record, Me.mFormat))
            End If

        End If

        If record.Timestamp.Kind = DateTimeKind.Unspecified Then
            ' The message goes only to the console; the entry is still appended, so the value
            ' stays visible in the list.
            Console.WriteLine(String.Format("ERR: DateTime has unspecified Kind ({0})", formatName))
            Me.mEntries.Add(New DecodedTimestamp(formatName, record, Me.mFormat))
        End If
    End Sub

    ''' <summary>
    ''' For byte input, the numeric kinds read the whole array through ByteReader using the byte
    ''' order taken from the parse result. A failed read sets State to None, so the following
    ''' AddEntries call returns at once. Kinds absent from this Select, such as GuidValue, the text
    ''' kinds and LongValueG, get no entry from bytes.
    ''' </summary>
    Private Sub [Set](ByVal bb() As Byte, ByVal argument As ParseResult)
        ' isle is True only for HexLittleEndian; every other value passes False. It also gates the
        ' fixed-length kinds that demand one particular byte order.
        Dim isle As Boolean = (argument.GetEndian() = TimestampFormat.HexLittleEndian)
        For Each rec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case rec.Kind
                Case ValueFormat.DoubleValue
                    Dim tempDouble As Double
                    If ByteReader.TryReadDouble(bb, isle, tempDouble) Then
                        rec.AssignSeconds(tempDouble)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.LongValue
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.LongValueB
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.LongValueC
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.SixBytes
                    ' For fixed-length formats, a length mismatch skips AddEntries entirely and leaves
                    ' the codec's State as it was. The numeric formats instead set None
                    ' explicitly.
                    If bb.Length = 6 Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.SevenBytes
                    If bb.Length = 7 Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.SixBytesB
                    If bb.Length = 6 Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.LongValueD
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.LongValueE
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.IntegerValue
                    Dim tempInteger As Integer
                    Dim tempLong As Long
                    ' The Int32 read comes first, so when both reads would succeed the codec
                    ' receives an Integer rather than a Long. An array that fits neither read ends
                    ' with State None.
                    If ByteReader.TryReadInt32(bb, isle, tempInteger) Then
                        rec.AssignSeconds(tempInteger)
                    ElseIf ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.FourteenBytes
                    ' FourteenBytes is accepted only for exactly 14 bytes and only when isle is
                    ' False.
                    If bb.Length = 14 AndAlso Not isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.IntegerValueB
                    Dim tempInteger As Integer
                    Dim tempLong As Long
                    If ByteReader.TryReadInt32(bb, isle, tempInteger) Then
                        rec.AssignSeconds(tempInteger)
                    ElseIf ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.IntegerValueC
                    Dim tempInteger As Integer
                    Dim tempLong As Long
                    If ByteReader.TryReadInt32(bb, isle, tempInteger) Then
                        rec.AssignSeconds(tempInteger)
                    ElseIf ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.SevenBytesB
                    If bb.Length = 7 Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.LongValueF
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.SixBytesC
                    If bb.Length = 6 Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                ' Every four- and five-byte kind here requires little-endian input, so a 4-byte
                ' array with any other byte order matches none of them.
                Case ValueFormat.FourBytesB
                    If bb.Length = 4 AndAlso isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.FiveBytes
                    If bb.Length = 5 AndAlso isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.FourBytesC
                    If bb.Length = 4 AndAlso isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.IntegerValueD
                    Dim tempInteger As Integer
                    Dim tempLong As Long
                    If ByteReader.TryReadInt32(bb, isle, tempInteger) Then
                        rec.AssignSeconds(tempInteger)
                    ElseIf ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.SevenBytesC
                    If bb.Length = 7 AndAlso Not isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.DoubleValueB
                    Dim tempDouble As Double
                    If ByteReader.TryReadDouble(bb, isle, tempDouble) Then
                        rec.AssignSeconds(tempDouble)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                ' SixteenBytesB needs little-endian input while SixteenBytes takes either order. A
                ' 16-byte little-endian array therefore feeds both codecs.
                Case ValueFormat.SixteenBytesB
                    If bb.Length = 16 AndAlso isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.LongValueH
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.LongValueI
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.IntegerValueE
                    Dim tempInteger As Integer
                    Dim tempLong As Long
                    If ByteReader.TryReadInt32(bb, isle, tempInteger) Then
                        rec.AssignSeconds(tempInteger)
                    ElseIf ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.DoubleValueC
                    Dim tempDouble As Double
                    If ByteReader.TryReadDouble(bb, isle, tempDouble) Then
                        rec.AssignSeconds(tempDouble)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
                Case ValueFormat.SixteenBytes
                    If bb.Length = 16 Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.FourBytesD
                    If bb.Length = 4 AndAlso isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.FourBytes
                    If bb.Length = 4 AndAlso isle Then
                        rec.AssignSeconds(bb)
                        Me.AddEntries(rec)
                    End If
                Case ValueFormat.TickValue
                    Dim tempLong As Long
                    If ByteReader.TryReadInt64(bb, isle, tempLong) Then
                        rec.AssignSeconds(tempLong)
                    Else
                        rec.State = ConversionStatus.None
                    End If
                    Me.AddEntries(rec)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Long input goes to the seventeen numeric kinds listed, including LongValueG, which the byte
    ''' overload does not handle. Every other kind is skipped by Continue For.
    ''' </summary>
    Private Sub [Set](ByVal value As Long)
        For Each rec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case rec.Kind
                Case ValueFormat.DoubleValue, ValueFormat.LongValue, ValueFormat.LongValueB, ValueFormat.LongValueC, ValueFormat.LongValueD, ValueFormat.LongValueE, ValueFormat.IntegerValue, ValueFormat.IntegerValueB, ValueFormat.IntegerValueC, ValueFormat.LongValueF, ValueFormat.IntegerValueD, ValueFormat.DoubleValueB, ValueFormat.LongValueG, ValueFormat.LongValueH, ValueFormat.LongValueI, ValueFormat.IntegerValueE, ValueFormat.TickValue
                    rec.AssignSeconds(value)
                    Me.AddEntries(rec)
                Case Else
                    Continue For
            End Select
        Next
    End Sub

    Private Sub [Set](ByVal value As Guid)
        For Each rec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case rec.Kind
                Case ValueFormat.GuidValue
                    rec.AssignSeconds(value)
                    Me.AddEntries(rec)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Double input reaches eleven kinds split across two Select blocks; the nested Select in Case
    ''' Else acts the same as listing all eleven in one Case. LongValue, LongValueD, LongValueF,
    ''' LongValueG, LongValueH, IntegerValueD and TickValue are not given doubles.
    ''' </summary>
    Private Sub [Set](ByVal value As Double)
        For Each rec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case rec.Kind
                Case ValueFormat.DoubleValue, ValueFormat.LongValueB, ValueFormat.LongValueC, ValueFormat.LongValueE, ValueFormat.IntegerValue, ValueFormat.IntegerValueB, ValueFormat.IntegerValueC
                    rec.AssignSeconds(value)
                    Me.AddEntries(rec)
                Case Else
                    Select Case rec.Kind
                        Case ValueFormat.DoubleValueB, ValueFormat.LongValueI, ValueFormat.IntegerValueE, ValueFormat.DoubleValueC
                            rec.AssignSeconds(value)
                            Me.AddEntries(rec)
                    End Select
            End Select
        Next
    End Sub

    Private Sub [Set](ByVal value As TickLabel)
        For Each rec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case rec.Kind
                Case ValueFormat.TickValue
                    ' A TickLabel reaches only TickValue codecs, and only its GetTicks result is
                    ' passed on.
                    rec.AssignSeconds(value.GetTicks())
                    Me.AddEntries(rec)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Strings go unparsed to the three text kinds; how the text is read is left to each codec's
    ''' AssignSeconds.
    ''' </summary>
    Private Sub [Set](ByVal value As String)
        For Each rec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case rec.Kind
                Case ValueFormat.ShortText, ValueFormat.LongText, ValueFormat.TextValue
                    rec.AssignSeconds(value)
                    Me.AddEntries(rec)
            End Select
        Next
    End Sub

End Class

''' <summary>
''' A codec that treats its input as a count of microseconds from 1970-01-01 UTC and can also turn a
''' date back into that count. It starts with Kind LongValueH, so TimestampDecoder feeds it Long
''' values and 64-bit reads of byte arrays, but no Double.
''' </summary>
Friend NotInheritable Class DecodedEntry
    Implements ITimestampCodec
    Private _raw As Object
    Private _state As ConversionStatus
    Private _kind As ValueFormat
    Private _timestamp As Date
    Public Sub New()
        Me.Kind = ValueFormat.LongValueH
    End Sub
    Public Property RawValue As Object Implements ITimestampCodec.RawValue
        Get
            Return Me._raw
        End Get
        Set(ByVal value As Object)
            Me._raw = value
        End Set
    End Property
    Public Property State As ConversionStatus Implements ITimestampCodec.State
        Get
            Return Me._state
        End Get
        Set(ByVal value As ConversionStatus)
            Me._state = value
        End Set
    End Property
    Public Property Kind As ValueFormat Implements ITimestampCodec.Kind
        Get
            Return Me._kind
        End Get
        Set(ByVal value As ValueFormat)
            Me._kind = value
        End Set
    End Property

    Public Property Timestamp As Date Implements ITimestampCodec.Timestamp
        Get
            Return Me._timestamp
        End Get
        Set(ByVal value As Date)
            Me._timestamp = value
        End Set
    End Property

    Public Sub AssignSeconds(ByVal value As Object) Implements ITimestampCodec.AssignSeconds
        ' CLng runs outside the Try in set, so an input CLng cannot convert, such as a Byte array,
        ' throws to the caller instead of setting None. A Double is rounded to the nearest whole
        ' number, with halves going to the even neighbour: 2.5 becomes 2.
        Me.[set](CLng(value))
    End Sub

    ''' <summary>
    ''' Converted time into microseconds since 1970-01-01 UTC
    ''' </summary>
    ''' <param name="utc"></param>
    ''' <param name="converter"></param>
    ''' <remarks></remarks>
    Public Sub AssignTime(ByVal utc As Date, ByVal converter As TimeConverter) Implements ITimestampCodec.AssignTime
        ' Fills RawValue rather than Timestamp. GetMicroseconds also sets State as a side effect.
        Me.RawValue = Me.GetMicroseconds(utc, converter)
    End Sub

    Private Sub [set](ByVal value As Long)
        ' The start is built with Utc kind, so a successful result has Kind Utc and passes the Utc
        ' branch of TimestampDecoder.AddEntries.
        Dim start As Date = New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' Multiplying by 10 turns microseconds into 100-nanosecond ticks: 1,000,000 becomes
            ' 10,000,000 ticks, which is 1970-01-01 00:00:01 UTC. A product that overflows Long,
            ' or a result outside the Date range, throws. The catch then sets None and leaves the
            ' previous timestamp in place.
            Me._timestamp = start.AddTicks(value * 10)
            Me._state = ConversionStatus.Success
        Catch ex As Exception
            Me._state = ConversionStatus.None
            'ignore
        End Try
    End Sub

    Private Function GetMicroseconds(ByVal value As Date, ByVal converter As TimeConverter) As Long
        Dim start As Date = New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
        Try
            ' The date passes through converter.ToLocal before the subtraction, and Date
            ' subtraction ignores Kind. The count is therefore measured against whatever clock
            ' ToLocal returns.
            value = converter.ToLocal(value)
            Dim offset As TimeSpan = value - start
            ' Integer division truncates toward zero: 15 ticks give 1 microsecond and -15 ticks
            ' give -1.
            Dim microseconds As Long = offset.Ticks \ 10
            Me._state = ConversionStatus.Success
            Return microseconds
        Catch ex As Exception
            ' After the catch the function falls off its end and returns 0, so AssignTime stores 0
            ' while State is None.
            Me._state = ConversionStatus.None
            'ignore
        End Try
    End Function

End Class

''' <summary>
''' Pairs a display name with a byte order. ToString returns the name, so anything that renders the
''' object as text shows the name.
''' </summary>
Friend NotInheritable Class EncodingInfo
    Private mName As String
    Private mByteOrder As TimestampFormat
    Public Sub New(ByVal value As String, ByVal enc As TimestampFormat)
        Me.SetName(value)
        Me.SetByteOrder(enc)
    End Sub
    Public Function GetName() As String
        Return Me.mName
    End Function
    Public Sub SetName(ByVal value As String)
        Me.mName = value
    End Sub
    Public Function GetByteOrder() As TimestampFormat
        Return Me.mByteOrder
    End Function
    Public Sub SetByteOrder(ByVal value As TimestampFormat)
        Me.mByteOrder = value
    End Sub
    Public Overrides Function ToString() As String
        Return Me.GetName()
    End Function
End Class

''' <summary>
''' Keeps one shared instance of every decoder. GetItems hands out the live list, not a copy, so any
''' payload, status or moment a caller leaves on an entry is seen by the next caller.
''' </summary>
Friend NotInheritable Class ItemRegistry
    Private Shared initialized As Boolean
    Private Shared ReadOnly packets As New List(Of IRecordEntry)

    Public Shared Function GetItems() As List(Of IRecordEntry)
        Initialize()

        Return packets
    End Function

    ''' <summary>
    ''' Builds the list only on the first call. Every later call returns at once with the same
    ''' instances.
    ''' </summary>
    Private Shared Sub Initialize()
        If [initialized] Then
            Return
        End If

        If Not initialized Then
            InitializerPackets()
            initialized = True
        End If
    End Sub

    ''' <summary>
    ''' GetItems returns entries in this order. A type added more than once gets one instance per
    ''' ValueKind, so each format decodes on its own.
    ''' </summary>
    Private Shared Sub InitializerPackets()
        packets.Add(New TimedValue())
        packets.Add(New TimestampCell())
        packets.Add(New MacDateField())
        packets.Add(New DateCell())
        packets.Add(New BcdTimestamp(ValueKind.BcdFormat1))
        packets.Add(New BcdTimestamp(ValueKind.BcdFormat2))
        packets.Add(New BcdTimestamp(ValueKind.BcdFormat3))
        packets.Add(New FileTimeField())
        packets.Add(New MillisecondsSince1601Value())
        packets.Add(New SecondsSince1601Value())
        packets.Add(New EpochSecondsRecord())
        packets.Add(New UnixTimeRecord())
        packets.Add(New SecondsTimestampValue())
        packets.Add(New TimestampStringItem())
        packets.Add(New GpsTimestamp())
        packets.Add(New EncodedTimestamp())
        packets.Add(New BcdDateTimeField())
        packets.Add(New DosPackedField())
        packets.Add(New TicksTimestampField())
        packets.Add(New TimestampRecord2())
        packets.Add(New DosTimestampField(ValueKind.DosFormat3))
        packets.Add(New DosTimestampField(ValueKind.DosFormat1))
        packets.Add(New DosTimestampField(ValueKind.DosFormat2))
        packets.Add(New SecondsSince2050Value())
        packets.Add(New BinaryDateField())
        packets.Add(New OleDateField())
        packets.Add(New LogRecord())
        packets.Add(New PackedTimestampField())
        packets.Add(New BinaryTimestampValue())
        packets.Add(New MicrosecondsTimestampValue())
        packets.Add(New UnixTimestampField())
        packets.Add(New UnixSecondsItem(ValueKind.UnixSeconds))
        packets.Add(New UnixSecondsItem(ValueKind.UnixSecondsDecimal))
        packets.Add(New UuidRecord(ValueKind.UuidFormat1))
        packets.Add(New UuidRecord(ValueKind.UuidFormat2))
        packets.Add(New PackedDateItem())
        packets.Add(New FileTimeItem())
    End Sub

End Class

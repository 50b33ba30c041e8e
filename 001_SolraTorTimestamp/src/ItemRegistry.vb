''' <summary>
''' Holds one shared list of record entries, built on first use. GetItems calls Initialize, which
''' runs AddItems once and sets the flag, and then returns the same list on every call. Because the
''' instances are shared, a status or moment that any caller sets on one of them is visible to all
''' later callers.
''' </summary>
Friend NotInheritable Class ItemRegistry
    Private Shared initialized As Boolean
    Private Shared ReadOnly items As New List(Of IRecordEntry)

    Public Shared Function GetItems() As List(Of IRecordEntry)
        Initialize()

        ' The list itself is returned, not a copy, so adding or removing items changes it for
        ' every caller.
        Return items
    End Function

    Private Shared Sub Initialize()
        If initialized Then
            Return
        End If

        If Not initialized Then
            AddItems()
            initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Adds 37 entries in a fixed order. Several classes appear more than once with different
    ''' ValueKind arguments, such as three BcdTimestamp and three DosTimestampField instances, so
    ''' the kind, not the class, tells those entries apart.
    ''' </summary>
    Private Shared Sub AddItems()
        items.Add(New TimedValue())
        items.Add(New TimestampCell())
        items.Add(New MacDateField())
        items.Add(New DateCell())
        items.Add(New BcdTimestamp(ValueKind.BcdFormat1))
        items.Add(New BcdTimestamp(ValueKind.BcdFormat2))
        items.Add(New BcdTimestamp(ValueKind.BcdFormat3))
        items.Add(New FileTimeField())
        items.Add(New MillisecondsSince1601Value())
        items.Add(New SecondsSince1601Value())
        items.Add(New EpochSecondsRecord())
        items.Add(New UnixTimeRecord())
        items.Add(New SecondsTimestampValue())
        items.Add(New TimestampStringItem())
        items.Add(New GpsTimestamp())
        items.Add(New EncodedTimestamp())
        items.Add(New BcdDateTimeField())
        items.Add(New DosPackedField())
        items.Add(New TicksTimestampField())
        items.Add(New ByteTimestampRecord())
        items.Add(New DosTimestampField(ValueKind.DosFormat3))
        items.Add(New DosTimestampField(ValueKind.DosFormat1))
        items.Add(New DosTimestampField(ValueKind.DosFormat2))
        items.Add(New SecondsSince2050Value())
        items.Add(New BinaryDateField())
        items.Add(New OleDateField())
        items.Add(New LogRecord())
        items.Add(New PackedTimestampField())
        items.Add(New BinaryTimestampValue())
        items.Add(New MicrosecondsTimestampValue())
        items.Add(New UnixTimestampField())
        items.Add(New UnixSecondsItem(ValueKind.UnixSeconds))
        items.Add(New UnixSecondsItem(ValueKind.UnixSecondsDecimal))
        items.Add(New UuidRecord(ValueKind.UuidFormat1))
        items.Add(New UuidRecord(ValueKind.UuidFormat2))
        items.Add(New PackedDateItem())
        items.Add(New FileTimeItem())
    End Sub

End Class

' Builds a bindable list of encoded entries for a date, with one entry for each registered
' timestamp kind that can be shown in the chosen display format. The format comes from the target
' at construction and stays fixed. AddTimestamp walks ItemRegistry, records the date into each
' item with the stored time zone, and wraps each item whose status comes back Valid in an
' EncodedEntry. IsAvailable decides which kinds take part. EPOCH items in Text format are instead
' passed through four separate writer objects. The list only grows; nothing here clears it.
Option Strict On
Option Explicit On
Imports System.ComponentModel

''' <summary>
''' Timestamp Computer class
''' </summary>
Friend NotInheritable Class EntryBuilder

    ''' <summary>
    ''' The display format is read once here, so every later call uses the same format. The list
    ''' starts empty.
    ''' </summary>
    Public Sub New(ByVal timeZone As TimeZoneWrapper, ByVal target As NameTargetPair)
        Me.m_timeZone = timeZone
        Me.m_displayFormat = target.GetTarget()
        Me.m_values = New BindingList(Of IEncoderEntry)
    End Sub

    ''' <summary>
    ''' Returns the same list instance every time, so a bound control sees entries added by later
    ''' AddTimestamp calls.
    ''' </summary>
    Public Function GetEntries() As BindingList(Of IEncoderEntry)
        Return m_values
    End Function

    ''' <summary>
    ''' Fills the binding list
    ''' </summary>
    ''' <param name="timestamp"></param>
    Friend Sub AddTimestamp(timestamp As Date)
        ' Entries are appended: calling this twice leaves entries for both dates in the list.
        BuildValues(timestamp)
    End Sub
    Private ReadOnly m_values As BindingList(Of IEncoderEntry)
    Private ReadOnly m_displayFormat As EntryFormat
    Private ReadOnly m_timeZone As TimeZoneWrapper
    ''' <summary>
    ''' Checks whether the current timeformat can be converted into a requested format or not
    ''' </summary>
    ''' <returns></returns>
    Private Function IsAvailable(ByVal val As IRecordEntry, ByVal displayFormat As EntryFormat) As Boolean

        ' A kind of NotAvailable or a format of Error is rejected before the per-kind table is
        ' consulted.
        If val.GetInfo() = ValueKind.NotAvailable Then Return False
        If displayFormat = EntryFormat.Error Then Return False

        ' Each group of kinds lists the formats it supports. For example, seconds with
        ' HexLittleEndian gives False, while days with HexLittleEndian gives True.
        Select Case val.GetInfo()
            Case ValueKind.microseconds _
                , ValueKind.microseconds_05 _
                , ValueKind.microseconds_055 _
                , ValueKind.microseconds_15 _
                , ValueKind.microseconds_25 _
                , ValueKind.microseconds_26 _
                , ValueKind.microseconds_27 _
                , ValueKind.microseconds_272 _
                , ValueKind.microseconds_29 _
                , ValueKind.microseconds_49 _
                , ValueKind.milliseconds _
                , ValueKind.milliseconds_1 _
                , ValueKind.nanoseconds _
                , ValueKind.milliseconds_10 _
                , ValueKind.milliseconds_2 _
                , ValueKind.milliseconds_30589 _
                , ValueKind.milliseconds_3906
                ' These kinds support both byte orders and the plain Numeric form.
                If displayFormat = EntryFormat.HexBigEndian _
                   OrElse displayFormat = EntryFormat.HexLittleEndian _
                   OrElse displayFormat = EntryFormat.Numeric Then Return True Else Return False
            Case ValueKind.minutes, ValueKind.minutes_dot10, ValueKind.Hours, ValueKind.milliseconds_4, ValueKind.milliseconds_40, ValueKind.milliseconds_50
                If displayFormat = EntryFormat.HexBigEndian _
                   OrElse displayFormat = EntryFormat.HexLittleEndian Then Return True Else Return False
            ' Only big-endian hex is supported for these kinds.
            Case ValueKind.seconds, ValueKind.milliseconds_52
                If displayFormat = EntryFormat.HexBigEndian Then Return True Else Return False
            ' Only little-endian hex is supported for these kinds.
            Case ValueKind.milliseconds_68, ValueKind.days, ValueKind.days_31, ValueKind.seconds_a_day, ValueKind.milliseconds_133, ValueKind.milliseconds_2267854
                If displayFormat = EntryFormat.HexLittleEndian Then Return True Else Return False
            ' These kinds can only be shown as Text.
            Case ValueKind.year, ValueKind.milliseconds_57, ValueKind.milliseconds_625
                If displayFormat = EntryFormat.Text Then Return True Else Return False
            Case ValueKind.milliseconds_50000
                If displayFormat = EntryFormat.Numeric Then Return True Else Return False
            ' EPOCH is the only kind that accepts all four formats.
            Case ValueKind.EPOCH
                If displayFormat = EntryFormat.HexBigEndian _
                   OrElse displayFormat = EntryFormat.HexLittleEndian _
                   OrElse displayFormat = EntryFormat.Numeric _
                   OrElse displayFormat = EntryFormat.Text Then Return True Else Return False
            ' milliseconds_01 is never available, which matches the Case Else result and the empty
            ' branch in BuildValues.
            Case ValueKind.milliseconds_01
                Return False
            Case Else
                Return False
        End Select

    End Function

    Private Sub BuildValues(value As Date)

        ' Record is called on the objects the registry returns, so their payload and status change
        ' as a side effect.
        For Each item As IRecordEntry In ItemRegistry.GetItems()
            ' Every listed kind takes the same path, so the real filtering happens in IsAvailable.
            ' Kinds not listed here produce no entry.
            Select Case item.GetInfo()
                Case ValueKind.microseconds
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_05
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_055
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_15
                    Add(item, value, m_displayFormat)
                Case ValueKind.minutes
                    Add(item, value, m_displayFormat)
                Case ValueKind.minutes_dot10
                    Add(item, value, m_displayFormat)
                Case ValueKind.Hours
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_25
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_26
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_27
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_272
                    Add(item, value, m_displayFormat)
                Case ValueKind.seconds
                    Add(item, value, m_displayFormat)
                Case ValueKind.year
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_29
                    Add(item, value, m_displayFormat)
                Case ValueKind.microseconds_49
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_4
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_68
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_50
                    Add(item, value, m_displayFormat)
                Case ValueKind.days
                    Add(item, value, m_displayFormat)
                Case ValueKind.days_31
                    Add(item, value, m_displayFormat)
                Case ValueKind.seconds_a_day
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_1
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_52
                    Add(item, value, m_displayFormat)
                Case ValueKind.nanoseconds
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_625
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_50000
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_133
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_10
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_2
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_30589
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_40
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_57
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_3906
                    Add(item, value, m_displayFormat)
                Case ValueKind.milliseconds_2267854
                    Add(item, value, m_displayFormat)
                Case ValueKind.EPOCH
                    ' In Text format, EPOCH bypasses IsAvailable. The same item is recorded once
                    ' per writer, giving up to four entries.
                    If m_displayFormat = EntryFormat.Text Then
                        Add(item, value, New LongPairField())
                        Add(item, value, New TimeUuidValue())
                        Add(item, value, New DisplayItem())
                        Add(item, value, New LongPairDisplay())
                    Else
                        ' Outside Text, EPOCH goes through IsAvailable, which accepts both hex
                        ' formats and Numeric.
                        Add(item, value, m_displayFormat)
                    End If
                Case ValueKind.milliseconds_01
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Writer overload: no availability check is made. The writer formats the item only after a
    ''' Valid record, and the entry carries the builder's display format.
    ''' </summary>
    Private Sub Add(ByVal timestamp As IRecordEntry, ByVal value As Date, ByVal writer As IEntryWriter)
        timestamp.Record(value, m_timeZone)

        ' Invalid results are dropped silently. For example, a date before 1980-01-06 UTC leaves
        ' an EncodedTimestamp Invalid, so no entry is added.
        If timestamp.GetStatus() = ParseStatus.Valid Then
            writer.WriteTo(timestamp)
            m_values.Add(New EncodedEntry(timestamp, writer, m_displayFormat))
        End If
    End Sub

    Private Sub Add(ByVal timestamp As IRecordEntry, ByVal value As Date, ByVal displayFormat As EntryFormat)
        ' Unavailable kinds are never recorded, so their payload and status stay as they were.
        If IsAvailable(timestamp, displayFormat) Then
            Dim label As String = TypeDescriptions.GetTypeLabel(timestamp.GetInfo())
            timestamp.Record(value, m_timeZone)

            If timestamp.GetStatus() = ParseStatus.Valid Then
                ' The entry is given m_displayFormat rather than the parameter; this makes no
                ' difference because every caller passes m_displayFormat.
                m_values.Add(New EncodedEntry(label, timestamp, m_displayFormat))
            End If
        End If
    End Sub

End Class

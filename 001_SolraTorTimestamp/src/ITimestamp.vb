Option Explicit On
Option Strict On

Friend Interface ICursor
    Function MoveNext() As Boolean

    Function GetCurrent() As Object

    Sub Reset()
End Interface

Friend Interface ISequence(Of T)
    Inherits ICursorProvider

    Function GetEnumerator() As ITypedCursor(Of T)
End Interface

Public Interface ITimeSource
    Function GetSeconds() As Long?

    Sub SetSeconds(value As Long?)

    Function GetDescriptor() As TimeDescriptor

    Sub SetDescriptor(value As TimeDescriptor)

    Function GetOffset() As Long?

    Sub SetOffset(value As Long?)

    Function GetLength() As Long?

    Sub SetLength(value As Long?)

    Function GetPadding() As Long?

    Sub SetPadding(value As Long?)
End Interface

Friend Interface IEntryWriter
    Inherits SolraTor.Timestamp.IEncoderEntry

    Sub WriteTo(entry As IRecordEntry)
End Interface

Friend Interface ICursorProvider
    Function GetCursor() As ICursor
End Interface

Friend Interface ITypedCursor(Of T)
    Inherits ICursor, IFlushable

    <System.Runtime.CompilerServices.SpecialName>
    Shadows Function GetCurrent() As T
End Interface

Friend Interface IRecordEntry

    Function GetPayload() As Object

    Sub SetPayload([value] As Object)

    Function GetStatus() As ParseStatus

    Sub SetStatus([value] As ParseStatus)

    Function GetInfo() As ValueKind

    Sub SetInfo([value] As ValueKind)

    Function GetMoment() As Date

    Sub SetMoment([value] As Date)

    Sub SetValue(value As Object)

    Sub Record(time As Date, timeZone As TimeZoneWrapper)
End Interface

Friend Interface IFlushable
    Sub Flush()
End Interface

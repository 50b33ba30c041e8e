Option Explicit On
Option Strict On

Friend Interface IDecoderEntry
    ReadOnly Property DisplayName As String

    ReadOnly Property FormattedValue As String

    ReadOnly Property Value As Date

    ReadOnly Property Status As ParseStatus
End Interface

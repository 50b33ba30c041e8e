Option Explicit On
Option Strict On

Friend Interface IEncoderEntry
    ReadOnly Property DisplayName As String

    ReadOnly Property Value As String

    ReadOnly Property Format As EntryFormat
End Interface

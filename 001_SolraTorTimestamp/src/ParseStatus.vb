''' <summary>
''' Outcome of a conversion. The files use several names for failure and for success; None means
''' there is no data, so the decoder lists no row.
''' </summary>
Friend Enum ParseStatus
    Failed = 0
    Invalid = Failed
    KO = Failed
    Absent = Failed
    Empty = Failed
    Valid = 1
    Success = Valid
    Succeeded = Valid
    ValueOK = Valid
    Present = Valid
    None = 2
End Enum

''' <summary>
''' How ValueCounter counts the leap-second table, which holds GPS seconds: Normal (Down) compares
''' GPS seconds, Shifted (Up) compares seconds that do not yet include the leap seconds.
''' </summary>
Friend Enum RoundMode
    Normal
    Shifted
    Down = Normal
    Up = Shifted
End Enum

''' <summary>
''' Descriptor of a time source; its values come from the parsed data.
''' </summary>
Public Enum TimeDescriptor
    None
End Enum

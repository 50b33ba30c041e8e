Option Explicit On
Option Strict On

Friend Enum EntryFormat
    Unknown
    HexLittleEndian
    HexBigEndian
    Numeric
    Text
    [Error]
End Enum

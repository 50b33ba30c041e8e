''' <summary>
''' Binary size prefixes used by <see cref="BinaryPrefixConverter"/>, each step a factor of 1024.
''' </summary>
Public Enum BinaryPrefix
    None
    [Byte]
    Kilobyte
    Megabyte
    Gigabyte
    Terabyte
    Petabyte
End Enum

''' <summary>
''' Row-name formats of the decoder list; {0} is the row name.
''' </summary>
Friend NotInheritable Class DCRes
    Friend Const Global_TimestampUTC As String = "{0} (UTC)"
    Friend Const Global_TimestampLocal As String = "{0} (Local)"
End Class

''' <summary>
''' Display names of the encoder's text writers.
''' </summary>
Friend NotInheritable Class Localization
    Friend Const CyberConverter_AccessDbTranslator_DisplayName As String = "Access DB"
End Class

''' <summary>
''' Type names EncodedEntry compares with Type.Name, and the label of an Int64 that fits 32 bits.
''' </summary>
Friend NotInheritable Class DataTypeConstants
    Friend Const iSByte As String = "SByte"
    Friend Const iInt64 As String = "Int64"
    Friend Const iInt32 As String = "Int32"
End Class

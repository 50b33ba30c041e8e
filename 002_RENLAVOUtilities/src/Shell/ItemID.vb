' Holds one shell item's payload, the bytes that follow its two-byte size prefix; the first
' payload byte gives Type.
Imports Newtonsoft.Json

Namespace Shell
    <DebuggerDisplay("Type = {Type}, Length: {Length}")>
    Public Class ItemID
        Private _data As Byte()

        Public Sub New(data As Byte())
            Me.Data = data
        End Sub

        <JsonConverter(GetType(HexStringJsonConverter))>
        Public ReadOnly Property Type As ItemIDType
            Get
                Return (CType(Me.Data(0), ItemIDType))
            End Get
        End Property

        Public ReadOnly Property Length As UShort
            Get
                If (Me.Data Is Nothing) Then Return 0
                ' Adds back the two size-prefix bytes that ItemIDReader strips, so a 10-byte
                ' payload reports 12; with no data the result is 0.
                Return CType(Me.Data.Length + 2, UInt16)
            End Get
        End Property

        Public Property Data As Byte()
            Get
                Return Me._data
            End Get
            Set(value As Byte())
                Me._data = value
            End Set
        End Property

    End Class
End Namespace

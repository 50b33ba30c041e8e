' Reads a protocol buffer message by hand. The shared parser creates an instance and calls
' MergeFrom with a CodedInputStream, which forwards to ReadFrom. ReadFrom walks the tags until the
' end of input. It stores int64 fields 1, 2, 5, 6 and 7 in nullable Longs and parses fields 13 and
' 15 as nested messages with their own parsers. Any other field number stops the read with an
' exception.
Imports System.IO
Imports Google.Protobuf
Imports Google.Protobuf.Reflection

Friend NotInheritable Class MetricsMessage
    Implements IMessage(Of MetricsMessage)

#Region "Fields"
    ''' <summary>
    ''' Nullable, so a field absent from the input stays Nothing and can be told apart from an
    ''' explicit zero.
    ''' </summary>
    Private _seconds As Long?
    Private _descriptor As Long?
    Private _offset As Long?
    Private _length As Long?
    Private _padding As Long?
    Private _payload As PayloadMessage
    Private _range As RangeMessage
    ''' <summary>
    ''' A shared parser whose factory builds an empty instance for each parse.
    ''' </summary>
    Private Shared ReadOnly _parser As New MessageParser(Of MetricsMessage)(Function() New MetricsMessage())
#End Region

#Region "ctor"
    Public Sub New()
    End Sub
#End Region

#Region "Properties"
    Public Function GetSeconds() As Long?
        Return _seconds
    End Function

    Public Sub SetSeconds(value As Long?)
        _seconds = value
    End Sub

    Public Function GetDescriptor() As Long?
        Return _descriptor
    End Function

    Public Sub SetDescriptor(value As Long?)
        _descriptor = value
    End Sub

    Public Function GetOffset() As Long?
        Return _offset
    End Function

    Public Sub SetOffset(value As Long?)
        _offset = value
    End Sub

    Public Function GetLength() As Long?
        Return _length
    End Function

    Public Sub SetLength(value As Long?)
        _length = value
    End Sub

    Public Function GetPadding() As Long?
        Return _padding
    End Function

    Public Sub SetPadding(value As Long?)
        _padding = value
    End Sub

    Public Function GetPayload() As PayloadMessage
        Return _payload
    End Function

    Public Sub SetPayload(value As PayloadMessage)
        _payload = value
    End Sub

    Public Function GetRange() As RangeMessage
        Return _range
    End Function

    Public Sub SetRange(value As RangeMessage)
        _range = value
    End Sub
#End Region

#Region "IMessage Implementation"

    Public ReadOnly Property Descriptor As MessageDescriptor Implements IMessage.Descriptor
        Get
            Return Nothing
        End Get
    End Property

    Public Shared Function GetParser() As MessageParser(Of MetricsMessage)
        Return _parser
    End Function

    Public Sub MergeFrom(message As MetricsMessage) Implements IMessage(Of MetricsMessage).MergeFrom

    End Sub

    Public Sub MergeFrom(input As CodedInputStream) Implements IMessage.MergeFrom
        ReadFrom(input)
    End Sub

    Public Sub WriteTo(output As CodedOutputStream) Implements IMessage.WriteTo

    End Sub

    Public Function CalculateSize() As Integer Implements IMessage.CalculateSize

    End Function

    Public Overloads Function Equals(other As MetricsMessage) As Boolean Implements IEquatable(Of MetricsMessage).Equals

    End Function

    Public Function Clone() As MetricsMessage Implements IDeepCloneable(Of MetricsMessage).Clone

    End Function

#End Region

#Region "Methods"
    Private Sub ReadFrom(input As CodedInputStream)
        Dim tag As UInt32
        Dim fieldNumber As Int32
        Do
            tag = input.ReadTag()
            ' ReadTag returns 0 at the end of the input, which ends the loop.
            If tag = 0 Then
                Exit Do
            Else
                Dim wireType = WireFormat.GetTagWireType(tag)
                ' The field number is the tag shifted right by three, and the low three bits are
                ' the wire type. Example: tag 8 is field 1 as a varint, and tag 106 is field 13 as
                ' a length-delimited value.
                fieldNumber = WireFormat.GetTagFieldNumber(tag)
                Select Case fieldNumber
                    Case 1
                        ' A field that appears twice keeps only its last value, because each read
                        ' overwrites the previous one through the setter.
                        SetSeconds(input.ReadInt64())
                        Exit Select
                    Case 2
                        SetDescriptor(input.ReadInt64())
                        Exit Select
                    Case 5
                        SetOffset(input.ReadInt64())
                        Exit Select
                    Case 6
                        SetLength(input.ReadInt64())
                        Exit Select
                    Case 7
                        SetPadding(input.ReadInt64())
                        Exit Select
                    Case 13
                        ' ReadBytes consumes the length prefix and the bytes, which are then
                        ' parsed on their own. A repeated field 13 replaces the earlier message
                        ' rather than merging into it.
                        SetPayload(PayloadMessage.GetParser().ParseFrom(input.ReadBytes()))
                        Exit Select
                    Case 15
                        SetRange(RangeMessage.GetParser().ParseFrom(input.ReadBytes()))
                        Exit Select
                    Case Else
                        ' Unknown fields are not skipped. Any field number outside 1, 2, 5, 6, 7,
                        ' 13 and 15 throws InvalidDataException, so the whole parse fails on them.
                        Throw New InvalidDataException(StringTable.GetString(1150578995))
                End Select
            End If
        Loop
    End Sub
#End Region

End Class

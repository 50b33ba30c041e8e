Imports System.IO
Imports Google.Protobuf
Imports Google.Protobuf.Reflection

''' <summary>
''' Fills itself from protobuf wire data through MergeFrom. A field left as Nothing was absent from
''' the input, which is different from an explicit zero.
''' </summary>
Friend NotInheritable Class MetricsMessage
    Implements IMessage(Of MetricsMessage)

#Region "Fields"
    Private _firstNumber As Long?
    Private _secondNumber As Long?
    Private _thirdNumber As Long?
    Private _fourthNumber As Long?
    Private _fifthNumber As Long?
    Private _firstMessage As PayloadMessage
    Private _secondMessage As RangeMessage
    ''' <summary>
    ''' Shared by all callers. Each parse creates a new instance through the factory.
    ''' </summary>
    Private Shared ReadOnly _parser As New MessageParser(Of MetricsMessage)(Function() New MetricsMessage())
#End Region

#Region "ctor"
    Public Sub New()
    End Sub
#End Region

#Region "Properties"
    Public Function GetFirstNumber() As Long?
        Return _firstNumber
    End Function

    Public Sub SetFirstNumber(value As Long?)
        _firstNumber = value
    End Sub

    Public Function GetSecondNumber() As Long?
        Return _secondNumber
    End Function

    Public Sub SetSecondNumber(value As Long?)
        _secondNumber = value
    End Sub

    Public Function GetThirdNumber() As Long?
        Return _thirdNumber
    End Function

    Public Sub SetThirdNumber(value As Long?)
        _thirdNumber = value
    End Sub

    Public Function GetFourthNumber() As Long?
        Return _fourthNumber
    End Function

    Public Sub SetFourthNumber(value As Long?)
        _fourthNumber = value
    End Sub

    Public Function GetFifthNumber() As Long?
        Return _fifthNumber
    End Function

    Public Sub SetFifthNumber(value As Long?)
        _fifthNumber = value
    End Sub

    Public Function GetFirstMessage() As PayloadMessage
        Return _firstMessage
    End Function

    Public Sub SetFirstMessage(value As PayloadMessage)
        _firstMessage = value
    End Sub

    Public Function GetSecondMessage() As RangeMessage
        Return _secondMessage
    End Function

    Public Sub SetSecondMessage(value As RangeMessage)
        _secondMessage = value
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

    ''' <summary>
    ''' Reads fields straight into this instance, on top of any values it already holds.
    ''' </summary>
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
    ''' <summary>
    ''' Reads tags until ReadTag returns 0 at the end of the input. When a field repeats, the last
    ''' occurrence wins. Nested messages are replaced rather than merged.
    ''' </summary>
    Private Sub ReadFrom(input As CodedInputStream)
        Dim tag As UInt32
        Dim fieldNumber As Int32
        Do
            tag = input.ReadTag()
            If tag = 0 Then
                Exit Do
            Else
                Dim wireType = WireFormat.GetTagWireType(tag)
                fieldNumber = WireFormat.GetTagFieldNumber(tag)
                Select Case fieldNumber
                    Case 1
                        ' Fields 1, 2, 5, 6 and 7 are read as varint int64. A negative value takes
                        ' ten bytes on the wire.
                        SetFirstNumber(input.ReadInt64())
                        Exit Select
                    Case 2
                        SetSecondNumber(input.ReadInt64())
                        Exit Select
                    Case 5
                        SetThirdNumber(input.ReadInt64())
                        Exit Select
                    Case 6
                        SetFourthNumber(input.ReadInt64())
                        Exit Select
                    Case 7
                        SetFifthNumber(input.ReadInt64())
                        Exit Select
                    ' A nested message arrives as a length-delimited block and is parsed
                    ' separately, so a malformed block throws from ParseFrom and aborts the whole
                    ' read.
                    Case 13
                        SetFirstMessage(PayloadMessage.GetParser().ParseFrom(input.ReadBytes()))
                        Exit Select
                    Case 15
                        SetSecondMessage(RangeMessage.GetParser().ParseFrom(input.ReadBytes()))
                        Exit Select
                    Case Else
                        ' Any field number not listed here, such as 3, 4, 8–12 or 14, stops the
                        ' parse with an exception. It is not skipped, so input that carries extra
                        ' fields cannot be read.
                        Throw New InvalidDataException(StringTable.GetString(1150578995))
                End Select
            End If
        Loop
    End Sub
#End Region

End Class

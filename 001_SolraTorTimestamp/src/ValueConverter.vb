' Decodes integers and doubles from byte arrays in a chosen byte order, and checks whether Long or
' Object values fit 32-bit signed or unsigned ranges. Each Try method copies the input, lets
' ApplyByteOrder reverse big-endian copies, then reads the result with BitConverter, so the
' caller's array is never modified. The Object overloads convert with CLng and then use the Long
' range checks.
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Converts byte arrays to numbers and checks value ranges.
''' </summary>
Friend NotInheritable Class ValueConverter

    Friend Shared Function TryGetInt64(data As Byte(), littleEndian As Boolean, ByRef value As Long) As Boolean
        Dim result As Boolean
        If data.IsNullOrEmpty() OrElse data.Length > 8 Then
            result = False
        Else
            ' Working on a copy keeps the caller's array intact when ApplyByteOrder reverses it in
            ' place.
            Dim buffer(data.Length - 1) As Byte
            data.CopyTo(buffer, 0)
            ApplyByteOrder(buffer, littleEndian)
            ' Shorter input fills the low bytes and the rest stay zero, so values are
            ' zero-extended: big-endian {&H01,&H02} becomes {&H02,&H01} and reads as 258, and
            ' little-endian {&HFF} reads as 255, not -1.
            If buffer.Length < 8 Then
                Dim padded(7) As Byte
                buffer.CopyTo(padded, 0)
                value = BitConverter.ToInt64(padded, 0)
            Else
                value = BitConverter.ToInt64(buffer, 0)
            End If
            result = True
        End If
        Return result
    End Function

    Friend Shared Function TryGetInt32(data As Byte(), littleEndian As Boolean, ByRef value As Integer) As Boolean
        Dim result As Boolean
        If data.IsNullOrEmpty() OrElse data.Length > 4 Then
            result = False
        Else
            Dim buffer(data.Length - 1) As Byte
            data.CopyTo(buffer, 0)
            ApplyByteOrder(buffer, littleEndian)
            If buffer.Length < 4 Then
                Dim padded(3) As Byte
                buffer.CopyTo(padded, 0)
                value = BitConverter.ToInt32(padded, 0)
            Else
                value = BitConverter.ToInt32(buffer, 0)
            End If
            result = True
        End If
        Return result
    End Function

    Friend Shared Function TryGetDouble(data As Byte(), littleEndian As Boolean, ByRef value As Double) As Boolean
        Dim result As Boolean
        ' A double needs exactly eight bytes, so unlike the integer readers there is no padding
        ' path.
        If data.IsNullOrEmpty() OrElse data.Length <> 8 Then
            result = False
        Else
            Dim buffer(data.Length - 1) As Byte
            data.CopyTo(buffer, 0)
            ApplyByteOrder(buffer, littleEndian)
            value = BitConverter.ToDouble(buffer, 0)
            result = True
        End If
        Return result
    End Function

    Private Shared Sub ApplyByteOrder(data As Byte(), littleEndian As Boolean)
        ' The reversal happens in place, so each caller passes its own copy.
        If Not littleEndian Then
            Array.Reverse(data)
        End If
    End Sub

    Friend Shared Function FitsInt32(value As Long) As Boolean
        Return value <= Integer.MaxValue AndAlso value >= Integer.MinValue
    End Function

    Friend Shared Function FitsUInt32(value As Long) As Boolean
        Return value <= UInteger.MaxValue AndAlso value >= 0L
    End Function

    Friend Shared Function FitsInt32(value As Object) As Boolean
        Return FitsInt32(CLng(value))
    End Function

    Friend Shared Function FitsUInt32(value As Object) As Boolean
        Return FitsUInt32(CLng(value))
    End Function

    Friend Shared Function IsWholeNumber(value As Object) As Boolean
        Dim number As Long = CLng(value)
        ' CLng rounds, so 2.5 becomes 2 and compares unequal to 2.5, while 3.0 passes.
        Return number = CDbl(value)
    End Function

    ''' <summary>
    ''' An Integer box is tried first. A value such as 3000000000 overflows it and is boxed as a
    ''' UInteger instead. Negative values below Integer.MinValue, or values above UInteger.MaxValue,
    ''' return False.
    ''' </summary>
    Friend Shared Function TryBoxSmallInteger(value As Long, ByRef boxed As Object) As Boolean
        Try
            boxed = Convert.ToInt32(value)
        Catch ex As OverflowException
            Try
                boxed = Convert.ToUInt32(value)
            Catch ex2 As Exception
                Return False
            End Try
        End Try
        Return True
    End Function

End Class

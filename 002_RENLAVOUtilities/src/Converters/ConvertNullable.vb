' Converts boxed values to nullable primitives, turning a Nothing input into a Nothing result.
' Most methods convert with Visual Basic conversion operators, Guid and DateTime are only unboxed,
' and Double goes through Convert. Each method is shared and independent, with no state.
#Region "Imports"

Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.CompilerServices

#End Region

Namespace Converters

  Public Class ConvertNullable

#Region "Methods"

#Region "ToInt64"

    Public Shared Function ToInt64(ByVal value As Object) As Int64?
      ' Only Nothing is caught here; DBNull.Value is not Nothing, so it reaches CLng, which throws
      ' InvalidCastException.
      If (value Is Nothing) Then
        Return Nothing
      End If

      ' CLng rounds fractions to even, so 2.5 becomes 2 and 3.5 becomes 4; it parses numeric
      ' strings and throws OverflowException outside the Int64 range.
      Return CLng(value)
    End Function

#End Region

#Region "ToInt32"

    Public Shared Function ToInt32(ByVal value As Object) As Int32?
      If (value Is Nothing) Then
        Return Nothing
      End If

      Return CInt(value)
    End Function

#End Region

#Region "ToInt16"

    Public Shared Function ToInt16(ByVal value As Object) As Int16?
      If (value Is Nothing) Then
        Return Nothing
      End If

      Return CShort(value)
    End Function

#End Region

#Region "ToUInt64"

    Public Shared Function ToUInt64(ByVal value As Object) As UInt64?
      If (value Is Nothing) Then
        Return Nothing
      End If

      Return CULng(value)
    End Function

#End Region

#Region "ToUInt32"

    Public Shared Function ToUInt32(ByVal value As Object) As UInt32?
      If (value Is Nothing) Then
        Return Nothing
      End If

      Return CUInt(value)
    End Function

#End Region

#Region "ToUInt16"

    Public Shared Function ToUInt16(ByVal value As Object) As UInt16?
      If (value Is Nothing) Then
        Return Nothing
      End If

      Return CUShort(value)
    End Function

#End Region

#Region "ToBoolean"

    Public Shared Function ToBoolean(ByVal value As Object) As Boolean?
      If (value Is Nothing) Then
        Return Nothing
      End If

      ' A numeric input gives True when nonzero, and a string must parse as True, False or a
      ' number.
      Return CBool(value)
    End Function

#End Region

#Region "ToGuid"

    Public Shared Function ToGuid(ByVal value As Object) As Guid?
      If (value Is Nothing) Then
        Return Nothing
      End If
      Try
        ' Only a boxed Guid yields a value; a Guid held as a string returns Nothing and is not
        ' parsed.
        If (TypeOf value Is Guid) Then
          Return CType(value, Guid)
        Else
          Return Nothing
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Function

#End Region

#Region "ToDateTime"

    Public Shared Function ToDateTime(ByVal value As Object) As DateTime?
      If (value Is Nothing) Then
        Return Nothing
      End If
      Try
        ' As in ToGuid, text is not parsed, so any value that is not a boxed DateTime gives
        ' Nothing.
        If (TypeOf value Is DateTime) Then
          Return CType(value, DateTime)
        Else
          Return Nothing
        End If
      Catch ex As Exception
        Return Nothing
      End Try
    End Function

#End Region

#Region "ToDouble"

    Public Shared Function ToDouble(ByVal value As Object) As Double?
      If (value Is Nothing) Then
        Return Nothing
      End If
      Try
        Return Convert.ToDouble(value)
      Catch ex As InvalidCastException
        Return Nothing
      End Try

    End Function

#End Region

#End Region

  End Class

End Namespace

' Implements the RC4 stream cipher over a key copied at construction. Encrypt and Decrypt both
' build a fresh 256-byte permutation from the key and XOR the input with the keystream drawn from
' it. The two methods are therefore the same operation, and each call starts the keystream from
' its beginning. Dispose zeroes and drops the key copy.
#Region " Imports "

Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.CompilerServices

#End Region


Namespace Cryptography

  Public Class RC4Managed : Implements IDisposable

#Region "Members"

    Private ReadOnly keyLength As Integer
    Private keyBytes As Byte()
    Private disposedValue As Boolean

#End Region

#Region "Construction & Destruction"

    Public Sub New(ByVal key As Byte())
      If (key Is Nothing) Then
        Throw New ArgumentNullException("key")
      End If

      ' The clone stops later changes to the caller's array from altering the key, and lets
      ' Dispose clear this copy without touching the caller's.
      Me.keyBytes = CType(key.Clone(), Byte())
      Me.keyLength = key.Length
    End Sub

#End Region

#Region "Methods"

#Region "Functions"

    Public Function Decrypt(ByVal inputBuffer As Byte()) As Byte()
      Dim permutation As Byte() = New Byte(256 - 1) {}
      Me.InitializePermutation(permutation)
      Return Me.Transform(permutation, inputBuffer)
    End Function

    Public Function Encrypt(ByVal inputBuffer As Byte()) As Byte()
      Dim permutation As Byte() = New Byte(256 - 1) {}
      Me.InitializePermutation(permutation)
      Return Me.Transform(permutation, inputBuffer)
    End Function

#End Region

#Region "Subroutines"

    Private Sub InitializePermutation(ByRef state As Byte())
      Dim j As Integer
      Dim i As Integer = 0
      Do
        state(i) = CByte(i)
        i += 1
      Loop While (i <= &HFF)

      j = 0

      i = 0
      Do
        ' An empty key makes keyLength zero, so i Mod 0 throws DivideByZeroException; otherwise
        ' key bytes repeat, so with a 5-byte key, index 7 uses key(2).
        j = (j + state(i) + Me.keyBytes(i Mod Me.keyLength)) Mod 256
        Me.Swap(state, i, j)
        i += 1
      Loop While (i <= &HFF)
    End Sub

    Private Sub Swap(ByRef state As Byte(), ByVal first As Integer, ByVal second As Integer)
      Dim temp As Byte = state(first)
      state(first) = state(second)
      state(second) = temp
    End Sub

    Private Function Transform(ByRef state As Byte(), ByVal input As Byte()) As Byte()
      Dim i As Integer
      Dim position As Integer
      Dim j As Integer
      Dim output As Byte() = New Byte((input.Length - 1) + 1 - 1) {}
      i = 0
      j = 0

      For position = 0 To input.Length - 1
        ' i is advanced before use, so the first output byte draws from state(1), not state(0).
        i = (i + 1) Mod 256
        j = (j + state(i)) Mod 256
        Me.Swap(state, i, j)
        ' Widening to Integer keeps the Byte addition from overflowing: 200 + 100 gives 300, and
        ' Mod 256 gives 44.
        Dim k As Integer = (CInt(state(i)) + state(j)) Mod 256
        output(position) = CByte((CInt(input(position)) Xor CInt(state(k))))
      Next position

      Return output
    End Function

#End Region

#Region "IDisposable"

    Public Sub Dispose() Implements IDisposable.Dispose
      Me.Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub     ' End Sub Dispose

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If (Not Me.disposedValue) Then
        If (disposing) Then
          System.Array.Clear(Me.keyBytes, 0, Me.keyBytes.Length)
          ' Once this is Nothing, a later Encrypt or Decrypt throws NullReferenceException in the
          ' key schedule.
          Me.keyBytes = Nothing
        End If     ' End If (disposing)
      End If     ' End If (Not Me.disposedValue)
      Me.disposedValue = True
    End Sub     ' End Sub Dispose

#End Region

#End Region

  End Class     ' End Class RC4Managed

End Namespace

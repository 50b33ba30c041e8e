#Region " Imports "

Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography

#End Region


Namespace Cryptography

  Public Class AesCrypto : Implements IDisposable

#Region "Members"

    Private ReadOnly aesProvider As AesCryptoServiceProvider
    Private ReadOnly keyGenerator As Rfc2898DeriveBytes
    Private ReadOnly saltBytes As Byte()
    Private disposedValue As Boolean

#End Region

#Region "Construction & Destruction"

    ''' <summary>
    ''' Derives the AES-256 key and the IV from the password and salt (PBKDF2, salt of 8 bytes or
    ''' more), so the same password and salt decrypt what they encrypted.
    ''' </summary>
    Public Sub New(ByVal password As String, ByVal salt As Byte())
      Me.saltBytes = salt
      Me.keyGenerator = New Rfc2898DeriveBytes(password, Me.saltBytes)
      Me.aesProvider = New AesCryptoServiceProvider()
      Me.aesProvider.Key = Me.keyGenerator.GetBytes(32)
      Me.aesProvider.IV = Me.keyGenerator.GetBytes(16)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' FlushFinalBlock must run before ToArray. Without it the last padded block is never written
    ''' and the output is short.
    ''' </summary>
    Public Function EncryptBytes(ByVal buffer As Byte()) As Byte()
      Using enc As ICryptoTransform = Me.aesProvider.CreateEncryptor()
        Using memSt As New MemoryStream()
          Using aesSt As New CryptoStream(memSt, enc, CryptoStreamMode.Write)
            Try
              aesSt.Write(buffer, 0, buffer.Length)
              aesSt.FlushFinalBlock()
            Catch ex As CryptographicException
              ' The exception is rethrown as it is, so a wrong key or corrupt input reaches the caller
              ' as CryptographicException.
              Throw
            End Try

            Return memSt.ToArray()
          End Using
        End Using
      End Using
    End Function

    Public Function DecryptBytes(ByVal buffer As Byte()) As Byte()
      Using memSt As New MemoryStream(buffer)
        Using aesSt As New CryptoStream(memSt, aesProvider.CreateDecryptor(), CryptoStreamMode.Read)
          ' The buffer is sized to the ciphertext length, which is never shorter than the
          ' plaintext because padding only adds bytes; it is cut to the count read.
          Dim decrypt As Byte() = New Byte(CInt((memSt.Length - 1)) + 1 - 1) {}
          Try
            Array.Resize(decrypt, aesSt.Read(decrypt, 0, CInt(memSt.Length)))
            Return decrypt
          Catch ex As CryptographicException
            Throw
          End Try
        End Using
      End Using
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If (Not Me.disposedValue) Then
        If disposing Then
          If (Not Me.aesProvider Is Nothing) Then
            Me.aesProvider.Dispose()
          End If     ' End If (Not Me.aesProvider Is Nothing)
          If (Not Me.keyGenerator Is Nothing) Then
            Me.keyGenerator.Dispose()
          End If     ' End If (Not Me.keyGenerator Is Nothing)
        End If     ' End If disposing
      End If     ' End If (Not Me.disposedValue)
      ' The flag is set even when disposing is False, so a second Dispose call releases nothing
      ' again.
      Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Me.Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

#End Region

  End Class     ' End Class AesCrypto

End Namespace

#Region " Imports "

Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography

#End Region

Namespace Cryptography

  Public Class TripleDESCrypto : Implements IDisposable

#Region "Members"

    Private ReadOnly tripleDesProvider As TripleDESCryptoServiceProvider
    Private disposedValue As Boolean

#End Region

#Region "Construction & Destruction"

    ''' <summary>
    ''' Key must be 16 or 24 bytes and IV 8 bytes. Any other size makes the setter throw
    ''' CryptographicException.
    ''' </summary>
    Public Sub New(ByVal key As Byte(), ByVal iv As Byte())
      Me.tripleDesProvider = New TripleDESCryptoServiceProvider()
      ' Padding stays at the provider default of PKCS7, so ciphertext is a whole number of 8-byte
      ' blocks.
      Me.tripleDesProvider.Mode = CipherMode.CBC
      Me.tripleDesProvider.Key = key
      Me.tripleDesProvider.IV = iv
    End Sub

#End Region

#Region "Methods"



#Region "Functions"

    Public Function DecryptBytes(ByVal buffer As Byte()) As Byte()
      Using memSt As New MemoryStream(buffer)
        Using cryptoSt As New CryptoStream(memSt, Me.tripleDesProvider.CreateDecryptor(), CryptoStreamMode.Read)
          ' The buffer is sized to the ciphertext length, which is never shorter than the
          ' plaintext because padding only adds bytes; it is cut to the count read.
          Dim decrypt As Byte() = New Byte(CInt((memSt.Length - 1)) + 1 - 1) {}
          Try
            Array.Resize(decrypt, cryptoSt.Read(decrypt, 0, CInt(memSt.Length)))
            Return decrypt
          Catch ex As CryptographicException
            Throw
          End Try
        End Using
      End Using
    End Function

#End Region

#Region "IDisposable Support"

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      If (Not Me.disposedValue) Then
        If disposing Then
          If (Not Me.tripleDesProvider Is Nothing) Then
            ' Clear releases the provider's resources. disposedValue stops this from running a
            ' second time.
            Me.tripleDesProvider.Clear()
          End If     ' End If (Not Me.tripleDesProvider Is Nothing)
        End If     ' End If disposing
      End If     ' End If (Not Me.disposedValue)
      Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Me.Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region

  End Class     ' End Class

End Namespace

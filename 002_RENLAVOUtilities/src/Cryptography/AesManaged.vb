Option Explicit On
Option Strict On
Option Infer Off

Imports System.IO
Imports System.Security.Cryptography

Namespace Cryptography
  Public Class AesManaged : Implements IDisposable

#Region "Members"

    Private ReadOnly aesAlgorithm As Aes

#End Region

#Region "Constructors"

    Public Sub New(ByVal key As Byte(), ByVal iv As Byte())
      ' 32 bytes makes AES-256. The IV must be 16 bytes, one AES block.
      If (key Is Nothing OrElse key.Length <> 32) Then
        Throw New ArgumentException(NameOf(key))
      End If
      If (iv Is Nothing OrElse iv.Length <> 16) Then
        Throw New ArgumentException(NameOf(iv))
      End If
      Me.aesAlgorithm = Aes.Create()
      Me.aesAlgorithm.Key = key
      Me.aesAlgorithm.IV = iv
      ' Key and IV stay fixed for the instance, so every call with the same plaintext gives the
      ' same ciphertext.
      Me.aesAlgorithm.Mode = CipherMode.CBC
      Me.aesAlgorithm.Padding = PaddingMode.PKCS7
    End Sub     ' End New Sub

#End Region

#Region "Methods"

#Region "Functions"

    ''' <summary>
    ''' Encrypts the specified plain text using AES-256 CBC.
    ''' </summary>
    ''' <param name="data">Plain text</param>
    ''' <returns>Encrypted text</returns>
    Public Function Encrypt(ByVal data As Byte()) As Byte()
      ' Empty input is rejected here, though PKCS7 could still encrypt it into one padding block.
      If (data Is Nothing OrElse data.Length = 0) Then
        Throw New ArgumentException(NameOf(data))
      End If
      Using enc As ICryptoTransform = Me.aesAlgorithm.CreateEncryptor()
        Using outStream As New MemoryStream()
          Using cryStream As New CryptoStream(outStream, enc, CryptoStreamMode.Write)
            cryStream.Write(data, 0, data.Length)
            cryStream.FlushFinalBlock()
            ' PKCS7 always adds 1 to 16 bytes. For example, 20 bytes of plaintext give 32 bytes of
            ' ciphertext, and 32 bytes give 48.
            Return outStream.ToArray()
          End Using
        End Using
      End Using
    End Function     ' End Function Encrypt

    ''' <summary>
    ''' Decrypts the specified encrypted text using AES-256 CBC.
    ''' </summary>
    ''' <param name="encryptedData">Encrypted text</param>
    ''' <returns>Plain text</returns>
    Public Function Decrypt(ByVal encryptedData As Byte()) As Byte()
      If (encryptedData Is Nothing OrElse encryptedData.Length = 0) Then
        Throw New ArgumentException(NameOf(encryptedData))
      End If

      ' The padding is checked only when the last block is read. A wrong key or altered data fails
      ' inside CopyTo with CryptographicException.
      Using dec As ICryptoTransform = Me.aesAlgorithm.CreateDecryptor()
        Using inStream As New MemoryStream(encryptedData)
          Using cryStream As New CryptoStream(inStream, dec, CryptoStreamMode.Read)
            Using outStream As New MemoryStream()
              cryStream.CopyTo(outStream)
              Return outStream.ToArray()
            End Using     ' End Using outStream As New MemoryStream()
          End Using     ' End Using cryStream As New CryptoStream(inStream, dec, CryptoStreamMode.Read)
        End Using     ' End Using inStream As New MemoryStream(encryptedData)
      End Using
    End Function     ' End Function Decrypt

#End Region

#Region "Subroutines"

    ''' <summary>
    ''' Encrypts the stream's content using AES-256 CBC.
    ''' </summary>
    Public Sub EncryptStream(ByVal inputStream As Stream, ByVal outputStream As Stream)
      If (inputStream Is Nothing) Then
        Throw New ArgumentNullException("inputStream")
      End If
      If (outputStream Is Nothing) Then
        Throw New ArgumentNullException("outputStream")
      End If

      ' Disposing the CryptoStream also closes outputStream, so the caller can't write to it after
      ' this returns. Reading starts at inputStream's current position.
      Using enc As ICryptoTransform = Me.aesAlgorithm.CreateEncryptor()
        Using cryStream As New CryptoStream(outputStream, enc, CryptoStreamMode.Write)
          inputStream.CopyTo(cryStream)
          cryStream.FlushFinalBlock()
        End Using     ' End Using cryStream As New CryptoStream(outputStream, enc, CryptoStreamMode.Write)
      End Using

    End Sub     ' End Sub EncryptStream

    ''' <summary>
    ''' Decrypts the stream's content using AES-256 CBC.
    ''' </summary>
    Public Sub DecryptStream(ByVal inputStream As Stream, ByVal outputStream As Stream)
      If (inputStream Is Nothing) Then
        Throw New ArgumentNullException("inputStream")
      End If
      If (outputStream Is Nothing) Then
        Throw New ArgumentNullException("outputStream")
      End If

      ' Disposing the CryptoStream closes inputStream as well. outputStream stays open and is left
      ' at its end.
      Using dec As ICryptoTransform = Me.aesAlgorithm.CreateDecryptor()
        Using cryStream As New CryptoStream(inputStream, dec, CryptoStreamMode.Read)
          cryStream.CopyTo(outputStream)
        End Using     ' End Using cryStream As New CryptoStream(inputStream, dec, CryptoStreamMode.Read)
      End Using

    End Sub

#End Region

#End Region

#Region "IDisposable Support"

    Public Sub Dispose() Implements IDisposable.Dispose
      Me.aesAlgorithm.Dispose()
    End Sub     ' End Sub Dispose

#End Region

  End Class     ' End Class AesManaged
End Namespace

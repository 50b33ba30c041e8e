' Computes keyed HMAC digests over byte buffers with SHA-512, SHA-384, SHA-256, SHA-1 or MD5, plus
' a plain SHA-1 hash. Each call creates and disposes its own algorithm instance, so calls share no
' state. The overloads without a key use the matching fixed key from HashKeys, and the SHA-256
' variant has no such overload.
#Region " Imports "

Option Explicit On
Option Strict On
Option Infer Off

Imports System.Security.Cryptography

#End Region

Namespace Cryptography

  Public Class Hashing

#Region "Methods"

#Region "Functions"

    Public Shared Function HMACSHA512(ByVal buffer As Byte(), ByVal key As Byte()) As Byte()
      ' The result is always 64 bytes, whatever the buffer length; a key longer than the 128-byte
      ' block is hashed down first.
      Using hmac As New HMACSHA512(key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACSHA512(ByVal buffer As Byte()) As Byte()
      Using hmac As New HMACSHA512(HashKeys.Sha512Key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACSHA384(ByVal buffer As Byte()) As Byte()
      Using hmac As New HMACSHA384(HashKeys.Sha384Key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACSHA384(ByVal buffer As Byte(), ByVal key As Byte()) As Byte()
      Using hmac As New HMACSHA384(key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACSHA256(ByVal buffer As Byte(), ByVal key As Byte()) As Byte()
      ' Returns 32 bytes; a Nothing key makes the HMACSHA256 constructor throw
      ' ArgumentNullException.
      Using hmac As New HMACSHA256(key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACSHA1(ByVal buffer As Byte(), ByVal key As Byte()) As Byte()
      Using hmac As New HMACSHA1(key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACSHA1(ByVal buffer As Byte()) As Byte()
      ' Returns 20 bytes, like the keyed SHA-1 overload.
      Using hmac As New HMACSHA1(HashKeys.Sha1Key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACMD5(ByVal buffer As Byte(), ByVal key As Byte()) As Byte()
      Using hmac As New HMACMD5(key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function HMACMD5(ByVal buffer As Byte()) As Byte()
      ' Returns a 16-byte digest.
      Using hmac As New HMACMD5(HashKeys.Md5Key)
        Return hmac.ComputeHash(buffer)
      End Using
    End Function

    Public Shared Function SHA1(ByVal buffer As Byte()) As Byte()
      ' This hash is unkeyed, so the same buffer always gives the same 20-byte digest.
      Using sha As New SHA1CryptoServiceProvider()
        Return sha.ComputeHash(buffer)
      End Using
    End Function

#End Region

#End Region

  End Class     ' End Class Hashing

End Namespace

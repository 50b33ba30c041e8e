#Region " Imports "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

Namespace Cryptography

  ''' <summary>
  ''' The shared keys used by the single-argument overloads of <see cref="Hashing"/>. The library
  ''' holds no key of its own: a caller sets each key before using the overload that needs it.
  ''' </summary>
  Public Class HashKeys

    Public Shared Property Sha512Key As Byte()

    Public Shared Property Sha384Key As Byte()

    Public Shared Property Sha1Key As Byte()

    Public Shared Property Md5Key As Byte()

  End Class     ' End Class HashKeys

End Namespace

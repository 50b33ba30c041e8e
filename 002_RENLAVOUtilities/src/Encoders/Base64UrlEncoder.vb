Option Strict On
Option Explicit On

Namespace Encoders

    ''' <summary>
    ''' Encodes bytes as Base64Url text (RFC 4648 section 5) without '=' padding.
    ''' </summary>
    Public Class Base64UrlEncoder

        Public Function Encode(value As Byte()) As String
            Return Convert.ToBase64String(value).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
        End Function

    End Class

End Namespace

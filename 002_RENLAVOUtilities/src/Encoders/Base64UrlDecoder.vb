Option Strict On
Option Explicit On

Namespace Encoders

    ''' <summary>
    ''' Decodes Base64Url text (RFC 4648 section 5): '-' and '_' in place of '+' and '/', with the
    ''' '=' padding optional.
    ''' </summary>
    Public Class Base64UrlDecoder
        Inherits Decoder

        ''' <summary>
        ''' Decodes the text; invalid text throws FormatException.
        ''' </summary>
        Public Overrides Function Decode(value As String) As Byte()
            Dim s As String = value.Replace("-"c, "+"c).Replace("_"c, "/"c)
            ' Restores the padding the encoder dropped, so the length is a multiple of four.
            Select Case s.Length Mod 4
                Case 2
                    s &= "=="
                Case 3
                    s &= "="
            End Select
            Return Convert.FromBase64String(s)
        End Function

    End Class

End Namespace

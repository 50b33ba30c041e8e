Option Strict On
Option Explicit On

Namespace Encoders

    ''' <summary>
    ''' Base class of the decoders that turn text into bytes.
    ''' </summary>
    Public MustInherit Class Decoder

        ''' <summary>
        ''' Decodes the text into bytes.
        ''' </summary>
        Public MustOverride Function Decode(value As String) As Byte()

    End Class

End Namespace

Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices

Namespace Extensions

    ''' <summary>
    ''' Extension methods for characters.
    ''' </summary>
    Public Module CharExtensions

        ''' <summary>
        ''' Determines whether the character is a hexadecimal digit: 0-9, A-F or a-f.
        ''' </summary>
        <Extension()>
        Public Function IsHexDigit(value As Char) As Boolean
            Return Uri.IsHexDigit(value)
        End Function

    End Module

End Namespace

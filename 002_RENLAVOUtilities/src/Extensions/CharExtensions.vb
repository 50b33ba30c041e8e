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
            Select Case value
                Case "0"c To "9"c, "A"c To "F"c, "a"c To "f"c
                    Return True
                Case Else
                    Return False
            End Select
        End Function

    End Module

End Namespace

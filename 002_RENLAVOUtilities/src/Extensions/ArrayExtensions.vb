Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices

Namespace Extensions

    ''' <summary>
    ''' Extension methods for arrays.
    ''' </summary>
    Public Module ArrayExtensions

        ''' <summary>
        ''' Determines whether the array is Nothing or has no elements.
        ''' </summary>
        <Extension()>
        Public Function IsNullOrEmpty(Of T)(value As T()) As Boolean
            Return value Is Nothing OrElse value.Length = 0
        End Function

    End Module

End Namespace

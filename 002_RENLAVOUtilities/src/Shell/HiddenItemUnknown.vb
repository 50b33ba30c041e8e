' Keeps a hidden item unparsed: TryRead copies the whole item's bytes, header included, into Data
' and returns True unless reading them throws.
Imports RENLAVO.Utilities.Extensions

Namespace Shell
Public Class HiddenItemUnknown
    Inherits HiddenItem

    Private _data As Byte()

    ''' <summary>
    ''' The original item ID in its original format.
    ''' </summary>
    Public ReadOnly Property Data As Byte()
        Get
            Return _data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            _data = _hiddenItemId.Data
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

End Class
End Namespace

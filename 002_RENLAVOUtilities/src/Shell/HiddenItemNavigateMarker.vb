' Stores the raw bytes of a navigation-marker hidden item, taken from the hidden item ID held by
' the base class, without parsing them.
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemNavigateMarker
    Inherits HiddenItem

    Private _data As Byte()
    ''' <summary>
    ''' The data container for navigation markers.
    ''' </summary>
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return _data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            ' Data holds the whole item, including its size, version and ID header as well as the
            ' payload.
            _data = _hiddenItemId.Data
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function
End Class
End Namespace

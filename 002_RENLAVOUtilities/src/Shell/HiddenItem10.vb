' Stores the identifier's payload as is: TryRead copies hiddenItemId.Data into Data, turning any
' exception from that fetch into False.
Imports Newtonsoft.Json

Namespace Shell

    Partial Public Class HiddenItem10 : Inherits HiddenItem

        Private _data As Byte()

        ''' <summary>
        ''' Null-ignored, so an item whose TryRead has not run writes no Data to JSON.
        ''' </summary>
        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        Public ReadOnly Property Data As Byte()
            Get
                Return _data
            End Get
        End Property

        Public Overrides Function TryRead() As Boolean
            Try
                _data = _hiddenItemId.Data
                Return True
            Catch
                Return False
            End Try
        End Function

    End Class

End Namespace

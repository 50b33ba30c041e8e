' Keeps the bytes of a URL-query hidden item unparsed: TryRead copies the HiddenItemId's data into
' Data and returns False only if that throws.
Namespace Shell
    Public Class HiddenItemUrlQuery
        Inherits HiddenItem

        Private _data As Byte()

        Public ReadOnly Property Data As Byte()
            Get
                Return Me._data
            End Get
        End Property

        Public Overrides Function TryRead() As Boolean
            Try
                Me._data = Me._hiddenItemId.Data
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace

' Keeps the payload raw: TryRead assigns the identifier's Data to the Data property and returns
' True, or False if that access throws.
Namespace Shell

    Partial Public Class HiddenItem16 : Inherits HiddenItem

        Private _data As Byte()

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

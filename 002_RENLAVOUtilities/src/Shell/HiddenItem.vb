' Base for the hidden-item readers below. The constructor rejects a null identifier or encoding,
' copies the identifier's Id and Version into fields, and keeps the identifier so that a
' subclass's TryRead can parse its Data later. The subclasses shown here report every failure as
' False rather than throwing.
Imports System.Text
Imports Newtonsoft.Json

Namespace Shell

    Public MustInherit Class HiddenItem

        ''' <summary>
        ''' This many bytes are skipped before each versioned payload. For example, HiddenItem19
        ''' version 0 reads its first GUID at offset 8.
        ''' </summary>
        Protected Const HeaderSize As Int32 = 8
        Protected _encoding As Encoding
        Protected _hiddenItemId As HiddenItemId
        Protected _id As HiddenId
        ''' <summary>
        ''' Copied once at construction; the versioned subclasses switch on it, and unknown values
        ''' fall to their raw-Data branch.
        ''' </summary>
        Protected _version As UInt16
        Protected _name As String

        Public Sub New(hiddenItemId As HiddenItemId, name As String, encoding As Encoding)
            If hiddenItemId Is Nothing Then
                Throw New ArgumentNullException(NameOf(hiddenItemId))
            End If
            If encoding Is Nothing Then
                Throw New ArgumentNullException(NameOf(encoding))
            End If
            _hiddenItemId = hiddenItemId
            _name = name
            _encoding = encoding
            _id = hiddenItemId.Id
            _version = hiddenItemId.Version
        End Sub

        <JsonConverter(GetType(HexStringJsonConverter))>
        Public ReadOnly Property Id As HiddenId
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Version As UInt16
            Get
                Return _version
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public MustOverride Function TryRead() As Boolean

    End Class

End Namespace

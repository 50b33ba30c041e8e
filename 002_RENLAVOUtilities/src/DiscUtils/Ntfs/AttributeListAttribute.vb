' Reads the attribute's whole content into memory at construction and parses it into an attribute
' list, then presents each parsed record as an AttributeListEntry.
Namespace DiscUtils.Ntfs
Public NotInheritable Class AttributeListAttribute
    Inherits GenericAttribute
    Private ReadOnly _list As AttributeList

    Public Sub New(record As AttributeRecord)
        MyBase.New(record)

        Dim buffer As Byte() = Utilities.ReadAll(Content)
        Me._list = New AttributeList()

        Me._list.ReadFrom(buffer, 0)
    End Sub

    ''' <summary>
    ''' A new list of wrappers is built on every read, so adding to or removing from the returned
    ''' collection does not touch the parsed records.
    ''' </summary>
    Public ReadOnly Property Entries As ICollection(Of AttributeListEntry)
        Get
            Dim records As List(Of AttributeListEntry) = New List(Of AttributeListEntry)()

            For Each record As AttributeListRecord In Me._list
                records.Add(New AttributeListEntry(record))
            Next

            Return records
        End Get
    End Property
End Class
End Namespace

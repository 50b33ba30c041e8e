' Holds the records of an NTFS attribute list, parsed from a byte buffer by ReadFrom and otherwise
' used as an ordinary collection. ReadFrom replaces the contents and keeps the buffer's order,
' while Add re-sorts after every insert, so the order depends on which path filled the list. Size
' sums the records' own sizes, and Dump writes each record indented under a heading.
Imports System.IO

Namespace DiscUtils.Ntfs
Public Class AttributeList
    Implements IByteArraySerializable, IDiagnosticTraceable, ICollection(Of AttributeListRecord)
    Private ReadOnly _list As List(Of AttributeListRecord) = New List(Of AttributeListRecord)()

#Region "IByteArraySerializable Members"

    Public ReadOnly Property Size As Integer Implements IByteArraySerializable.Size
        Get
            ' Summed from each record's own Size, so an empty list reports 0.
            Dim sz As Integer = 0

            For Each record In Me._list
                sz += record.Size
            Next

            Return sz
        End Get
    End Property

    ''' <summary>
    ''' Returns the total bytes consumed, e.g. two records of 32 and 40 bytes give 72; a record
    ''' reporting zero or fewer bytes stops the loop, so a blank tail cannot make it spin forever.
    ''' </summary>
    Public Function ReadFrom(buffer As Byte(), offset As Integer) As Integer Implements IByteArraySerializable.ReadFrom
        ' Clearing first makes a second ReadFrom replace the earlier records rather than append to
        ' them.
        Me._list.Clear()
        Dim pos As Integer = 0

        While pos < buffer.Length
            Dim item As AttributeListRecord = New AttributeListRecord()
            Dim length As Integer = item.ReadFrom(buffer, offset + pos)
            If length <= 0 Then
                Exit While
            End If
            pos += length

            Me._list.Add(item)
        End While

        Return pos
    End Function

#End Region

#Region "IDiagnosticTraceable Members"

    Public Sub Dump(writer As TextWriter, indent As String) Implements IDiagnosticTraceable.Dump
        writer.WriteLine(indent & "ATTRIBUTE LIST")

        For Each item As AttributeListRecord In Me._list
            item.Dump(writer, indent & "  ")
        Next
    End Sub

#End Region

#Region "ICollection Methods"

    Public ReadOnly Property Count As Integer Implements ICollection(Of AttributeListRecord).Count
        Get
            Return Me._list.Count
        End Get
    End Property

    ''' <summary>
    ''' Reporting False lets callers use Add, Remove and Clear freely.
    ''' </summary>
    Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of AttributeListRecord).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Sub Add(item As AttributeListRecord) Implements ICollection(Of AttributeListRecord).Add
        Me._list.Add(item)
        ' Sorting after each insert keeps the list in the records' own comparison order, at the
        ' cost of a full sort per Add; List.Sort needs AttributeListRecord to be comparable, or it
        ' throws InvalidOperationException.
        Me._list.Sort()
    End Sub

    Public Sub Clear() Implements ICollection(Of AttributeListRecord).Clear
        Me._list.Clear()
    End Sub

    Public Function Contains(item As AttributeListRecord) As Boolean Implements ICollection(Of AttributeListRecord).Contains
        Return Me._list.Contains(item)
    End Function

    Public Sub CopyTo(array As AttributeListRecord(), arrayIndex As Integer) Implements ICollection(Of AttributeListRecord).CopyTo
        Me._list.CopyTo(array, arrayIndex)
    End Sub

    ''' <summary>
    ''' Returns False, leaving the list unchanged, when the record is not present.
    ''' </summary>
    Public Function Remove(item As AttributeListRecord) As Boolean Implements ICollection(Of AttributeListRecord).Remove
        Return Me._list.Remove(item)
    End Function

#End Region

    Public Function GetEnumerator() As IEnumerator(Of AttributeListRecord) Implements IEnumerable(Of AttributeListRecord).GetEnumerator
        Return Me._list.GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Me._list.GetEnumerator()
    End Function
End Class
End Namespace

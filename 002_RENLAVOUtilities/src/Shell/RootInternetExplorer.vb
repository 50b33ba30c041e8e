' Turns an item ID list rooted at the Internet shell folder into a URL. ProcessItemIdList walks
' the list, skips the root entry, and hands each internet-site entry to ItemUri. The decoded code
' page, flag, and URL plus fragment become this object's properties, and other entry types are
' ignored.
Namespace Shell
    Public Class RootInternetExplorer
        Implements IShellItem

#Region " Private Members "

        Private ReadOnly rootFolder As ItemRootFolder
        Private _codePage As Integer
        Private _flag As Byte
        Private _fullPath As String

#End Region

#Region " Object Life-Cycle "

        Public Sub New(ByVal rootFolder As ItemRootFolder)
            ' Stays empty when no internet-site entry decodes.
            Me._fullPath = String.Empty
            Me.rootFolder = rootFolder
        End Sub

#End Region

#Region " Public Properties "

        Public ReadOnly Property CodePage As Integer
            Get
                Return Me._codePage
            End Get
        End Property

#Region " IShellItem "

        Public ReadOnly Property DisplayName As String Implements IShellItem.DisplayName
            Get
                Return "Internet"
            End Get
        End Property

#End Region

        Public ReadOnly Property Flag As Byte
            Get
                Return Me._flag
            End Get
        End Property

#Region " IShellItem "

        Public ReadOnly Property FullPath As String Implements IShellItem.FullPath
            Get
                Return Me._fullPath
            End Get
        End Property

#End Region

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Entries are handled in list order, and RootRegItem entries carry nothing used here.
        ''' </summary>
        Public Sub ProcessItemIdList(ByVal shellItems As List(Of ItemID)) Implements IShellItem.ProcessItemIdList
            Dim i As ItemID
            Dim type As ItemIDType

            For Each i In shellItems
                type = i.Type

                If type = ItemIDType.RootRegItem Then
                    Continue For
                ElseIf type = ItemIDType.InternetSite Then
                    Me.ProcessInternetSite(i)
                End If
            Next
        End Sub

#End Region

#Region " Private Methods "

        Private Sub ProcessInternetSite(ByVal itemId As ItemID)
            Dim itemUri As ItemUri

            ' Decoding failures are swallowed and leave the previous values in place.
            Try
                itemUri = New ItemUri(Me.rootFolder)

                itemUri.ReadFrom(itemId.Data)

                ' Each site entry overwrites these fields, so when there are several, the last one
                ' that decodes wins.
                Me._codePage = itemUri.CodePage
                Me._flag = itemUri.Flag
                Me._fullPath = itemUri.Url & itemUri.Fragment
            Catch
            End Try
        End Sub

#End Region
    End Class
End Namespace

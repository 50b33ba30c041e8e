' Rebuilds a file-system path from an item ID list rooted at the My Computer shell folder.
' ProcessItemIdList walks the entries in order, and each handler decodes one entry and appends to
' a shared StringBuilder: the volume name, then directory names each followed by a separator, then
' the file name. The file entry also supplies the timestamps and attributes, and FullPath reads
' the builder.
Imports System.IO
Imports System.Text

Namespace Shell
    Public Class RootMyComputer
        Implements IShellItem

#Region " Private Members "

        Private ReadOnly rootFolder As ItemRootFolder
        ''' <summary>
        ''' Never cleared, so calling ProcessItemIdList twice concatenates both paths.
        ''' </summary>
        Private ReadOnly pathBuilder As StringBuilder
        Private _accessed As Date
        Private _attributes As FileAttributes
        Private _created As Date
        Private _lastModified As Date

#End Region

#Region " Object Life-Cycle "

        Public Sub New(ByVal rootFolder As ItemRootFolder)
            Me.rootFolder = rootFolder
            Me.pathBuilder = New StringBuilder
        End Sub

#End Region

#Region " Public Properties "

        Public ReadOnly Property Accessed As Date
            Get
                Return Me._accessed
            End Get
        End Property

        Public ReadOnly Property Attributes As FileAttributes
            Get
                Return Me._attributes
            End Get
        End Property

        Public ReadOnly Property Created As Date
            Get
                Return Me._created
            End Get
        End Property

#Region " IShellItem "

        Public ReadOnly Property DisplayName As String Implements IShellItem.DisplayName
            Get
                Return "My Computer"
            End Get
        End Property

        Public ReadOnly Property FullPath As String Implements IShellItem.FullPath
            Get
                Return Me.pathBuilder.ToString
            End Get
        End Property

#End Region

        Public ReadOnly Property LastModified As Date
            Get
                Return Me._lastModified
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Entry types not matched here are skipped and add nothing to the path.
        ''' </summary>
        Public Sub ProcessItemIdList(ByVal shellItems As List(Of ItemID)) Implements IShellItem.ProcessItemIdList
            Dim i As ItemID
            Dim type As ItemIDType

            For Each i In shellItems
                type = i.Type

                If type = ItemIDType.RootRegItem Then
                    Continue For
                ElseIf type = ItemIDType.ComputerMisc Then
                    Me.ProcessComputerMisc(i)
                ElseIf type = ItemIDType.FsDirectory Then
                    Me.ProcessFsDirectory(i)
                ElseIf type = ItemIDType.FsFile Then
                    Me.ProcessFsFile(i)
                End If
            Next
        End Sub

#End Region

#Region " Private Methods "

        Private Sub ProcessComputerMisc(ByVal itemId As ItemID)
            Dim itemVolumeName As ItemVolumeName

            ' A failing entry is skipped silently and the path is built from the remaining
            ' entries, so the result can have a gap.
            Try
                itemVolumeName = New ItemVolumeName(Me.rootFolder)

                itemVolumeName.ReadFrom(itemId.Data)

                ' The volume name is appended with no separator after it.
                If Not String.IsNullOrEmpty(itemVolumeName.Name) Then
                    Me.pathBuilder.Append(itemVolumeName.Name)
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub ProcessFsDirectory(ByVal itemId As ItemID)
            Dim ipc As ItemPathComponent

            Try
                ipc = New ItemPathComponent(Me.rootFolder)

                ipc.ReadFrom(itemId.Data)

                If Not String.IsNullOrEmpty(ipc.LongName) Then
                    Me.pathBuilder.Append(ipc.LongName)
                    ' Example: directories "Users" and "docs" followed by file "a.txt" add
                    ' "Users\docs\a.txt" on Windows, after any volume name.
                    Me.pathBuilder.Append(Path.DirectorySeparatorChar)
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub ProcessFsFile(ByVal itemId As ItemID)
            Dim ipc As ItemPathComponent

            Try
                ipc = New ItemPathComponent(Me.rootFolder)

                ipc.ReadFrom(itemId.Data)

                ' Appended with no separator and no empty check, and appending Nothing adds
                ' nothing. Several file entries would run together.
                Me.pathBuilder.Append(ipc.LongName)

                ' A later file entry overwrites these values.
                Me._accessed = ipc.Accessed
                Me._attributes = ipc.Attributes
                Me._created = ipc.Created
                Me._lastModified = ipc.LastModified
            Catch
            End Try
        End Sub

#End Region
    End Class
End Namespace

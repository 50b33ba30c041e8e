' Rebuilds a network path from an item ID list rooted at the network computers and devices shell
' folder. ProcessItemIdList normalises each entry's type and routes it to a handler. Share and
' directory names are appended with a separator to a shared StringBuilder, with the file name
' last. The share entry also sets the network type and description, and the file entry sets
' timestamps and attributes. FullPath reads the builder.
Imports System.IO
Imports System.Text

Namespace Shell
    Public Class RootNetworkComputersAndDevices
        Implements IShellItem

#Region " Private Members "

        Private ReadOnly rootFolder As ItemRootFolder
        ''' <summary>
        ''' Never cleared, so repeated calls to ProcessItemIdList concatenate.
        ''' </summary>
        Private ReadOnly pathBuilder As StringBuilder
        Private _accessed As Date
        Private _attributes As FileAttributes
        Private _created As Date
        Private _description As String
        Private _lastModified As Date
        Private _networkType As String

#End Region

#Region " Object Life-Cycle "

        Public Sub New(ByVal rootFolder As ItemRootFolder)
            ' Start as empty strings, so Description and NetworkType return a value other than
            ' Nothing before any share entry is read.
            Me._description = String.Empty
            Me._networkType = String.Empty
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

        Public ReadOnly Property Description As String
            Get
                Return Me._description
            End Get
        End Property

#Region " IShellItem "

        Public ReadOnly Property DisplayName As String Implements IShellItem.DisplayName
            Get
                Return "Network Computers & Devices"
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

        Public ReadOnly Property NetworkType As String
            Get
                Return Me._networkType
            End Get
        End Property

#End Region

#Region " Public Methods "

        Public Sub ProcessItemIdList(ByVal shellItems As List(Of ItemID)) Implements IShellItem.ProcessItemIdList
            Dim i As ItemID
            Dim type As ItemIDType
            Dim typeCode As Integer

            For Each i In shellItems
                ' Masking with &H7F clears the high bit, so a type byte of &HC3, for example, is
                ' handled as &H43.
                typeCode = CType(i.Type, Byte) And &H7F
                type = CType(CType(typeCode, Byte), ItemIDType)

                ' Types below &H20 go to the first Select and the rest go to the second, so each
                ' case can only match a type on its own side of that bound. Types that match no
                ' case are ignored.
                If CType(type, Byte) < &H20 Then
                    Select Case type
                        Case ItemIDType.VirtualItem
                            Me.ProcessVirtualItem(i)
                        Case ItemIDType.RootRegItem
                            ' Continue For has the same effect as falling through here, since
                            ' nothing follows the Select in the loop.
                            Continue For
                    End Select
                Else
                    Select Case type
                        Case ItemIDType.NetShare
                            Me.ProcessNetShare(i)
                        Case ItemIDType.FsDirectory
                            Me.ProcessFsDirectory(i)
                        Case ItemIDType.FsFile
                            Me.ProcessFsFile(i)
                    End Select
                End If
            Next
        End Sub

#End Region

#Region " Private Methods "

        Private Sub ProcessVirtualItem(ByVal itemId As ItemID)
        End Sub

        Private Sub ProcessNetShare(ByVal itemId As ItemID)
            Dim ins As ItemNetworkShare

            Try
                ins = New ItemNetworkShare(Me.rootFolder)

                ins.ReadFrom(itemId.Data)

                ' The separator is added only after a non-empty name. Share "files", then
                ' directory "x", then file "a.txt" give "files\x\a.txt" on Windows.
                If Not String.IsNullOrEmpty(ins.Name) Then
                    Me.pathBuilder.Append(ins.Name)
                    Me.pathBuilder.Append(Path.DirectorySeparatorChar)
                End If

                ' Set even when the name is empty, and a later share entry overwrites them. If
                ' decoding throws, they keep their previous values.
                Me._networkType = ins.NetworkType
                Me._description = ins.Description
            Catch
            End Try
        End Sub

        Private Sub ProcessFsDirectory(ByVal itemId As ItemID)
            Dim ipc As ItemPathComponent

            Try
                ipc = New ItemPathComponent(Me.rootFolder)

                ipc.ReadFrom(itemId.Data)

                If Not String.IsNullOrEmpty(ipc.LongName) Then
                    Me.pathBuilder.Append(ipc.LongName)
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
                ' nothing.
                Me.pathBuilder.Append(ipc.LongName)

                ' Only the last file entry's values remain.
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

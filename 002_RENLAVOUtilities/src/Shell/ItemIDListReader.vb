Imports System.IO

Namespace Shell
    ''' <summary>
    ''' Gathers timestamps, attributes, path and network details from an item list according to its
    ''' root folder.
    ''' </summary>
    Public Class ItemIDListReader
        ''' <summary>
        ''' Root folder built from the first item of the last list read. It is handed to whichever
        ''' root handler the CLSID selects, and it stays set between calls.
        ''' </summary>
        Private _rootFolder As ItemRootFolder
        Private _accessed As Date
        Private _attributes As FileAttributes
        Private _clsId As Guid
        ''' <summary>
        ''' Set only for an Internet Explorer root. Other roots leave it at zero, or at whatever an
        ''' earlier call stored.
        ''' </summary>
        Private _codepage As Integer
        Private _created As Date
        ''' <summary>
        ''' The string fields start as String.Empty, so before any read, or for a root that never
        ''' sets them, their properties return an empty string rather than Nothing.
        ''' </summary>
        Private _description As String = String.Empty
        Private _folderId As Byte
        Private _fullPath As String = String.Empty
        Private _lastModified As Date
        Private _networkType As String = String.Empty

        ''' <summary>
        ''' Like every property here, this only reports what the last ReadFromIDList stored; nothing
        ''' is computed when it is read.
        ''' </summary>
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

        Public ReadOnly Property ClsId As Guid
            Get
                Return Me._clsId
            End Get
        End Property

        Public ReadOnly Property CodePage As Integer
            Get
                Return Me._codepage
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

        Public ReadOnly Property FolderId As Byte
            Get
                Return Me._folderId
            End Get
        End Property

        Public ReadOnly Property FullPath As String
            Get
                Return Me._fullPath
            End Get
        End Property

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

        ''' <summary>
        ''' Fields are not cleared at the start, so a second call on the same reader keeps any
        ''' values the new root does not overwrite. For example, reading a network list and then a
        ''' My Computer list leaves the earlier Description and NetworkType in place.
        ''' </summary>
        Public Sub ReadFromIDList(idList As List(Of ItemID))
            ' The first item decides the root. An empty list makes First throw
            ' InvalidOperationException.
            Me._rootFolder = New ItemRootFolder(idList.First())
            ' ClsId and FolderId are taken before the loop, so they are filled for every non-empty
            ' list, even one whose root matches none of the cases below.
            Me._clsId = Me._rootFolder.ClsId
            Me._folderId = Me._rootFolder.FolderId

            ' These are declared once outside the loop, and each pass assigns a new instance, so
            ' no handler object is carried from one pass to the next.
            Dim rootNetworkComputersAndDevices As RootNetworkComputersAndDevices
            Dim rootMyComputer As RootMyComputer
            Dim rootInternetExplorer As RootInternetExplorer
            For Each item As ItemID In idList
                ' Each root handler is given the whole list, not the current item. A root CLSID
                ' not listed here leaves every field at its default: empty strings, default dates
                ' and zero.
                Select Case Me._clsId
                    ' Only CodePage and FullPath are set for this root. Timestamps and attributes
                    ' keep their defaults.
                    Case ShellFolder.CLSIDInternetExplorer
                        rootInternetExplorer = New RootInternetExplorer(Me._rootFolder)
                        rootInternetExplorer.ProcessItemIdList(idList)
                        Me._codepage = rootInternetExplorer.CodePage
                        Me._fullPath = rootInternetExplorer.FullPath

                    ' This root supplies timestamps, attributes and path, but not CodePage,
                    ' Description or NetworkType.
                    Case ShellFolder.CLSIDMyComputer
                        rootMyComputer = New RootMyComputer(Me._rootFolder)
                        rootMyComputer.ProcessItemIdList(idList)
                        Me._accessed = rootMyComputer.Accessed
                        Me._attributes = rootMyComputer.Attributes
                        Me._created = rootMyComputer.Created
                        Me._fullPath = rootMyComputer.FullPath
                        Me._lastModified = rootMyComputer.LastModified

                    ' Only this root fills Description and NetworkType.
                    Case ShellFolder.CLSIDNetworkComputersAndDevices
                        rootNetworkComputersAndDevices = New RootNetworkComputersAndDevices(Me._rootFolder)
                        rootNetworkComputersAndDevices.ProcessItemIdList(idList)
                        ' These are the same timestamp, attribute and path fields as in the My
                        ' Computer case, read here from the network root's handler.
                        Me._accessed = rootNetworkComputersAndDevices.Accessed
                        Me._attributes = rootNetworkComputersAndDevices.Attributes
                        Me._created = rootNetworkComputersAndDevices.Created
                        Me._description = rootNetworkComputersAndDevices.Description
                        Me._fullPath = rootNetworkComputersAndDevices.FullPath
                        Me._lastModified = rootNetworkComputersAndDevices.LastModified
                        Me._networkType = rootNetworkComputersAndDevices.NetworkType
                End Select
            Next
        End Sub
    End Class
End Namespace

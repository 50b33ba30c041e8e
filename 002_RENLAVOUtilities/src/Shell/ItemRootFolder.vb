Namespace Shell
''' <summary>
''' Provides access to the root folder metadata of an item ID list (<see cref="ItemIDList"/>).
''' </summary>
Public Class ItemRootFolder
    Private _clsid As Guid
#If DEBUG Then
    Private ReadOnly _data As Byte()
#End If
    Private ReadOnly _id As Byte
    Private ReadOnly _folderId As Byte

    ''' <summary>
    ''' Data must hold at least 18 bytes for non-directory items: index 1 is the folder id and
    ''' indexes 2 to 17 are the class ID. Fewer bytes throw IndexOutOfRangeException.
    ''' </summary>
    Public Sub New(item As ItemID)


        _id = CByte(item.Type)
        _folderId = item.Data(1)

        ' For FsDirectory items no class ID is read, so ClsId stays Guid.Empty.
        If item.Type <> ItemIDType.FsDirectory Then
            Dim clsId(15) As Byte

            For idx = 0 To 15
                clsId(idx) = item.Data(idx + 2)
            Next

            ' Guid(Byte()) reads the first three GUID fields little-endian, so the bytes are not a
            ' plain hex dump of the string form.
            _clsid = New Guid(clsId)
        End If

#If DEBUG Then
        ' The raw data is kept only in debug builds.
        _data = item.Data
#End If
    End Sub

    ''' <summary>
    ''' Gets the class ID of the root folder.
    ''' </summary>
    Public ReadOnly Property ClsId As Guid
        Get
            Return _clsid
        End Get
    End Property

    ''' <summary>
    ''' Gets the id of the root folder.
    ''' </summary>
    ''' <example>
    ''' <list type="table">
    '''   <listheader>
    '''     <term>Value</term>
    '''     <description>Applies to</description>
    '''   </listheader>
    '''   <item>
    '''   <term>0x2B - 0x2F</term>
    '''   <description>When specifies the user's profile (C:\Users)</description>
    '''   </item>
    ''' </list>
    ''' </example>
    Public ReadOnly Property Id As Byte
        Get
            Return _id
        End Get
    End Property

    ''' <summary>
    ''' Gets the 'folder id' of the root folder.
    ''' </summary>
    ''' <example>
    ''' <para>This property specifies a sub-id to <see cref="Id" />.</para>
    ''' <list type="table">
    '''   <listheader>
    '''     <term>Folder Id</term>
    '''     <description>Applies to</description>
    '''   </listheader>
    '''   <item>
    '''   <term>0x24</term>
    '''   <description>When <see cref="Id" /> specifies the desktop folder.</description>
    '''   </item>
    '''   <item>
    '''   <term>0x34</term>
    '''   <description>When <see cref="Id" /> specifies a network-like location.</description>
    '''   </item>
    ''' </list>
    ''' </example>
    Public ReadOnly Property FolderId As Byte
        Get
            Return _folderId
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Id and FolderId print as uppercase hex without padding, for example Id 31 shows as 0x1F.
        Return String.Format("Id = ""0x{0:X}-0x{1:X}"", ClsId = ""{2:D}""", Id, FolderId, Me.ClsId)
    End Function


    ''' <summary>
    ''' Gets the display name of the root folder.
    ''' </summary>
    Public Function GetDisplayName() As String
        Return ""
    End Function
End Class
End Namespace

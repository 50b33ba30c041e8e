' Wraps one MFT entry and sorts its attributes by type in a single pass at construction, so
' callers read the standard-information, object-id and file-name attributes through properties
' without walking the attribute list again. Later changes to the entry's attributes are not
' reflected, because nothing reads them again after the constructor.
Namespace DiscUtils.Ntfs.Adapters
Public Class MftEntryInfoAdapter
	Private ReadOnly _fileNameAttributes As List(Of FileNameAttribute) = New List(Of FileNameAttribute)()
	Private _mft As MasterFileTableEntry
	Private _objectId As ObjectIdAttribute
	Private _standardInformation As StandardInformationAttribute

	Public Sub New(mft As MasterFileTableEntry)
		GetAttributes(mft)
	End Sub

	Public ReadOnly Property Entry As MasterFileTableEntry
		Get
			Return Me._mft
		End Get
	End Property

	Public ReadOnly Property FileNameAttribute As FileNameAttribute
		Get

			' When an entry carries several file-name attributes, the last one met in the entry's
			' attribute order is returned; an entry with none gives Nothing.
			If Me._fileNameAttributes.Count > 0 Then
				Return Me._fileNameAttributes(Me._fileNameAttributes.Count - 1)
			End If

			Return Nothing
		End Get
	End Property

	Public ReadOnly Property FileNameAttributes As List(Of FileNameAttribute)
		Get
			Return Me._fileNameAttributes
		End Get
	End Property

	Public ReadOnly Property ObjectIdAttribute As ObjectIdAttribute
		Get
			Return Me._objectId
		End Get
	End Property

	Public ReadOnly Property StandardInformationAttribute As StandardInformationAttribute
		Get
			Return Me._standardInformation
		End Get
	End Property

	Private Sub GetAttributes(mft As MasterFileTableEntry)
		Me._mft = mft

		' Standard-information and object-id keep only the last one seen if repeated, while every
		' file-name attribute is kept in order; other types are ignored, and each cast depends on
		' AttributeType matching the object's actual class.
		For Each attr As GenericAttribute In mft.Attributes

			Select Case attr.AttributeType
				Case AttributeType.StandardInformation
					Me._standardInformation = CType(attr, StandardInformationAttribute)
					Exit Select
				Case AttributeType.FileName
					Me._fileNameAttributes.Add(CType(attr, FileNameAttribute))
					Exit Select
				Case AttributeType.ObjectId
					Me._objectId = CType(attr, ObjectIdAttribute)
					Exit Select
			End Select
		Next
	End Sub
End Class
End Namespace

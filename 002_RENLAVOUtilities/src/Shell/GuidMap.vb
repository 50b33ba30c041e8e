' Maps a Guid to a display name through one shared cache that runs LoadMap on the first lookup,
' returning UnknownMap for any Guid without an entry.
Namespace Shell
Partial Public Class GuidMap

	Public Const UnknownMap As String = "Unknown"
	Private Shared ReadOnly DataCache As New GuidCache()

	Public Shared Function GetDisplayName(id As Guid) As String
		Return DataCache.Lookup(id)
	End Function

	Partial Private NotInheritable Class GuidCache

		Private ReadOnly _cache As Dictionary(Of Guid, String)
		Private _cachebuilt As Boolean

		Public Sub New()
			_cache = New Dictionary(Of Guid, String)()
		End Sub

		Friend Function Lookup(ByVal id As Guid) As String
			BuildCache()
			Dim name As String = String.Empty
			' A missing Guid returns UnknownMap, not an empty string.
			If (_cache.TryGetValue(id, name) = False) Then
				Return UnknownMap
			End If
			Return name
		End Function

		Private Sub BuildCache()
			If (_cachebuilt = False) Then
				SyncLock Me
					' Checking again inside the lock stops a thread that waited from running
					' LoadMap a second time.
					If (_cachebuilt = False) Then
						LoadMap()
						_cachebuilt = True
					End If
				End SyncLock
			End If
		End Sub

	End Class

End Class
End Namespace

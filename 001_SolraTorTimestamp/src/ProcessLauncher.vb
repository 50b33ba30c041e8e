''' <summary>
''' Starts the given target with Process.Start, does nothing for a null or empty target, and
''' discards any exception.
''' </summary>
Friend NotInheritable Class ProcessLauncher

	Friend Shared Sub StartProcess(ByVal target As String)
		If Not String.IsNullOrEmpty(target) Then
			Try
				Process.Start(target)
			Catch
			End Try
		End If
	End Sub

End Class

''' <summary>
''' Shows two kinds of error: a message box whose caption and {0} placeholder are an assembly's
''' location, and an exception dialog that reports whether the user chose Abort.
''' </summary>
Friend NotInheritable Class DialogHelper

	Friend Shared Sub ShowAssemblyError(ByVal asm As System.Reflection.Assembly, ByVal message As String)
		MessageBox.Show(String.Format(message, asm.Location), asm.Location, MessageBoxButtons.OK, MessageBoxIcon.Hand)
	End Sub

	Friend Shared Function ShowExceptionDialog(ByVal ex As Exception, ByVal message As String) As Boolean
		Dim dialog As New ExceptionDialog()
		Try
			dialog.SetDetails(ex.ToString())
			dialog.SetMessage(message)
			Return dialog.ShowDialog() = DialogResult.Abort
		Finally
			dialog.Dispose()
		End Try
	End Function

End Class

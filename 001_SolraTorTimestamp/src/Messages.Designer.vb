'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class Messages

	Private Shared resourceMan As Global.System.Resources.ResourceManager

	Private Shared resourceCulture As Global.System.Globalization.CultureInfo

	'''<summary>
	'''  Returns the cached ResourceManager instance used by this class.
	'''</summary>
	Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
		If Object.ReferenceEquals(resourceMan, Nothing) Then
			resourceMan = New Global.System.Resources.ResourceManager("Messages", GetType(Messages).Assembly)
		End If
		Return resourceMan
	End Function

	Friend Shared Function GetResourceCulture() As Global.System.Globalization.CultureInfo
		Return resourceCulture
	End Function

	Friend Shared Sub SetResourceCulture(value As Global.System.Globalization.CultureInfo)
		resourceCulture = value
	End Sub

	Friend Shared Function GetMessage() As String
		Return GetResourceManager().GetString("Message", resourceCulture)
	End Function
End Class

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class ErrorStrings

	Private Shared resourceMan As Global.System.Resources.ResourceManager

	Private Shared resourceCulture As Global.System.Globalization.CultureInfo

	Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
		If Object.ReferenceEquals(resourceMan, Nothing) Then
			resourceMan = New Global.System.Resources.ResourceManager(StringTable.GetString(1150574508), GetType(ErrorStrings).Assembly)
		End If
		Return resourceMan
	End Function

	Friend Shared Function GetResourceCulture() As Global.System.Globalization.CultureInfo
		Return resourceCulture
	End Function

	Friend Shared Sub SetResourceCulture(ByVal value As Global.System.Globalization.CultureInfo)
		resourceCulture = value
	End Sub

	Friend Shared Function GetResourceText() As String
		Return GetResourceManager().GetString(StringTable.GetString(1150574497), resourceCulture)
	End Function

End Class

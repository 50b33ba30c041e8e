'''<summary>
'''  A strongly-typed resource module, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module Strings

	Private resourceMan As Global.System.Resources.ResourceManager

	Private resourceCulture As Global.System.Globalization.CultureInfo

	'''<summary>
	'''  Returns the cached ResourceManager instance used by this module.
	'''</summary>
	Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
		If Object.ReferenceEquals(resourceMan, Nothing) Then
			Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DChain.Data.Resources.Design.DateTimeHelpers.DateTimeHelpers", GetType(Strings).Assembly)
			resourceMan = temp
		End If
		Return resourceMan
	End Function

	Friend Function GetResourceCulture() As Global.System.Globalization.CultureInfo
		Return resourceCulture
	End Function

	Friend Sub SetResourceCulture(value As Global.System.Globalization.CultureInfo)
		resourceCulture = value
	End Sub
End Module

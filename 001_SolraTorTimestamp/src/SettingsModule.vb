''' <summary>
''' Exposes the application's default My.Settings object as AppSettings, usable without the module
''' name.
''' </summary>
<HideModuleName(), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module SettingsModule

	<Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
	Friend ReadOnly Property AppSettings() As My.MySettings
		Get
			Return My.MySettings.Default
		End Get
	End Property

End Module

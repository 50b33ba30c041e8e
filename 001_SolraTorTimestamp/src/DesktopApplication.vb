Imports Coding.Utilities.Patterns
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Partial Friend Class DesktopApplication

    ' handle custom application initialization steps
    Private Sub DesktopApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        ' Set the default skin and palette.
        UserLookAndFeel.Default.SetSkinStyle(StringDecoder.GetString(705270187), SingletonBase(Of AppSettings).Instance.GetTheme())

        ' Enable advanced text editing.
        WindowsFormsSettings.UseAdvancedTextEdit = DefaultBoolean.True

        ' Disable animation.
        WindowsFormsSettings.AnimationMode = AnimationMode.DisableAll

        ' Set the alignment of the message box buttons to the right.
        XtraMessageBox.ButtonsAlignment = HorizontalAlignment.Right

    End Sub

End Class

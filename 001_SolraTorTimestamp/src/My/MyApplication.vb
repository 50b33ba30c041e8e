' Hooks application startup and shutdown. Startup registers global error handlers, runs module
' initialization, then applies the DevExpress skin and editor defaults, in that order. Shutdown
' flushes trace output. A failure in either is logged with its own ErrorCode, and a startup
' failure also cancels the launch.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                ErrorHandler.RegisterGlobalHandlers(Me)
                Me.InitializeModules()
                Me.ApplyAppearance()
            Catch ex As Exception
                ErrorHandler.LogError(ex, StringTable.GetCachedString(1150572580), ErrorCode.StartupFailed)
                ' Cancelling the startup event ends the application before the main form is shown.
                e.Cancel = True
            End Try
        End Sub

        Private Sub ApplyAppearance()
            ' The skin name comes from the string table, and the theme comes from the AppSettings
            ' singleton.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(StringTable.GetCachedString(1150572566), RENLAVO.Utilities.Patterns.SingletonBase(Of AppSettings).Instance.GetTheme())
            DevExpress.XtraEditors.WindowsFormsSettings.EnableFormSkins()
            DevExpress.XtraEditors.WindowsFormsSettings.UseAdvancedTextEdit = DevExpress.Utils.DefaultBoolean.[True]
            DevExpress.XtraEditors.WindowsFormsSettings.AnimationMode = DevExpress.XtraEditors.AnimationMode.DisableAll
            DevExpress.XtraEditors.XtraMessageBox.ButtonsAlignment = HorizontalAlignment.Right
        End Sub

        Private Sub InitializeModules()
        End Sub

        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            Try
                Trace.Flush()
            Catch ex As Exception
                ErrorHandler.LogError(ex, StringTable.GetCachedString(1150572549), ErrorCode.ShutdownFailed)
            End Try
        End Sub
    End Class
End Namespace

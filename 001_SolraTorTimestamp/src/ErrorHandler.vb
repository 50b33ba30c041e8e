' Funnels unhandled exceptions from the UI thread, the app domain, the application framework and
' unobserved tasks into ExceptionLogger. Errors are logged, shown in a dialog, and then end the
' application. Warnings, which are unobserved task exceptions and first-chance security
' exceptions, are only logged. Nothing is routed here until RegisterGlobalHandlers has been
' called.
Imports System.Threading

Friend NotInheritable Class ErrorHandler
    Friend Shared Sub LogError(ex As Exception, section As String, errorCode As ErrorCode)
        ' A Nothing exception is ignored entirely, so nothing is logged, no dialog appears and the
        ' application keeps running.
        If ex IsNot Nothing Then
            Dim msg = ExceptionLogger.LogException(ex, section, errorCode, EventLogEntryType.[Error])
            ' The dialog is shown before ExitApplication, so the user sees the logged message
            ' before shutdown begins.
            ShowMessageDialog(ex, msg)
            ExitApplication()
        End If
    End Sub

    Friend Shared Sub LogWarning(ex As Exception, section As String, errorCode As ErrorCode)
        If ex IsNot Nothing Then
            ExceptionLogger.LogException(ex, section, errorCode, EventLogEntryType.Warning)
        End If
    End Sub

    Friend Shared Sub RegisterGlobalHandlers(app As ApplicationServices.WindowsFormsApplicationBase)
        AddHandler Application.ThreadException,
            New ThreadExceptionEventHandler(
                Sub(s, e)
                    LogError(e.Exception, "Application.ThreadException", ErrorCode.ApplicationThreadException)
                End Sub)

        AddHandler AppDomain.CurrentDomain.UnhandledException,
            New UnhandledExceptionEventHandler(
                Sub(s, e)
                    ' ExceptionObject may be something other than an Exception. In that case
                    ' TryCast yields Nothing, and LogError then does nothing.
                    Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
                    LogError(ex, "AppDomain.CurrentDomain.UnhandledException", ErrorCode.AppDomainUnhandledException)
                End Sub)

        AddHandler app.UnhandledException,
            New ApplicationServices.UnhandledExceptionEventHandler(
                Sub(s, e)
                    LogError(e.Exception, "App.UnhandledException", ErrorCode.UnhandledException)
                    ' This tells the application framework to shut down after the handler returns.
                    e.ExitApplication = True
                End Sub)

        AddHandler Threading.Tasks.TaskScheduler.UnobservedTaskException,
            New EventHandler(Of Threading.Tasks.UnobservedTaskExceptionEventArgs)(
                Sub(s, e)
                    LogWarning(e.Exception, "TaskScheduler.UnobservedTaskException", ErrorCode.UnobservedTaskException)
                    ' Marking the exception as observed stops the runtime from treating it as
                    ' unhandled, so it stays a warning.
                    e.SetObserved()
                End Sub)


        AddHandler AppDomain.CurrentDomain.FirstChanceException,
            New EventHandler(Of Runtime.ExceptionServices.FirstChanceExceptionEventArgs)(
                 Sub(s, e)
                     ' FirstChanceException fires for every thrown exception, including ones that
                     ' are caught later. The filter keeps only security exceptions and logs them
                     ' without exiting.
                     If TypeOf e.Exception Is Security.SecurityException Then
                         LogWarning(e.Exception, "AppDomain.CurrentDomain.FirstChangeException", ErrorCode.SecurityException)
                     End If
                 End Sub)
    End Sub

    Private Shared Sub ShowMessageDialog(ex As Exception, msg As String)
        Try
            ' Handlers can run on worker threads, so the dialog is marshalled to the first open
            ' form's thread. With no forms open, it is shown directly.
            If Application.OpenForms.Count > 0 Then
                Application.OpenForms(0).Invoke(
                    New VoidHandler(Sub() DialogHelper.ShowExceptionDialog(ex, msg)))
            Else
                DialogHelper.ShowExceptionDialog(ex, msg)
            End If
        Catch

        End Try
    End Sub

    Private Shared Sub ExitApplication()
        Try
            ' If Application.Exit throws, the process is ended with exit code 1.
            Application.[Exit]()
        Catch
            Environment.[Exit](1)
        End Try
    End Sub
End Class

''' <summary>
''' A parameterless callback, marshalled onto the UI thread by ShowMessageDialog.
''' </summary>
Friend Delegate Sub VoidHandler()

''' <summary>
''' Where an error was caught; ExceptionLogger writes the value as the event id.
''' </summary>
Friend Enum ErrorCode
    StartupFailed = 1
    ShutdownFailed = 2
    ApplicationThreadException = 3
    AppDomainUnhandledException = 4
    UnhandledException = 5
    UnobservedTaskException = 6
    SecurityException = 7
End Enum

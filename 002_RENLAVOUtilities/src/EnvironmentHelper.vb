Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Text

''' <summary>
''' Provides information about the machine, the user and the running application.
''' </summary>
Public Class EnvironmentHelper

    ''' <summary>
    ''' Gets the current user's desktop folder.
    ''' </summary>
    Public Shared Function GetDesktopFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
    End Function

    ''' <summary>
    ''' Gets the processor architecture of the operating system, for example X64.
    ''' </summary>
    Public Shared Function GetArchitectureInfo() As String
        Return RuntimeInformation.OSArchitecture.ToString()
    End Function

    ''' <summary>
    ''' Determines whether the current user is in the Administrators role; False where that
    ''' cannot be told.
    ''' </summary>
    Public Shared Function IsUserAdmin() As Boolean
        Try
            Using identity As WindowsIdentity = WindowsIdentity.GetCurrent()
                Return New WindowsPrincipal(identity).IsInRole(WindowsBuiltInRole.Administrator)
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gets a text describing the application and its environment at the given time, one item a
    ''' line. With <paramref name="detailed"/> the loaded assemblies are listed too.
    ''' </summary>
    Public Shared Function GetDebugAppInfo(time As Date, detailed As Boolean) As String
        Dim app As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
        Dim sb As New StringBuilder()
        sb.AppendLine(app.FullName)
        sb.AppendLine(time.ToString("o"))
        sb.AppendLine(Environment.OSVersion.ToString())
        sb.AppendLine(GetArchitectureInfo())
        sb.AppendLine(RuntimeInformation.FrameworkDescription)
        sb.AppendLine(Environment.CommandLine)
        If detailed Then
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                sb.AppendLine(a.FullName)
            Next
        End If
        Return sb.ToString()
    End Function

End Class

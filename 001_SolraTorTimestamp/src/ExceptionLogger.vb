' Writes a multi-line report about an exception to the Windows event log, covering it and every
' exception nested under it through InnerException. It returns an identifier that lets the caller
' match the log entry. The report opens with a header giving the severity, UTC time, incident id,
' caller context, product version, OS and bitness, user, machine, an admin marker and the base
' directory. After the header comes one numbered block per exception in the chain.
Imports System.Text

Friend NotInheritable Class ExceptionLogger

    Public Shared Function LogException(ex As Exception, context As String, code As ErrorCode, entryType As EventLogEntryType) As String
        Dim report As StringBuilder
        Dim current As Exception
        Dim level As Integer
        Dim result As String
        ' A Nothing exception logs nothing and returns Nothing instead of an id.
        If ex Is Nothing Then
            result = Nothing
        Else
            ' A fresh GUID is made on each call, so every report is distinct even when identical
            ' exceptions repeat.
            Dim incidentId As String = Guid.NewGuid().ToString()
            ' Only the Warning entry type gets the first label; every other entry type gets the
            ' second.
            Dim severity As String = If(entryType = EventLogEntryType.Warning, StringTable.GetString(1150579116), StringTable.GetString(1150579142))
            report = New StringBuilder()
            report.AppendLine(String.Format(StringTable.GetString(1150579090), severity))
            report.AppendLine(String.Format(StringTable.GetString(1150579072), DateTime.UtcNow))
            report.AppendLine(String.Format(StringTable.GetString(1150578793), incidentId))
            report.AppendLine(String.Format(StringTable.GetString(1150578767), context))
            report.AppendLine(String.Format(StringTable.GetString(1150578748), Application.ProductVersion))
            report.AppendLine(String.Format(StringTable.GetString(1150578721), Environment.OSVersion, If(Environment.Is64BitOperatingSystem, StringTable.GetString(1150578939), StringTable.GetString(1150578693))))
            report.AppendLine(String.Format(StringTable.GetString(1150578929), Environment.UserName, Environment.MachineName, If(RENLAVO.Utilities.EnvironmentHelper.IsUserAdmin(), StringTable.GetString(1150578905), String.Empty)))
            report.AppendLine(String.Format(StringTable.GetString(1150578883), AppDomain.CurrentDomain.BaseDirectory))
            report.AppendLine()
            level = 0
            current = ex
            ' Walks the chain from the outermost exception inward, numbering the blocks 0, 1, 2
            ' and so on, and stops at the exception that has no inner one.
            While current IsNot Nothing
                report.AppendLine(String.Format(StringTable.GetString(1150578857), level))
                report.AppendLine(String.Format(StringTable.GetString(1150578823), current.GetType().FullName))
                report.AppendLine(String.Format(StringTable.GetString(1150579575), current.Message))
                report.AppendLine(String.Format(StringTable.GetString(1150579556), current.Source))
                report.AppendLine(String.Format(StringTable.GetString(1150579538), current.TargetSite))
                report.AppendLine(StringTable.GetString(1150579516))
                report.AppendLine(current.StackTrace)
                report.AppendLine()
                current = current.InnerException
                level += 1
            End While
            ' The product name serves as the event source and the error code becomes the event id.
            ' Any failure to write is swallowed, so the id is still returned when nothing reached
            ' the log.
            Try
                EventLog.WriteEntry(Application.ProductName, report.ToString(), entryType, CInt(code))
            Catch logError As Exception
            End Try
            result = incidentId
        End If
        Return result
    End Function

End Class

''' <summary>
''' Holds application-wide text values computed once when the class is first used, from string-table
''' lookups and the assembly's version and product name. Shared initializers run in declaration
''' order, so the full product name can use the version text only because that field is declared
''' above it.
''' </summary>
Friend NotInheritable Class AppInfo
    Private Shared s_projectUrl As String = StringTable.GetString(1150579067)
    Private Shared s_versionText As String = String.Join(StringTable.GetString(1150579027), New Object() {My.Application.Info.Version.Major, My.Application.Info.Version.Minor})
    Private Shared s_fullProductName As String = String.Concat(Application.ProductName, StringTable.GetString(1150579019), GetVersionText())
    Private Shared s_defaultTimeZoneId As String = StringTable.GetString(1150579010)

    Friend Shared Function GetProjectUrl() As String
        Return s_projectUrl
    End Function

    Friend Shared Function GetVersionText() As String
        Return s_versionText
    End Function

    Friend Shared Function GetFullProductName() As String
        Return s_fullProductName
    End Function

    Friend Shared Function GetDefaultTimeZoneId() As String
        Return s_defaultTimeZoneId
    End Function
End Class

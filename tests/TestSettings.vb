Imports System.IO

''' <summary>
''' Points the program's settings file (XmlConfig under ApplicationData, which Mono takes from
''' XDG_CONFIG_HOME) at a temporary folder before AppSettings is first created, so the tests leave no
''' trace; the folder is removed when the test run ends. Every test class that reaches AppSettings
''' calls Use() in its constructor.
''' </summary>
Friend NotInheritable Class TestSettings

    Private Shared s_folder As String

    Friend Shared Sub Use()
        If s_folder IsNot Nothing Then Return
        s_folder = Path.Combine(Path.GetTempPath(), "SolraTorTimestamp.Tests." & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", s_folder)
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf RemoveFolder
        AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf RemoveFolder
    End Sub

    Private Shared Sub RemoveFolder(sender As Object, e As EventArgs)
        If Directory.Exists(s_folder) Then Directory.Delete(s_folder, True)
    End Sub

End Class

' Sets the calling thread's formatting and UI cultures to the named culture; an unrecognized name
' throws before either one changes.
Imports System.Globalization
Imports System.Threading

Friend NotInheritable Class CultureSwitcher
    Public Shared Sub SetCulture(ByVal cult As String)
        Dim specCulture = New CultureInfo(cult)

        Thread.CurrentThread.CurrentCulture = specCulture
        Thread.CurrentThread.CurrentUICulture = specCulture
    End Sub

End Class

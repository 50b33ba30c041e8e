'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend NotInheritable Class ResourceStrings

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New Global.System.Resources.ResourceManager(StringDecoder.GetString(705273419), GetType(ResourceStrings).Assembly)
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetPdfFilter() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273462), resourceCulture)
    End Function

    Friend Shared Function GetExcelFilter() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273452), resourceCulture)
    End Function

    Friend Shared Function GetTextFilter() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273344), resourceCulture)
    End Function
End Class

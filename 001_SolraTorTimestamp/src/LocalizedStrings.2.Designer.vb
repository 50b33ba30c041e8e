'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend NotInheritable Class LocalizedStrings

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SolraTor.Resources", GetType(LocalizedStrings).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for all resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Sub SetCulture(value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function LookupMessage01() As String
        Return GetResourceManager().GetString("ODS_Defender2_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage02() As String
        Return GetResourceManager().GetString("ODS_Halo5_Forge_LIVE_GamertagPrompt", resourceCulture)
    End Function

    Friend Shared Function LookupMessage03() As String
        Return GetResourceManager().GetString("ODS_HaloOnlineCoOp_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage04() As String
        Return GetResourceManager().GetString("ODS_HaloOnlineMP_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage05() As String
        Return GetResourceManager().GetString("ODS_LBP1_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage06() As String
        Return GetResourceManager().GetString("ODS_LBP2_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage07() As String
        Return GetResourceManager().GetString("ODS_LittleBigPlanet3_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage08() As String
        Return GetResourceManager().GetString("ODS_Player_GtId", resourceCulture)
    End Function

    Friend Shared Function LookupMessage09() As String
        Return GetResourceManager().GetString("ODSHint_ConvertUnixToFiletime", resourceCulture)
    End Function

    Friend Shared Function LookupMessage10() As String
        Return GetResourceManager().GetString("ODSHint_ConvertUnixToFiletime_Verbose", resourceCulture)
    End Function

    Friend Shared Function LookupMessage11() As String
        Return GetResourceManager().GetString("OtherScreenshotLocationLabel", resourceCulture)
    End Function

    Friend Shared Function LookupMessage12() As String
        Return GetResourceManager().GetString("OtherScreenshotNameLabel", resourceCulture)
    End Function

End Class

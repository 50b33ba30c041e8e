'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0")>
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
Friend NotInheritable Class LocalizedMessages

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringDecoder.GetString(705270058), GetType(LocalizedMessages).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetResourceCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Shared Sub SetResourceCulture(value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function GetAboutTitleFormat() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705278001), resourceCulture)
    End Function

    Friend Shared Function GetVersionLabel() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270485), resourceCulture)
    End Function

    Friend Shared Function GetMessage03() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270465), resourceCulture)
    End Function

    Friend Shared Function GetMessage04() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270513), resourceCulture)
    End Function

    Friend Shared Function GetMessage05() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270507), resourceCulture)
    End Function

    Friend Shared Function GetMessage06() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705279907), resourceCulture)
    End Function

    Friend Shared Function GetMessage07() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270427), resourceCulture)
    End Function

    Friend Shared Function GetMessage08() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270410), resourceCulture)
    End Function

    Friend Shared Function GetMessage09() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270457), resourceCulture)
    End Function

    Friend Shared Function GetMessage10() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270354), resourceCulture)
    End Function

    Friend Shared Function GetMessage11() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705278190), resourceCulture)
    End Function

    Friend Shared Function GetMessage12() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270386), resourceCulture)
    End Function

    Friend Shared Function GetMessage13() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270290), resourceCulture)
    End Function

    Friend Shared Function GetMessage14() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270323), resourceCulture)
    End Function

    Friend Shared Function GetMessage15() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270305), resourceCulture)
    End Function

    Friend Shared Function GetMessage16() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270314), resourceCulture)
    End Function

    Friend Shared Function GetMessage17() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270744), resourceCulture)
    End Function

    Friend Shared Function GetMessage18() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270732), resourceCulture)
    End Function

    Friend Shared Function GetMessage19() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270753), resourceCulture)
    End Function

    Friend Shared Function GetMessage20() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270675), resourceCulture)
    End Function

    Friend Shared Function GetMessage21() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270663), resourceCulture)
    End Function

    Friend Shared Function GetMessage22() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270696), resourceCulture)
    End Function

    Friend Shared Function GetMessage23() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270592), resourceCulture)
    End Function

    Friend Shared Function GetMessage24() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270650), resourceCulture)
    End Function

    Friend Shared Function GetMessage25() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270551), resourceCulture)
    End Function

    Friend Shared Function GetMessage26() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705270580), resourceCulture)
    End Function

    Friend Shared Function GetMessage27() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273044), resourceCulture)
    End Function

    Friend Shared Function GetMessage28() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273079), resourceCulture)
    End Function

    Friend Shared Function GetMessage29() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705272982), resourceCulture)
    End Function

    Friend Shared Function GetMessage30() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273011), resourceCulture)
    End Function

    Friend Shared Function GetMessage31() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273004), resourceCulture)
    End Function

    Friend Shared Function GetMessage32() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705272901), resourceCulture)
    End Function

    Friend Shared Function GetMessage33() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705272934), resourceCulture)
    End Function

    Friend Shared Function GetMessage34() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705272839), resourceCulture)
    End Function

    Friend Shared Function GetOsLabel() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705272872), resourceCulture)
    End Function

    Friend Shared Function GetMessage36() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273310), resourceCulture)
    End Function

    Friend Shared Function GetMessage37() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705279607), resourceCulture)
    End Function

    Friend Shared Function GetMessage38() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273292), resourceCulture)
    End Function

    Friend Shared Function GetMessage39() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273315), resourceCulture)
    End Function

    Friend Shared Function GetMessage40() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273218), resourceCulture)
    End Function

    Friend Shared Function GetMessage41() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273267), resourceCulture)
    End Function

    Friend Shared Function GetMessage42() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273254), resourceCulture)
    End Function

    Friend Shared Function GetMessage43() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273175), resourceCulture)
    End Function

    Friend Shared Function GetMessage44() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273201), resourceCulture)
    End Function

    Friend Shared Function GetMessage45() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273186), resourceCulture)
    End Function

    Friend Shared Function GetMessage46() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273105), resourceCulture)
    End Function

    Friend Shared Function GetMessage47() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273102), resourceCulture)
    End Function

    Friend Shared Function GetMessage48() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273131), resourceCulture)
    End Function

    Friend Shared Function GetMessage49() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273544), resourceCulture)
    End Function

    Friend Shared Function GetMessage50() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273588), resourceCulture)
    End Function

    Friend Shared Function GetMessage51() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273570), resourceCulture)
    End Function

    Friend Shared Function GetMessage52() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273484), resourceCulture)
    End Function

    Friend Shared Function GetOsVersionLabel() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273532), resourceCulture)
    End Function

    Friend Shared Function GetMessage54() As String
        Return GetResourceManager().GetString(StringDecoder.GetString(705273514), resourceCulture)
    End Function
End Class

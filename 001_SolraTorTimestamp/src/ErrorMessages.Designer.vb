Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class ErrorMessages

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringTable.GetString(1150574096), GetType(ErrorMessages).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    Friend Shared Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub

    Friend Shared Function ErrorText01() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574085), resourceCulture)
    End Function

    Friend Shared Function ErrorText02() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574318), resourceCulture)
    End Function

    Friend Shared Function ErrorText03() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574297), resourceCulture)
    End Function

    Friend Shared Function ErrorText04() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574260), resourceCulture)
    End Function

    Friend Shared Function ErrorText05() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574246), resourceCulture)
    End Function

    Friend Shared Function ErrorText06() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574212), resourceCulture)
    End Function

    Friend Shared Function ErrorText07() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150566770), resourceCulture)
    End Function

    Friend Shared Function ErrorText08() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150566737), resourceCulture)
    End Function

    Friend Shared Function ErrorText09() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150566714), resourceCulture)
    End Function

    Friend Shared Function ErrorText10() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150566699), resourceCulture)
    End Function

    Friend Shared Function ErrorText11() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150566677), resourceCulture)
    End Function

    Friend Shared Function ErrorText12() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150566905), resourceCulture)
    End Function

End Class

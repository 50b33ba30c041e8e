'''<summary>
'''  A resource class of localized string
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module Resources2

    ''' <summary>
    ''' Created on the first GetResourceManager call and reused by every later lookup in the module.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Stays Nothing until SetCulture assigns it; ResourceManager.GetString treats a Nothing
    ''' culture as the thread's current UI culture, which CultureSwitcher sets.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        ' Only the first call builds the manager, from a base name held in StringTable and this
        ' module's assembly; later calls return the same instance.
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New Global.System.Resources.ResourceManager(StringTable.GetCachedString(1150566887), GetType(Resources2).Assembly)
        End If
        Return resourceMan
    End Function

    '''<summary>
    '''  Returns the culture used for all resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    Friend Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        ' Each accessor reads this field at call time, so a change applies from the next lookup
        ' on; assigning Nothing returns lookups to the thread's UI culture.
        resourceCulture = value
    End Sub

    ''' <summary>
    ''' Each GetStringNN accessor fetches one resource whose key comes from StringTable, in
    ''' resourceCulture; ResourceManager.GetString returns Nothing when no culture in the fallback
    ''' chain has that key.
    ''' </summary>
    Friend Function GetString01() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566876), resourceCulture)
    End Function

    Friend Function GetString02() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566856), resourceCulture)
    End Function

    Friend Function GetString03() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566830), resourceCulture)
    End Function

    Friend Function GetString04() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566811), resourceCulture)
    End Function

    Friend Function GetString05() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566792), resourceCulture)
    End Function

    Friend Function GetString06() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566500), resourceCulture)
    End Function

    Friend Function GetString07() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150581541), resourceCulture)
    End Function

    ''' <summary>
    ''' The accessors create the manager on demand through GetResourceManager, so none of them needs
    ''' an earlier setup call.
    ''' </summary>
    Friend Function GetString08() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566461), resourceCulture)
    End Function

    Friend Function GetString09() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566448), resourceCulture)
    End Function

    Friend Function GetString10() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566433), resourceCulture)
    End Function

    Friend Function GetString11() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566409), resourceCulture)
    End Function

    Friend Function GetString12() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566635), resourceCulture)
    End Function

    Friend Function GetString13() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566608), resourceCulture)
    End Function

    ''' <summary>
    ''' Follows the same pattern; the accessors differ only in the StringTable id that yields the
    ''' resource key.
    ''' </summary>
    Friend Function GetString14() As String
        Return GetResourceManager().GetString(StringTable.GetCachedString(1150566589), resourceCulture)
    End Function
End Module

Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class UiMessages

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringTable.GetString(1150573389), GetType(UiMessages).Assembly)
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

    Friend Shared Function UiText01() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150580622), resourceCulture)
    End Function

    Friend Shared Function UiText02() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573378), resourceCulture)
    End Function

    Friend Shared Function UiText03() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573366), resourceCulture)
    End Function

    Friend Shared Function UiText04() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573350), resourceCulture)
    End Function

    Friend Shared Function UiText05() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573324), resourceCulture)
    End Function

    Friend Shared Function UiText06() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150579964), resourceCulture)
    End Function

    Friend Shared Function UiText07() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573564), resourceCulture)
    End Function

    Friend Shared Function UiText08() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573549), resourceCulture)
    End Function

    Friend Shared Function UiText09() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573534), resourceCulture)
    End Function

    Friend Shared Function UiText10() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573509), resourceCulture)
    End Function

    Friend Shared Function UiText11() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150580529), resourceCulture)
    End Function

    Friend Shared Function UiText12() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573477), resourceCulture)
    End Function

    Friend Shared Function UiText13() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573445), resourceCulture)
    End Function

    Friend Shared Function UiText14() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573156), resourceCulture)
    End Function

    Friend Shared Function UiText15() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573142), resourceCulture)
    End Function

    Friend Shared Function UiText16() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573133), resourceCulture)
    End Function

    Friend Shared Function UiText17() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573119), resourceCulture)
    End Function

    Friend Shared Function UiText18() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573099), resourceCulture)
    End Function

    Friend Shared Function UiText19() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573078), resourceCulture)
    End Function

    Friend Shared Function UiText20() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573060), resourceCulture)
    End Function

    Friend Shared Function UiText21() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573296), resourceCulture)
    End Function

    Friend Shared Function UiText22() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573263), resourceCulture)
    End Function

    Friend Shared Function UiText23() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573239), resourceCulture)
    End Function

    Friend Shared Function UiText24() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573213), resourceCulture)
    End Function

    Friend Shared Function UiText25() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573184), resourceCulture)
    End Function

    Friend Shared Function UiText26() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573923), resourceCulture)
    End Function

    Friend Shared Function UiText27() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573891), resourceCulture)
    End Function

    Friend Shared Function UiText28() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573856), resourceCulture)
    End Function

    Friend Shared Function UiText29() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573825), resourceCulture)
    End Function

    Friend Shared Function UiText30() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574052), resourceCulture)
    End Function

    Friend Shared Function UiText31() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574027), resourceCulture)
    End Function

    Friend Shared Function UiText32() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574002), resourceCulture)
    End Function

    Friend Shared Function UiText33() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573969), resourceCulture)
    End Function

    Friend Shared Function UiText34() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573680), resourceCulture)
    End Function

    Friend Shared Function UiText35() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573647), resourceCulture)
    End Function

    Friend Shared Function UiText36() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573625), resourceCulture)
    End Function

    Friend Shared Function UiText37() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150580168), resourceCulture)
    End Function

    Friend Shared Function UiText38() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573611), resourceCulture)
    End Function

    Friend Shared Function UiText39() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573588), resourceCulture)
    End Function

    Friend Shared Function UiText40() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573813), resourceCulture)
    End Function

    Friend Shared Function UiText41() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573796), resourceCulture)
    End Function

    Friend Shared Function UiText42() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573777), resourceCulture)
    End Function

    Friend Shared Function UiText43() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573760), resourceCulture)
    End Function

    Friend Shared Function UiText44() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573734), resourceCulture)
    End Function

    Friend Shared Function UiText45() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573717), resourceCulture)
    End Function

    Friend Shared Function UiText46() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150573702), resourceCulture)
    End Function

    Friend Shared Function UiText47() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574441), resourceCulture)
    End Function

    Friend Shared Function UiText48() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574412), resourceCulture)
    End Function

    Friend Shared Function UiText49() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574383), resourceCulture)
    End Function

    Friend Shared Function UiText50() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574371), resourceCulture)
    End Function

    Friend Shared Function UiText51() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574357), resourceCulture)
    End Function

    Friend Shared Function UiText52() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574571), resourceCulture)
    End Function

    Friend Shared Function UiText53() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574555), resourceCulture)
    End Function

    Friend Shared Function UiText54() As String
        Return GetResourceManager().GetString(StringTable.GetString(1150574541), resourceCulture)
    End Function

End Class

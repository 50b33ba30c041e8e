'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend NotInheritable Class TimeZoneStrings

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    Friend Shared Function ResourceManager() As Global.System.Resources.ResourceManager
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringDecoder.GetString(705272042), GetType(TimeZoneStrings).Assembly)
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

    Friend Shared Function UtcOffsetLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271957), resourceCulture)
    End Function

    Friend Shared Function ResourceText02() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271945), resourceCulture)
    End Function

    Friend Shared Function DaylightDeltaLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271971), resourceCulture)
    End Function

    Friend Shared Function DaylightNameLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271894), resourceCulture)
    End Function

    Friend Shared Function FixedTransitionFormat() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271881), resourceCulture)
    End Function

    Friend Shared Function FloatingTransitionFormat() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271917), resourceCulture)
    End Function

    Friend Shared Function DisplayNameLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705278600), resourceCulture)
    End Function

    Friend Shared Function TransitionEndLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271860), resourceCulture)
    End Function

    Friend Shared Function TransitionStartLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705271841), resourceCulture)
    End Function

    Friend Shared Function SupportsDaylightSavingLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705272272), resourceCulture)
    End Function

    Friend Shared Function UtcZoneName() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705272264), resourceCulture)
    End Function

    Friend Shared Function UtcDisplayName() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705272294), resourceCulture)
    End Function

    Friend Shared Function StandardNameLabel() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705272193), resourceCulture)
    End Function

    Friend Shared Function DateRangeFormat() As String
        Return ResourceManager().GetString(StringDecoder.GetString(705272244), resourceCulture)
    End Function
End Class

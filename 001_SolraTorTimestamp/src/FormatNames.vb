''' <summary>
''' Maps each ValueFormat to the caption text shown for it, in a short and a long form.
''' </summary>
Friend NotInheritable Class FormatNames

    ''' <summary>
    ''' Keep this Select in step with GetLongFormatName when ValueFormat gains a member. A member
    ''' missing from either one falls to Case Else without any error.
    ''' </summary>
    Friend Shared Function GetShortFormatName(eFormat As ValueFormat) As String

        ' Each case returns at once, so only the first matching case applies. The text comes from
        ' StringDecoder.GetString for the key written beside the format, so changing a caption
        ' means changing that key, not code in this class.
        Select Case eFormat
            ' None passes the same key as the Case Else branch at the end. A caller therefore
            ' cannot tell None from an unlisted value by the returned text alone.
            Case ValueFormat.None : Return StringDecoder.GetString(705272785)
            ' MacAbsoluteTime passes a different key here than in GetLongFormatName. It is the
            ' first of the five members whose short and long captions differ.
            Case ValueFormat.MacAbsoluteTime : Return StringDecoder.GetString(705266937)
            ' Format02 also passes a different key from its long-form case, so it is the second
            ' member whose two captions differ.
            Case ValueFormat.Format02 : Return StringDecoder.GetString(705266835)
            ' From Format03 through Format16 each key is the same as in GetLongFormatName. Editing
            ' one of these keys here without the matching case there makes the two forms differ
            ' for that member.
            Case ValueFormat.Format03 : Return StringDecoder.GetString(705266866)
            Case ValueFormat.Format04 : Return StringDecoder.GetString(705266850)
            Case ValueFormat.Format05 : Return StringDecoder.GetString(705266771)
            Case ValueFormat.Format06 : Return StringDecoder.GetString(705266781)
            Case ValueFormat.Format07 : Return StringDecoder.GetString(705266802)
            Case ValueFormat.Format08 : Return StringDecoder.GetString(705266797)
            Case ValueFormat.Format09 : Return StringDecoder.GetString(705266702)
            Case ValueFormat.Format10 : Return StringDecoder.GetString(705266735)
            Case ValueFormat.Format11 : Return StringDecoder.GetString(705267147)
            Case ValueFormat.Format12 : Return StringDecoder.GetString(705267173)
            Case ValueFormat.Format13 : Return StringDecoder.GetString(705267075)
            Case ValueFormat.Format14 : Return StringDecoder.GetString(705267106)
            Case ValueFormat.Format15 : Return StringDecoder.GetString(705267032)
            Case ValueFormat.Format16 : Return StringDecoder.GetString(705267015)
            ' Both GUID forms share one name, so this text alone cannot tell the raw forms apart.
            Case ValueFormat.GuidBytes, ValueFormat.GuidString : Return StringDecoder.GetString(705267062)
            ' The keys do not rise in step with the enum order. The cases can stay in any order
            ' because each member is listed only once.
            Case ValueFormat.Format19 : Return StringDecoder.GetString(705266962)
            Case ValueFormat.Format20 : Return StringDecoder.GetString(705266951)
            Case ValueFormat.Format21 : Return StringDecoder.GetString(705267005)
            Case ValueFormat.Format22 : Return StringDecoder.GetString(705267414)
            Case ValueFormat.Format23 : Return StringDecoder.GetString(705267455)
            Case ValueFormat.Format24 : Return StringDecoder.GetString(705267349)
            Case ValueFormat.Format25 : Return StringDecoder.GetString(705267339)
            ' CompactDateBytes stands between Format25 and Format27. It passes the same key in
            ' both methods.
            Case ValueFormat.CompactDateBytes : Return StringDecoder.GetString(705267361)
            ' Format27 passes a different key than in the long method, so it is the third member
            ' whose captions differ.
            Case ValueFormat.Format27 : Return StringDecoder.GetString(705267287)
            Case ValueFormat.Format28 : Return StringDecoder.GetString(705267317)
            Case ValueFormat.Format29 : Return StringDecoder.GetString(705267309)
            ' Format30 passes a different key than in the long method, so it is the fourth member
            ' whose captions differ.
            Case ValueFormat.Format30 : Return StringDecoder.GetString(705267210)
            Case ValueFormat.Format31 : Return StringDecoder.GetString(705267247)
            Case ValueFormat.Format32 : Return StringDecoder.GetString(705267655)
            Case ValueFormat.Format33 : Return StringDecoder.GetString(705267691)
            Case ValueFormat.Format34 : Return StringDecoder.GetString(705267614)
            ' Format35 passes a different key than in the long method, so it is the last member
            ' whose captions differ.
            Case ValueFormat.Format35 : Return StringDecoder.GetString(705267636)
            ' Format36 is the last member listed. A member after it must be added here and in
            ' GetLongFormatName, or it reaches Case Else.
            Case ValueFormat.Format36 : Return StringDecoder.GetString(705267631)
            ' This is the same string as None, so an unlisted format shows as None rather than
            ' failing.
            Case Else : Return StringDecoder.GetString(705272785)
        End Select

    End Function

    ''' <summary>
    ''' This differs from the short name only for MacAbsoluteTime, Format02, Format27, Format30 and
    ''' Format35. Every other member returns the same string in both methods.
    ''' </summary>
    Friend Shared Function GetLongFormatName(eFormat As ValueFormat) As String

        ' The cases follow the same order as GetShortFormatName, so the two methods can be
        ' compared line by line when a key changes.
        Select Case eFormat
            Case ValueFormat.None : Return StringDecoder.GetString(705272785)
            ' This is the long-form key for MacAbsoluteTime, which differs from its short-form
            ' key.
            Case ValueFormat.MacAbsoluteTime : Return StringDecoder.GetString(705267526)
            ' Format02 has its own long-form key here, different from its short-form key.
            Case ValueFormat.Format02 : Return StringDecoder.GetString(705267578)
            Case ValueFormat.Format03 : Return StringDecoder.GetString(705266866)
            Case ValueFormat.Format04 : Return StringDecoder.GetString(705266850)
            Case ValueFormat.Format05 : Return StringDecoder.GetString(705266771)
            Case ValueFormat.Format06 : Return StringDecoder.GetString(705266781)
            Case ValueFormat.Format07 : Return StringDecoder.GetString(705266802)
            Case ValueFormat.Format08 : Return StringDecoder.GetString(705266797)
            Case ValueFormat.Format09 : Return StringDecoder.GetString(705266702)
            Case ValueFormat.Format10 : Return StringDecoder.GetString(705266735)
            Case ValueFormat.Format11 : Return StringDecoder.GetString(705267147)
            Case ValueFormat.Format12 : Return StringDecoder.GetString(705267173)
            Case ValueFormat.Format13 : Return StringDecoder.GetString(705267075)
            Case ValueFormat.Format14 : Return StringDecoder.GetString(705267106)
            Case ValueFormat.Format15 : Return StringDecoder.GetString(705267032)
            Case ValueFormat.Format16 : Return StringDecoder.GetString(705267015)
            ' These are listed separately here but return the same string, matching the combined
            ' case in GetShortFormatName.
            Case ValueFormat.GuidBytes : Return StringDecoder.GetString(705267062)
            ' GuidString passes the same key as GuidBytes just above, so its caption cannot mark
            ' which raw form was used.
            Case ValueFormat.GuidString : Return StringDecoder.GetString(705267062)
            Case ValueFormat.Format19 : Return StringDecoder.GetString(705266962)
            Case ValueFormat.Format20 : Return StringDecoder.GetString(705266951)
            Case ValueFormat.Format21 : Return StringDecoder.GetString(705267005)
            Case ValueFormat.Format22 : Return StringDecoder.GetString(705267414)
            Case ValueFormat.Format23 : Return StringDecoder.GetString(705267455)
            Case ValueFormat.Format24 : Return StringDecoder.GetString(705267349)
            Case ValueFormat.Format25 : Return StringDecoder.GetString(705267339)
            Case ValueFormat.CompactDateBytes : Return StringDecoder.GetString(705267361)
            ' This is the long-form key for Format27, which differs from its short-form key.
            Case ValueFormat.Format27 : Return StringDecoder.GetString(705267475)
            Case ValueFormat.Format28 : Return StringDecoder.GetString(705267317)
            Case ValueFormat.Format29 : Return StringDecoder.GetString(705267309)
            ' This is the long-form key for Format30, which differs from its short-form key.
            Case ValueFormat.Format30 : Return StringDecoder.GetString(705267464)
            Case ValueFormat.Format31 : Return StringDecoder.GetString(705267247)
            Case ValueFormat.Format32 : Return StringDecoder.GetString(705267655)
            Case ValueFormat.Format33 : Return StringDecoder.GetString(705267691)
            Case ValueFormat.Format34 : Return StringDecoder.GetString(705267614)
            ' This is the long-form key for Format35, which differs from its short-form key.
            Case ValueFormat.Format35 : Return StringDecoder.GetString(705267491)
            Case ValueFormat.Format36 : Return StringDecoder.GetString(705267631)
            ' A ValueFormat variable can hold any value of its underlying type, not only named
            ' members. An undefined value such as one cast from a stored number gets None's key
            ' here instead of raising an error.
            Case Else : Return StringDecoder.GetString(705272785)
        End Select

    End Function

End Class

''' <summary>
''' Maps each ValueKind to a StringTable entry. DescribeType gives the description text, and
''' GetTypeLabel gives the label used for list entries.
''' </summary>
Friend NotInheritable Class TypeDescriptions

    ''' <summary>
    ''' Turns a ValueKind into display text by choosing a fixed numeric id and passing it to
    ''' StringTable.GetString. The text itself comes from StringTable, so changing a description
    ''' means changing either the id here or the table entry. Nothing is cached, so each call does
    ''' one lookup.
    ''' </summary>
    Friend Shared Function DescribeType(ByVal kind As ValueKind) As String
        ' Every branch of the Select, Case Else included, assigns this variable, so it is always
        ' set before the Return. Without Case Else, an unmatched kind would return Nothing, which
        ' is the default of a String local.
        Dim description As String
        Select Case kind
            ' NotAvailable and Case Else use the same id, so an unknown kind shows the
            ' not-available text instead of throwing.
            Case ValueKind.NotAvailable
                description = StringTable.GetString(1150566944)
            Case ValueKind.microseconds
                ' microseconds is one of the kinds whose id differs between the two methods. It
                ' uses 1150567928 here and 1150568812 in GetTypeLabel, so its description and its
                ' list label can be different strings.
                description = StringTable.GetString(1150567928)
            Case ValueKind.microseconds_05
                ' microseconds_05 also differs: 1150567902 here against 1150568792 in
                ' GetTypeLabel.
                description = StringTable.GetString(1150567902)
            Case ValueKind.microseconds_055
                description = StringTable.GetString(1150567871)
            Case ValueKind.microseconds_15
                description = StringTable.GetString(1150567855)
            Case ValueKind.minutes
                description = StringTable.GetString(1150567838)
            Case ValueKind.minutes_dot10
                description = StringTable.GetString(1150567828)
            Case ValueKind.Hours
                ' The ids do not follow the order of the kinds; for example, Hours uses a smaller
                ' id than minutes_dot10. An id therefore cannot be worked out from the enum, and
                ' each kind needs its own explicit entry.
                description = StringTable.GetString(1150567551)
            Case ValueKind.microseconds_25
                description = StringTable.GetString(1150567524)
            Case ValueKind.microseconds_26
                description = StringTable.GetString(1150567491)
            Case ValueKind.microseconds_27
                description = StringTable.GetString(1150567458)
            Case ValueKind.microseconds_272
                description = StringTable.GetString(1150567430)
            Case ValueKind.seconds
                description = StringTable.GetString(1150567655)
            Case ValueKind.year
                description = StringTable.GetString(1150567629)
            Case ValueKind.milliseconds_01
                description = StringTable.GetString(1150567599)
            Case ValueKind.microseconds_29
                description = StringTable.GetString(1150567568)
            Case ValueKind.microseconds_49
                description = StringTable.GetString(1150568314)
            Case ValueKind.milliseconds_4
                description = StringTable.GetString(1150568299)
            ' milliseconds_40 and milliseconds_57 share one id, so the two kinds cannot be told
            ' apart by their description.
            Case ValueKind.milliseconds_40, ValueKind.milliseconds_57
                ' Because both values sit in one Case clause, a match on either one runs this
                ' branch. GetTypeLabel reaches the same id through two separate clauses, so the
                ' two methods agree for these kinds.
                description = StringTable.GetString(1150568284)
            Case ValueKind.milliseconds_68
                description = StringTable.GetString(1150568256)
            Case ValueKind.milliseconds
                description = StringTable.GetString(1150568235)
            Case ValueKind.milliseconds_50
                description = StringTable.GetString(1150568213)
            Case ValueKind.days
                description = StringTable.GetString(1150568444)
            Case ValueKind.days_31
                description = StringTable.GetString(1150568403)
            Case ValueKind.seconds_a_day
                description = StringTable.GetString(1150568381)
            Case ValueKind.milliseconds_1
                description = StringTable.GetString(1150568359)
            Case ValueKind.milliseconds_52
                description = StringTable.GetString(1150568337)
            Case ValueKind.nanoseconds
                ' nanoseconds uses 1150568059 here but 1150568767 in GetTypeLabel, so its
                ' description and label come from different table entries.
                description = StringTable.GetString(1150568059)
            Case ValueKind.milliseconds_625
                description = StringTable.GetString(1150568029)
            Case ValueKind.milliseconds_50000
                description = StringTable.GetString(1150568005)
            Case ValueKind.milliseconds_133
                ' milliseconds_133 differs as well, using 1150567976 here against 1150568746 for
                ' its label.
                description = StringTable.GetString(1150567976)
            Case ValueKind.milliseconds_10
                description = StringTable.GetString(1150567939)
            Case ValueKind.milliseconds_2
                description = StringTable.GetString(1150568171)
            Case ValueKind.milliseconds_30589
                description = StringTable.GetString(1150568135)
            Case ValueKind.milliseconds_3906
                description = StringTable.GetString(1150568116)
            Case ValueKind.milliseconds_2267854
                ' milliseconds_2267854 uses 1150568094 here and 1150568719 in GetTypeLabel. It is
                ' the last of the kinds whose two strings come from different ids.
                description = StringTable.GetString(1150568094)
            Case ValueKind.EPOCH
                ' EPOCH uses 1150568067 in both methods, so its description and label are the same
                ' text.
                description = StringTable.GetString(1150568067)
            Case Else
                ' Select Case tests its clauses in order and stops at the first match, so this
                ' branch runs only when none of the explicit kinds above matched.
                description = StringTable.GetString(1150566944)
        End Select
        ' Returns exactly what StringTable.GetString produced for the chosen id; this method adds
        ' no formatting or fallback of its own.
        Return description
    End Function

    ''' <summary>
    ''' Used by EntryBuilder to label each encoded entry. It uses different ids from DescribeType
    ''' only for microseconds, microseconds_05, nanoseconds, milliseconds_133 and
    ''' milliseconds_2267854. Every other kind gets the same text from both functions.
    ''' </summary>
    Friend Shared Function GetTypeLabel(ByVal kind As ValueKind) As String
        ' Follows DescribeType branch for branch and has the same Case Else fallback, so label is
        ' always assigned before the Return, whatever kind is passed in.
        Dim label As String
        ' A new ValueKind needs a case here and in DescribeType. Without one, it silently falls
        ' through to the not-available text.
        Select Case kind
            Case ValueKind.NotAvailable
                ' The not-available id here is the same one DescribeType uses for NotAvailable and
                ' for its Case Else, so unknown kinds read the same in both places.
                label = StringTable.GetString(1150566944)
            Case ValueKind.microseconds
                ' For microseconds, the label id 1150568812 replaces DescribeType's 1150567928.
                label = StringTable.GetString(1150568812)
            Case ValueKind.microseconds_05
                ' For microseconds_05, the label id 1150568792 replaces DescribeType's 1150567902.
                label = StringTable.GetString(1150568792)
            Case ValueKind.microseconds_055
                ' From microseconds_055 down, the ids match DescribeType's except for nanoseconds,
                ' milliseconds_133 and milliseconds_2267854. Changing a shared id here without
                ' changing DescribeType makes the label and the description of that kind drift
                ' apart.
                label = StringTable.GetString(1150567871)
            Case ValueKind.microseconds_15
                label = StringTable.GetString(1150567855)
            Case ValueKind.minutes
                label = StringTable.GetString(1150567838)
            Case ValueKind.minutes_dot10
                label = StringTable.GetString(1150567828)
            Case ValueKind.Hours
                label = StringTable.GetString(1150567551)
            Case ValueKind.microseconds_25
                label = StringTable.GetString(1150567524)
            Case ValueKind.microseconds_26
                label = StringTable.GetString(1150567491)
            Case ValueKind.microseconds_27
                label = StringTable.GetString(1150567458)
            Case ValueKind.microseconds_272
                label = StringTable.GetString(1150567430)
            Case ValueKind.seconds
                label = StringTable.GetString(1150567655)
            Case ValueKind.year
                label = StringTable.GetString(1150567629)
            Case ValueKind.milliseconds_01
                label = StringTable.GetString(1150567599)
            Case ValueKind.microseconds_29
                label = StringTable.GetString(1150567568)
            Case ValueKind.microseconds_49
                label = StringTable.GetString(1150568314)
            Case ValueKind.milliseconds_4
                label = StringTable.GetString(1150568299)
            ' These are separate cases but use the same id as milliseconds_57, so both kinds get
            ' identical labels in the list.
            Case ValueKind.milliseconds_40
                label = StringTable.GetString(1150568284)
            Case ValueKind.milliseconds_57
                label = StringTable.GetString(1150568284)
            Case ValueKind.milliseconds_68
                label = StringTable.GetString(1150568256)
            Case ValueKind.milliseconds
                label = StringTable.GetString(1150568235)
            Case ValueKind.milliseconds_50
                label = StringTable.GetString(1150568213)
            Case ValueKind.days
                label = StringTable.GetString(1150568444)
            Case ValueKind.days_31
                label = StringTable.GetString(1150568403)
            Case ValueKind.seconds_a_day
                label = StringTable.GetString(1150568381)
            Case ValueKind.milliseconds_1
                label = StringTable.GetString(1150568359)
            Case ValueKind.milliseconds_52
                label = StringTable.GetString(1150568337)
            Case ValueKind.nanoseconds
                ' For nanoseconds, the label id 1150568767 replaces DescribeType's 1150568059.
                label = StringTable.GetString(1150568767)
            Case ValueKind.milliseconds_625
                label = StringTable.GetString(1150568029)
            Case ValueKind.milliseconds_50000
                label = StringTable.GetString(1150568005)
            Case ValueKind.milliseconds_133
                ' For milliseconds_133, the label id 1150568746 replaces DescribeType's
                ' 1150567976.
                label = StringTable.GetString(1150568746)
            Case ValueKind.milliseconds_10
                label = StringTable.GetString(1150567939)
            Case ValueKind.milliseconds_2
                label = StringTable.GetString(1150568171)
            Case ValueKind.milliseconds_30589
                label = StringTable.GetString(1150568135)
            Case ValueKind.milliseconds_3906
                label = StringTable.GetString(1150568116)
            Case ValueKind.milliseconds_2267854
                ' For milliseconds_2267854, the label id 1150568719 replaces DescribeType's
                ' 1150568094.
                label = StringTable.GetString(1150568719)
            Case ValueKind.EPOCH
                ' EPOCH shares its id with DescribeType, so the list label and the description of
                ' this kind are the same string.
                label = StringTable.GetString(1150568067)
            Case Else
                ' Reached only when no clause above matched. Such a kind gets the not-available
                ' text, the same result DescribeType gives for it.
                label = StringTable.GetString(1150566944)
        End Select
        ' Returns the looked-up text unchanged; any caller that needs a trimmed or formatted label
        ' has to do that itself.
        Return label
    End Function

End Class

''' <summary>
''' Pairs a display name with an EntryFormat value. ToString returns only the name, so a list or
''' combo box that shows this object displays the name while the caller reads the format back
''' through GetTarget.
''' </summary>
Friend NotInheritable Class NameTargetPair
    Private m_name As String
    Private m_target As EntryFormat

    Public Sub New(ByVal name As String, ByVal target As EntryFormat)
        Me.SetName(name)
        Me.SetTarget(target)
    End Sub

    Public Function GetName() As String
        Return Me.m_name
    End Function
    Public Sub SetName(ByVal name As String)
        Me.m_name = name
    End Sub

    Public Function GetTarget() As EntryFormat
        Return Me.m_target
    End Function
    Public Sub SetTarget(ByVal target As EntryFormat)
        Me.m_target = target
    End Sub

    Public Overrides Function ToString() As String
        Return GetName()
    End Function
End Class

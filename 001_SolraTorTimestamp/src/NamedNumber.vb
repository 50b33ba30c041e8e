''' <summary>
''' Pairs a text label with a Long value. The constructor sets both, and the setters can replace
''' either later.
''' </summary>
Friend NotInheritable Class NamedNumber

    Private _value As Long
    Private _label As String

    Public Sub New(label As String, value As Long)
        _label = label
        _value = value
    End Sub

    Public Function GetNumericValue() As Long
        Return _value
    End Function

    Public Sub SetNumericValue(value As Long)
        _value = value
    End Sub

    Public Function GetLabel() As String
        Return _label
    End Function

    Public Sub SetLabel(value As String)
        _label = value
    End Sub

End Class

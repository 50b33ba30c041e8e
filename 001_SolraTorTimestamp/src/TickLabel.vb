''' <summary>
''' Mutable pair of a label and a tick count. Neither setter validates.
''' </summary>
Friend NotInheritable Class TickLabel
    Private _ticks As Long
    Private _label As String

    Public Sub New(ByVal label As String, ByVal ticks As Long)
        _label = label
        _ticks = ticks
    End Sub

    Public Function GetTicks() As Long
        Return _ticks
    End Function

    Public Sub SetTicks(ByVal value As Long)
        _ticks = value
    End Sub

    Public Function GetLabel() As String
        Return _label
    End Function

    Public Sub SetLabel(ByVal value As String)
        _label = value
    End Sub
End Class

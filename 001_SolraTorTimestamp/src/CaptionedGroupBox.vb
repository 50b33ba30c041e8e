''' <summary>
''' A group box whose caption is an inner auto-sized Label at (7, 15) instead of the box's own Text.
''' The colour and font setters apply to both the label and the box, while the getters read only
''' from the label.
''' </summary>
Friend NotInheritable Class CaptionedGroupBox
    Inherits System.Windows.Forms.GroupBox

    Private ReadOnly _label As System.Windows.Forms.Label

#Region "ctor"

    Public Sub New()
        ' An empty base text keeps the frame from drawing its own caption beside the label.
        MyBase.Text = String.Empty

        _label = New System.Windows.Forms.Label
        _label.AutoSize = True
        _label.Location = New System.Drawing.Point(7, 15)
        MyBase.Controls.Add(_label)
    End Sub

#End Region

    Public Function GetForeColor() As System.Drawing.Color
        Return _label.ForeColor
    End Function

    Public Sub SetForeColor(ByVal fontColor As System.Drawing.Color)
        _label.ForeColor = fontColor
        MyBase.ForeColor = fontColor
    End Sub

    Public Function GetFont() As System.Drawing.Font
        Return _label.Font
    End Function

    Public Sub SetFont(ByVal font As System.Drawing.Font)
        _label.Font = font
        MyBase.Font = font
    End Sub

    Public Function GetText() As String
        Return _label.Text
    End Function

    Public Sub SetText(ByVal value As String)
        _label.Text = value
    End Sub

End Class

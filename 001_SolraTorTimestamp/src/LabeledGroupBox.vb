' A group box whose caption is drawn by an auto-sized child Label at (7, 15) instead of the
' built-in title, which the constructor blanks. The colour and font setters apply to both the
' label and the box, so child controls that inherit ambient values follow them. The text setter
' changes only the label.
Imports System.Windows.Forms

Friend NotInheritable Class LabeledGroupBox
    Inherits GroupBox

    Private ReadOnly m_oLabel As Label

    Public Sub New()
        Me.Text = String.Empty

        Me.m_oLabel = New Label

        Me.m_oLabel.AutoSize = True
        Me.m_oLabel.Location = New Drawing.Point(x:=7, y:=15)

        Me.Controls.Add(Me.m_oLabel)
    End Sub

    Public Function GetLabelForeColor() As Drawing.Color
        Return Me.m_oLabel.ForeColor
    End Function

    Public Sub SetLabelForeColor(sColor As Drawing.Color)
        Me.m_oLabel.ForeColor = sColor
        MyBase.ForeColor = sColor
    End Sub

    Public Function GetLabelFont() As Drawing.Font
        Return Me.m_oLabel.Font
    End Function

    Public Sub SetLabelFont(sFont As Drawing.Font)
        Me.m_oLabel.Font = sFont
        MyBase.Font = sFont
    End Sub

    Public Function GetLabelText() As String
        Return Me.m_oLabel.Text
    End Function

    Public Sub SetLabelText(sText As String)
        Me.m_oLabel.Text = sText
    End Sub

End Class

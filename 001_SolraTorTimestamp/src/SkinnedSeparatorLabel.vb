' Draws a title label with a horizontal rule beneath it, coloured from the current DevExpress
' skin. The constructor applies the skin once and keeps the control in step with later skin
' changes. ApplySkin sets the title colour, an accent colour and the rule colour, and the Paint
' handler draws the rule in that colour. Text and Font are forwarded to the inner title label, so
' setting them on this control changes what is shown.
Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins

Friend NotInheritable Class SkinnedSeparatorLabel

    Private _lineColor As Color = Color.Gainsboro
    Private _font As Font
    Private _text As String
    Private _accentColor As Color

    Public Sub New()
        InitializeComponent()
        ' Follows later skin changes of the default look and feel until it is disposed; the call
        ' below applies the skin in effect now.
        Dim onStyleChanged As EventHandler =
            Sub(sender As Object, e As EventArgs)
                ' The handler assumes the event sender is a UserLookAndFeel; any other sender
                ' would throw InvalidCastException.
                Dim lookAndFeel As UserLookAndFeel = DirectCast(sender, UserLookAndFeel)
                ApplySkin(lookAndFeel)
            End Sub
        AddHandler UserLookAndFeel.Default.StyleChanged, onStyleChanged
        AddHandler Me.Disposed, Sub() RemoveHandler UserLookAndFeel.Default.StyleChanged, onStyleChanged
        ApplySkin(UserLookAndFeel.Default)
        ' The label sits at the top-left corner, so the rule's Y position in Paint is measured
        ' from the control's top.
        TitleLabel.Location = New Point(0, 0)
        Me.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.TabStop = False
    End Sub

    Private Sub SkinnedSeparatorLabel_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The rule sits 5 pixels below the label's bottom edge and spans the control's full width.
        ' That width follows the parent because of the anchoring set in the constructor.
        Dim lineY As Integer = TitleLabel.Top + TitleLabel.Height + 5
        Using linePen As New Pen(_lineColor), g As Graphics = Me.CreateGraphics()
            g.DrawLine(linePen, New Point(0, lineY), New Point(Me.Width, lineY))
        End Using
    End Sub

    Public Function GetAccentColor() As Color
        Return _accentColor
    End Function

    Public Sub SetAccentColor(value As Color)
        _accentColor = value
    End Sub

    ''' <summary>
    ''' These attributes make Text appear in the designer's property grid, get written into designer
    ''' code and be available for data binding.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Always)>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    <Bindable(True)>
    Public Overrides Property Text As String
        Get
            ' The getter reads back from the label, so it reflects changes made directly to the
            ' label.
            _text = TitleLabel.Text
            Return _text
        End Get
        Set(value As String)
            _text = value
            TitleLabel.Text = _text
        End Set
    End Property

    Public Overrides Property Font As Font
        Get
            _font = TitleLabel.Font
            Return _font
        End Get
        Set(value As Font)
            _font = value
            TitleLabel.Font = _font
        End Set
    End Property

    ''' <summary>
    ''' Skin colours are looked up by name, and the rule colour comes from the border of the skin's
    ''' text border element. A new rule colour only shows on the next paint.
    ''' </summary>
    Private Sub ApplySkin(lookAndFeel As UserLookAndFeel)
        Dim skin As Skin = CommonSkins.GetSkin(lookAndFeel)
        TitleLabel.ForeColor = skin.Colors(StringTable.GetString(1150572318))
        SetAccentColor(skin.Colors(StringTable.GetString(1150572301)))
        Dim border As SkinElement = skin(CommonSkins.SkinTextBorder)
        _lineColor = border.Border.All
    End Sub

End Class

' Stand-in for the DevExpress WinForms controls: DevExpress.XtraEditors and .XtraEditors.Controls on WinForms controls.
Imports System.ComponentModel
Imports System.Globalization
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    Public Enum FormShowMode
        [Default]
        AfterInitialization
    End Enum

    Public Enum AnimationMode
        DisableAll
    End Enum

    Public Enum FilterEditorViewMode
        VisualAndText
    End Enum

    Public Enum FilterCriteriaDisplayStyle
        Text
    End Enum

    Public Enum FormatConditionComparisonType
        GreaterOrEqual
    End Enum

    Public Enum FormatConditionValueType
        Automatic
    End Enum

    Public Class AppearanceObject
        Public Property Font As Font
        Public ReadOnly Property Options As New AppearanceOptions()
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
    End Class

    Public Class FormIconOptions
        Public Property Image As Image
        Public Property Icon As Icon
        Public Property SvgImage As Svg.SvgImage
    End Class

    Public Class XtraForm
        Inherits Form

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property IconOptions As New FormIconOptions()

        Protected Overridable ReadOnly Property ShowMode As FormShowMode
            Get
                Return FormShowMode.Default
            End Get
        End Property

        ' Controls keep their designer pixels: Mono's font metrics would otherwise scale them past the window.
        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        End Sub

        Protected Overrides ReadOnly Property ScaleChildren As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    Public NotInheritable Class XtraMessageBox
        Public Shared Property ButtonsAlignment As HorizontalAlignment

        Private Sub New()
        End Sub

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
    End Class

    Public NotInheritable Class WindowsFormsSettings
        Public Shared Property UseAdvancedTextEdit As DefaultBoolean
        Public Shared Property AnimationMode As AnimationMode

        Private Sub New()
        End Sub

        Public Shared Sub EnableFormSkins()
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property StyleController As Object
    End Class

    ''' <summary>Shows an editor's ErrorText beside it.</summary>
    Friend NotInheritable Class EditorError
        Private ReadOnly _owner As Control
        Private _provider As ErrorProvider
        Private _text As String = String.Empty

        Friend Sub New(owner As Control)
            _owner = owner
        End Sub

        Friend Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, String.Empty)
                If _provider Is Nothing AndAlso _text.Length = 0 Then Return
                If _provider Is Nothing Then _provider = New ErrorProvider()
                _provider.SetError(_owner, _text)
            End Set
        End Property

        Friend Sub Dispose()
            If _provider IsNot Nothing Then _provider.Dispose()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Implements ISupportInitialize

        Friend Owner As TextBoxBase

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property AutoHeight As Boolean = True

        Public Property [ReadOnly] As Boolean
            Get
                Return Owner.ReadOnly
            End Get
            Set(value As Boolean)
                Owner.ReadOnly = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemTextEdit

        Public ReadOnly Property Buttons As New List(Of EditorButton)
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit()
    End Class

    Public Class RepositoryItemTimeEdit
        Implements ISupportInitialize

        Public ReadOnly Property Buttons As New List(Of EditorButton)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Implements ISupportInitialize

        Private ReadOnly _owner As ComboBox

        Friend Sub New(owner As ComboBox)
            _owner = owner
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property AutoHeight As Boolean = True
        Public ReadOnly Property Buttons As New List(Of EditorButton)
        Public Property TextEditStyle As TextEditStyles

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return _owner.Items
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A single-line text box; EditValue is its text.</summary>
    Public Class TextEdit
        Inherits TextBox

        Private ReadOnly _properties As RepositoryItemTextEdit
        Private ReadOnly _error As EditorError

        Public Property StyleController As Object

        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemTextEdit)
            _properties = properties
            _properties.Owner = Me
            _error = New EditorError(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _properties
            End Get
        End Property

        Public Overridable Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property

        Public Property ErrorText As String
            Get
                Return _error.Text
            End Get
            Set(value As String)
                _error.Text = value
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _error.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            Multiline = True
            ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        End Sub
    End Class

    ''' <summary>A text box whose text is read as a date: EditValue is that Date, or Nothing when the text is no date.</summary>
    Public Class DateEdit
        Inherits TextEdit

        Private Const TextFormat As String = "dd.MM.yyyy"
        Private _value As Object

        Public Property MenuManager As Object

        Public Sub New()
            MyBase.New(New RepositoryItemDateEdit())
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return CType(MyBase.Properties, RepositoryItemDateEdit)
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If TypeOf value Is Date Then
                    Text = CDate(value).ToString(TextFormat, CultureInfo.InvariantCulture)
                    _value = value
                Else
                    Text = If(value Is Nothing, String.Empty, value.ToString())
                End If
            End Set
        End Property

        Public ReadOnly Property DateTime As Date
            Get
                Return If(TypeOf _value Is Date, CDate(_value), Date.MinValue)
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Dim parsed As Date
            If Date.TryParseExact(Text, TextFormat, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, parsed) OrElse
               Date.TryParse(Text, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, parsed) Then
                _value = parsed
            Else
                _value = Nothing
            End If
            MyBase.OnTextChanged(e)
        End Sub
    End Class

    ''' <summary>
    ''' A combo box that also takes free text. EditValue is the selected item, or the text when it
    ''' names no selected item. HideTextEditor stops typing; Text and EditValue stay settable from code.
    ''' </summary>
    Public Class ComboBoxEdit
        Inherits ComboBox

        Private ReadOnly _properties As RepositoryItemComboBox
        Private ReadOnly _error As EditorError

        Public Property StyleController As Object

        Public Event EditValueChanged As EventHandler

        Public Sub New()
            _properties = New RepositoryItemComboBox(Me)
            _error = New EditorError(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return _properties
            End Get
        End Property

        Public Property EditValue As Object
            Get
                If SelectedIndex >= 0 AndAlso GetItemText(SelectedItem) = Text Then Return SelectedItem
                Return Text
            End Get
            Set(value As Object)
                Dim index As Integer = If(value Is Nothing, -1, Items.IndexOf(value))
                If index >= 0 Then
                    SelectedIndex = index
                Else
                    SelectedIndex = -1
                    Text = If(value Is Nothing, String.Empty, value.ToString())
                End If
            End Set
        End Property

        Public Property ErrorText As String
            Get
                Return _error.Text
            End Get
            Set(value As String)
                _error.Text = value
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If _properties.TextEditStyle = TextEditStyles.HideTextEditor Then e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If _properties.TextEditStyle = TextEditStyles.HideTextEditor AndAlso e.KeyCode = Keys.Delete Then e.Handled = True
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _error.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class FormatConditionRuleIconSet
        Public Property IconSet As FormatConditionIconSet
    End Class

    Public Class FormatConditionIconSet
        Public Property CategoryName As String
        Public ReadOnly Property Icons As New List(Of FormatConditionIconSetIcon)
        Public Property Name As String
        Public Property ValueType As FormatConditionValueType
    End Class

    Public Class FormatConditionIconSetIcon
        Public Property Icon As Image
        Public Property PredefinedName As String
        Public Property Value As Decimal
        Public Property ValueComparison As FormatConditionComparisonType
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard
        HideTextEditor
    End Enum

    Public Enum BorderStyles
        NoBorder
    End Enum

    Public Class EditorButton
        Public Sub New(kind As ButtonPredefines)
        End Sub
    End Class

End Namespace

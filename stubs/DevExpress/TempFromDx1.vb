' Stand-in for DevExpress controls: temporary copies of the other half's types, so this branch builds alone (removed before merge).
Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
    End Enum
End Namespace

Namespace DevExpress.Utils.Svg
    Public Class SvgImage
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        NoBorder
    End Enum
End Namespace

Namespace DevExpress.XtraEditors
    Public Enum FormShowMode
        [Default]
        AfterInitialization
    End Enum

    Public Enum FilterCriteriaDisplayStyle
        Text
    End Enum

    Public Enum FilterEditorViewMode
        VisualAndText
    End Enum

    Public Class XtraForm
        Inherits Form

        Protected Overridable ReadOnly Property ShowMode As FormShowMode
            Get
                Return FormShowMode.Default
            End Get
        End Property
    End Class
End Namespace

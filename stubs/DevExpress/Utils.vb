' Stand-in for the DevExpress WinForms controls: DevExpress.Utils, .Utils.Svg, .LookAndFeel and .Skins.
Imports System.ComponentModel

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum VertAlignment
        Center
    End Enum

    ''' <summary>Keeps the named images; nothing is drawn from them.</summary>
    Public Class SvgImageCollection
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _images As New List(Of KeyValuePair(Of String, Object))

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub Add(key As String, image As Svg.SvgImage)
            _images.Add(New KeyValuePair(Of String, Object)(key, image))
        End Sub

        Public Sub Add(key As String, resourceName As String)
            _images.Add(New KeyValuePair(Of String, Object)(key, resourceName))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Svg

    Public Class SvgImage
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    ''' <summary>Remembers the skin and palette last chosen and tells listeners when they change.</summary>
    Public Class UserLookAndFeel

        Public Shared ReadOnly Property [Default] As New UserLookAndFeel()

        Private _skinName As String
        Private _paletteName As String

        Public Event StyleChanged As EventHandler

        Private Sub New()
        End Sub

        Public Sub SetSkinStyle(skinName As String, paletteName As String)
            If skinName = _skinName AndAlso paletteName = _paletteName Then Return
            _skinName = skinName
            _paletteName = paletteName
            RaiseEvent StyleChanged(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property ActiveSvgPaletteName As String
            Get
                Return _paletteName
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.Skins

    ''' <summary>Every skin gives the same plain system colours.</summary>
    Public NotInheritable Class CommonSkins
        Public Const SkinTextBorder As String = "TextBorder"

        Private Shared ReadOnly _skin As New Skin()

        Private Sub New()
        End Sub

        Public Shared Function GetSkin(lookAndFeel As LookAndFeel.UserLookAndFeel) As Skin
            Return _skin
        End Function
    End Class

    Public Class Skin
        Friend Sub New()
        End Sub

        Public ReadOnly Property Colors(name As String) As Color
            Get
                Return SystemColors.ControlText
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As SkinElement
            Get
                Return New SkinElement()
            End Get
        End Property
    End Class

    Public Class SkinElement
        Public ReadOnly Property Border As New SkinBorder()

        Friend Sub New()
        End Sub
    End Class

    Public Class SkinBorder
        Public ReadOnly Property All As Color = Color.Gainsboro

        Friend Sub New()
        End Sub
    End Class

End Namespace

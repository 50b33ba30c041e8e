' Stand-in for the DevExpress WinForms controls: DevExpress.XtraLayout as a panel that keeps its controls where the designer put them.
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        Custom
    End Enum

    ''' <summary>A panel: its child controls keep their designer Location and Size; the layout items are only stored.</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Public Property Root As LayoutControlGroup
        Public Property AllowCustomization As Boolean = True
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm()

        Public Sub New()
            AutoScroll = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ' The child controls keep their designer place and size: no anchor stretches one over another or
        ' squeezes it, and a window smaller than the content scrolls.
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each child As Control In Controls
                child.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            Next
        End Sub
    End Class

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    Public MustInherit Class BaseLayoutItem
        Implements ISupportInitialize

        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property TextSize As Size
        Public Property Text As String
        Public Property TextVisible As Boolean = True
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property Padding As XtraLayout.Utils.Padding
        Public Property CustomizationFormText As String
        Public Property AllowHotTrack As Boolean = True

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Public ReadOnly Property Items As New List(Of BaseLayoutItem)
        Public Property EnableIndentsWithoutBorders As DefaultBoolean
        Public Property GroupBordersVisible As Boolean = True
        Public ReadOnly Property OptionsItemText As New OptionsItemText()
    End Class

    Public Class OptionsItemText
        Public Property TextToControlDistance As Integer
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Public Property Control As Control
        Public Property ContentVertAlignment As VertAlignment
        Public Property ControlAlignment As ContentAlignment
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem
    End Class

    Public Class SimpleSeparator
        Inherits BaseLayoutItem

        Public Property Spacing As XtraLayout.Utils.Padding
    End Class

End Namespace

Namespace DevExpress.XtraLayout.Utils

    Public Structure Padding
        Private ReadOnly _left, _top, _right, _bottom As Integer

        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            _left = left
            _top = top
            _right = right
            _bottom = bottom
        End Sub
    End Structure

End Namespace

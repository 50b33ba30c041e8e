<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    Private Components As System.ComponentModel.IContainer

    Private DetailLayoutSpaceItemA As DevExpress.XtraLayout.EmptySpaceItem

    Private _inputFormat As NameTargetPair
    Private _timeZone As TimeZoneWrapper

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Components IsNot Nothing Then
            Components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    ' The controls the handlers reach: each accessor returns the designer field of its name; the
    ' type combo is the decoder's input-type combo, CategoryComboBox.

    Private Function GetGridControl() As DevExpress.XtraGrid.GridControl
        Return GridControl
    End Function

    Private Function GetGridView() As DevExpress.XtraGrid.Views.Grid.GridView
        Return GridView
    End Function

    Private Function GetDetailGrid() As DevExpress.XtraGrid.GridControl
        Return DetailGrid
    End Function

    Private Function GetDetailGridView() As DevExpress.XtraGrid.Views.Grid.GridView
        Return DetailGridView
    End Function

    Private Function GetTabPane() As DevExpress.XtraBars.Navigation.TabPane
        Return TabPane
    End Function

    Private Function GetValueTextEdit() As DevExpress.XtraEditors.TextEdit
        Return ValueTextEdit
    End Function

    Private Function GetEncoderDateEdit() As DevExpress.XtraEditors.TextEdit
        Return EncoderDateEdit
    End Function

    Private Function GetNameTextEdit() As DevExpress.XtraEditors.TextEdit
        Return NameTextEdit
    End Function

    Private Function GetNameEdit() As DevExpress.XtraEditors.TextEdit
        Return NameEdit
    End Function

    Private Function GetEncoderFormatCombo() As DevExpress.XtraEditors.ComboBoxEdit
        Return EncoderFormatCombo
    End Function

    Private Function GetPatternComboBox() As DevExpress.XtraEditors.ComboBoxEdit
        Return PatternComboBox
    End Function

    Private Function GetDateFormatCombo() As DevExpress.XtraEditors.ComboBoxEdit
        Return DateFormatCombo
    End Function

    Private Function GetDecodeButton() As DevExpress.XtraEditors.SimpleButton
        Return DecodeButton
    End Function

    Private Function GetEncodeButton() As DevExpress.XtraEditors.SimpleButton
        Return EncodeButton
    End Function

    Private Function GetBarManager() As DevExpress.XtraBars.BarManager
        Return BarManager
    End Function

    Private Function GetNavBar() As DevExpress.XtraBars.Bar
        Return NavBar
    End Function

    Private Function GetMainLayout() As DevExpress.XtraLayout.LayoutControl
        Return MainLayout
    End Function

    Private Function GetFilterLayout() As DevExpress.XtraLayout.LayoutControl
        Return FilterLayout
    End Function

    Private Function GetContextMenu() As DevExpress.XtraBars.PopupMenu
        Return ContextMenu
    End Function

    Private Function GetExportSubItem() As DevExpress.XtraBars.BarSubItem
        Return ExportSubItem
    End Function

    Private Function GetCopyAllItem() As DevExpress.XtraBars.BarButtonItem
        Return CopyAllItem
    End Function

    Private Function GetCopyValueItem() As DevExpress.XtraBars.BarButtonItem
        Return CopyValueItem
    End Function

    Private Function GetCopyRowsItem() As DevExpress.XtraBars.BarButtonItem
        Return CopyRowsItem
    End Function

    Private Function GetApplyFilterItem() As DevExpress.XtraBars.BarButtonItem
        Return ApplyFilterItem
    End Function

    Private Function GetPresetFilterItem() As DevExpress.XtraBars.BarButtonItem
        Return PresetFilterItem
    End Function

    Private Function GetCurrentDateItem() As DevExpress.XtraBars.BarButtonItem
        Return CurrentDateItem
    End Function

    Private Function GetTypeCombo() As DevExpress.XtraEditors.ComboBoxEdit
        Return CategoryComboBox
    End Function
End Class

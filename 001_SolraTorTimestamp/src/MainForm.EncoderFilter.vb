' Declares the grid columns, editors, bar items and layout items of a DevExpress form, and adds
' two handlers for the detail grid view. On each layout pass of that view, one handler turns off
' filtering for the column at absolute index 2. Clicking the preset filter item makes the other
' handler replace the view's active filter with a string that StringTable returns for a fixed
' numeric key.
Partial Friend NotInheritable Class MainForm
Inherits DevExpress.XtraEditors.XtraForm

''' <summary>
''' WithEvents lets any method in the class attach to these controls' events with a Handles clause
''' instead of calling AddHandler.
''' </summary>
Friend WithEvents DetailIdColumn As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents DetailNameColumn As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents DetailDateColumn As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents DetailSaveButton As DevExpress.XtraEditors.SimpleButton
Friend WithEvents DetailNoteTextBox As DevExpress.XtraEditors.TextEdit
Friend WithEvents DetailDeleteButton As DevExpress.XtraEditors.SimpleButton
Friend WithEvents DetailSearchTextBox As DevExpress.XtraEditors.TextEdit
Friend WithEvents DetailStatusComboBox As DevExpress.XtraEditors.ComboBoxEdit
Friend WithEvents DetailTypeComboBox As DevExpress.XtraEditors.ComboBoxEdit
Friend WithEvents DetailExportItem As DevExpress.XtraBars.BarButtonItem
Friend WithEvents DetailAmountColumn As DevExpress.XtraGrid.Columns.GridColumn
Friend WithEvents DetailPrintItem As DevExpress.XtraBars.BarButtonItem
Friend WithEvents PreviewButton As DevExpress.XtraEditors.SimpleButton
Friend WithEvents CloseButton As DevExpress.XtraEditors.SimpleButton
Friend WithEvents HelpItem As DevExpress.XtraBars.BarButtonItem
Friend WithEvents AboutItem As DevExpress.XtraBars.BarButtonItem
Friend WithEvents ToolsMenu As DevExpress.XtraBars.BarSubItem
Friend WithEvents SkinPaletteItem As DevExpress.XtraBars.SkinPaletteDropDownButtonItem
Friend WithEvents MainLayoutControl As DevExpress.XtraLayout.LayoutControl
Friend WithEvents MainLayoutRoot As DevExpress.XtraLayout.LayoutControlGroup
Friend WithEvents MainLayoutItemA As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents MainLayoutSpaceItemA As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents DetailLayoutControl As DevExpress.XtraLayout.LayoutControl
Friend WithEvents DetailLayoutRoot As DevExpress.XtraLayout.LayoutControlGroup
Friend WithEvents DetailLayoutItemA As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents leftSpacer As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents DetailLayoutSpaceItemB As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents LayoutGroupC As DevExpress.XtraLayout.LayoutControlGroup
Friend WithEvents LayoutItemC As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents SpaceItemC1 As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents SpaceItemC2 As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents LayoutItemD As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents LayoutItemE As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents LayoutGroupD As DevExpress.XtraLayout.LayoutControlGroup
Friend WithEvents LayoutItemF As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents LayoutItemG As DevExpress.XtraLayout.LayoutControlItem
Friend WithEvents SpaceItemD1 As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents SpaceItemD2 As DevExpress.XtraLayout.EmptySpaceItem
Friend WithEvents FooterBar As DevExpress.XtraBars.Bar

''' <summary>
''' Layout can fire many times, so the setting is reapplied on each pass and holds even when columns
''' are rebuilt. AbsoluteIndex is the column's position in the Columns collection, not its on-screen
''' order, so moving or hiding a column doesn't change which one is affected. For example, if Id,
''' Name and Date were added in that order, Date loses filtering.
''' </summary>
Private Sub DetailGridView_Layout(sender As Object, e As EventArgs) Handles DetailGridView.Layout
    ' The cast assumes the sender is a GridView, and any other view type throws
    ' InvalidCastException.
    Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
    For Each column As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
        If column.AbsoluteIndex = 2 Then
            column.OptionsFilter.AllowFilter = False
        End If
    Next
End Sub

Private Sub ApplyPresetFilter(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PresetFilterItem.ItemClick
    ' Assigning ActiveFilterString replaces any filter the user built rather than combining with
    ' it.
    DetailGridView.ActiveFilterString = StringTable.GetString(1150577709)
End Sub
End Class

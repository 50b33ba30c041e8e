' Partial form with a tabbed layout, bar menus, grids and editors, held as WithEvents fields so
' the Handles clauses below can attach to their events. When the menu pops up, the export item is
' enabled or disabled according to the selected tab page and the row count of that page's grid.
' The about item opens a modal dialog. Each edit of the pattern combo box formats the current time
' with the typed text into a preview box, or shows an error when the text cannot be used as a
' format.
Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ItemsGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents ItemsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ItemsNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ItemsCodeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ItemsValueColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TopBar As DevExpress.XtraBars.Bar
    Friend WithEvents SecondBar As DevExpress.XtraBars.Bar
    Friend WithEvents ThirdBar As DevExpress.XtraBars.Bar
    Friend WithEvents DecodeButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SearchTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TopDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents StatusBar As DevExpress.XtraBars.Bar
    Friend WithEvents LeftDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents FileMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents FileOpenItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents EditMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ViewMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ViewRefreshItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents NameTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CodeTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents DecoderTimeZoneButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TabPane As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents FirstTabPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents SecondTabPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents ThirdTabPage As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents TypeComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CategoryComboBox As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents DetailGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents DetailGridView As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' The selected page's control Name is compared with two table strings, and export is enabled
    ''' only when that page's grid has rows: 3 rows enables it, 0 disables it. A page matching
    ''' neither string leaves the item as it was. Any exception, such as a null selected page
    ''' failing the Name lookup, is caught and ignored so opening the menu never fails.
    ''' </summary>
    Private Sub FileMenu_Popup(sender As Object, e As EventArgs) Handles ActionMenu.Popup
        Try
            Select Case CType(TabPane.SelectedPage, Control).Name
                Case StringTable.GetString(1150576165)
                    If GridView.RowCount > 0 Then
                        GetExportSubItem.Enabled = True
                    Else
                        GetExportSubItem.Enabled = False
                    End If
                Case StringTable.GetString(1150576369)
                    If DetailGridView.RowCount > 0 Then
                        GetExportSubItem.Enabled = True
                    Else
                        GetExportSubItem.Enabled = False
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Using disposes the dialog once ShowDialog returns, and passing Me makes this form its owner.
    ''' </summary>
    Private Sub AddItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddItem.ItemClick
        Using dialog As New AboutForm()
            dialog.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Runs on each text change, so the preview follows the pattern as it is typed; for example
    ''' "yyyy" previews the four-digit current year.
    ''' </summary>
    Private Sub PatternComboBox_TextChanged(sender As Object, e As EventArgs) Handles PatternComboBox.TextChanged
        Try
            ' Cleared before formatting so an earlier error disappears as soon as the pattern
            ' formats again.
            PatternComboBox.ErrorText = String.Empty
            PatternPreviewTextEdit.Text = DateTime.Now.ToString(PatternComboBox.Text)
        Catch ex As Exception
            ' Blank the preview so an older date is not shown next to the error.
            PatternPreviewTextEdit.Text = String.Empty
            PatternComboBox.ErrorText = StringTable.GetString(1150578055)
        End Try
    End Sub
End Class

' Handles the main form's text-export command. The click handler picks the grid view that belongs
' to the selected tab page, asks for a target file through a save dialog and writes that view's
' data to it as text. The export folder is read from the shared application settings singleton and
' written back there, so the next export opens in the folder last chosen. Any exception raised in
' these steps is shown to the user in a message box rather than passed on.
Partial Friend NotInheritable Class MainForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' WithEvents lets these controls' events be bound by Handles clauses on the form's methods.
    ''' </summary>
    Friend WithEvents StatusLabel As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents ToolbarBar As DevExpress.XtraBars.Bar
    Friend WithEvents ToolbarButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutItemH As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemI As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemJ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpaceItemE As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutItemK As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpaceItemF As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutGroupE As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents SpaceItemG As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemH As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemI As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutGroupF As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutItemL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpaceItemJ As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutGroupG As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutItemM As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemO As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpaceItemK As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemL As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemM As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutGroupH As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutItemP As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemQ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemR As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SpaceItemN As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemO As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemP As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SpaceItemQ As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents RowContextMenu As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ContextCopyItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ContextPasteItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ContextMoreMenu As DevExpress.XtraBars.BarSubItem
    Friend WithEvents ContextDeleteItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ContextRenameItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ContextRefreshItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ContextExportItem As DevExpress.XtraBars.BarButtonItem

    Private Sub ExportGridToText(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles TextExportItem.ItemClick
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView
        Dim pageName As String
        Try
            view = Nothing
            pageName = GetTabPane().SelectedPage.Name
            ' The grid is chosen by the Name of the selected tab page, so renaming a page changes
            ' which view, if any, is exported.
            Select Case pageName
                Case StringTable.GetString(1150576165)
                    view = GetGridView()
                Case StringTable.GetString(1150576369)
                    view = GetDetailGridView()
            End Select
            ' Using disposes the dialog when the block exits, also when the export throws.
            Using dialog As New System.Windows.Forms.SaveFileDialog()
                ' Reset restores the dialog's default settings before the filter, folder and
                ' prompt below are set.
                dialog.Reset()
                dialog.Filter = ResourceStrings.GetTextFilter()
                dialog.InitialDirectory = RENLAVO.Utilities.Patterns.SingletonBase(Of AppSettings).Instance.GetExportFolder()
                ' The dialog asks for confirmation when an existing file is chosen, so
                ' ExportToText replaces it only after the user agrees.
                dialog.OverwritePrompt = True
                If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' The folder is stored before the export runs, so it is remembered even if
                    ' writing the file then fails.
                    RENLAVO.Utilities.Patterns.SingletonBase(Of AppSettings).Instance.SetExportFolder(System.IO.Path.GetDirectoryName(dialog.FileName))
                    ' Writes the chosen view's data as text to the full path picked in the dialog.
                    view.ExportToText(dialog.FileName)
                End If
            End Using
        Catch ex As Exception
            ' Hand shows the stop icon; the caption comes from the localized product name, and
            ' only the exception message is shown.
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, LocalizedStrings.GetProductCaption(), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
        End Try
    End Sub
End Class

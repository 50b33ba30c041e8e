' Part of the main form: it declares the form's bar, layout and menu elements and handles its
' decode, encode, pattern-reset and time-zone actions. The active time zone lives in three places
' at once: the _timeZone converter, the id held by the AppSettings singleton, and the text of
' TimeZoneLabel and TimeZoneCaption. OnLoad sets all three from the default zone id, and
' OnPickTimeZoneClick replaces all three after the user confirms a choice. The decode and encode
' handlers only pass control to ApplyDecoderInput and ApplyEncoderInput.
Imports Coding.Utilities.Patterns
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Partial Friend NotInheritable Class MainForm
    Inherits XtraForm

    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class bind to these elements, as
    ''' ResetPatternButton.Click does below.
    ''' </summary>
    Friend WithEvents MainBar As Bar
    Friend WithEvents ResetPatternButton As SimpleButton
    Friend WithEvents InfoItem As LayoutControlItem
    Friend WithEvents NameItem As LayoutControlItem
    Friend WithEvents PathItem As LayoutControlItem
    Friend WithEvents SpacerTop As EmptySpaceItem
    Friend WithEvents CountItem As LayoutControlItem
    Friend WithEvents SpacerMiddle As EmptySpaceItem
    Friend WithEvents MainGroup As LayoutControlGroup
    Friend WithEvents SpacerBottom As EmptySpaceItem
    Friend WithEvents SpacerLeft As EmptySpaceItem
    Friend WithEvents SpacerRight As EmptySpaceItem
    Friend WithEvents DetailsGroup As LayoutControlGroup
    Friend WithEvents DateItem As LayoutControlItem
    Friend WithEvents SpacerHeader As EmptySpaceItem
    Friend WithEvents FooterGroup As LayoutControlGroup
    Friend WithEvents SizeItem As LayoutControlItem
    Friend WithEvents TypeItem As LayoutControlItem
    Friend WithEvents OwnerItem As LayoutControlItem
    Friend WithEvents SpacerSide As EmptySpaceItem
    Friend WithEvents SpacerInner As EmptySpaceItem
    Friend WithEvents SpacerOuter As EmptySpaceItem
    Friend WithEvents ContentGroup As LayoutControlGroup
    Friend WithEvents ModifiedItem As LayoutControlItem
    Friend WithEvents CreatedItem As LayoutControlItem
    Friend WithEvents UpdatedItem As LayoutControlItem
    Friend WithEvents SpacerTail As EmptySpaceItem
    Friend WithEvents SpacerFoot As EmptySpaceItem
    Friend WithEvents SpacerCenter As EmptySpaceItem
    Friend WithEvents SpacerEnd As EmptySpaceItem
    Friend WithEvents ContextMenu As PopupMenu
    Friend WithEvents SaveBarButton As BarButtonItem
    Friend WithEvents ExportBarButton As BarButtonItem
    Friend WithEvents ToolsSubItem As BarSubItem
    Friend WithEvents PrintBarButton As BarButtonItem
    Friend WithEvents RefreshBarButton As BarButtonItem
    Friend WithEvents HelpBarButton As BarButtonItem
    Friend WithEvents CloseBarButton As BarButtonItem
    Friend WithEvents UndoBarButton As BarButtonItem
    Friend WithEvents RedoBarButton As BarButtonItem

    ''' <summary>
    ''' Returns AfterInitialization as this form's show mode, in place of the base form's value.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowMode As FormShowMode
        Get
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub OnDecodeAction(sender As Object, e As EventArgs)
        ApplyDecoderInput()
    End Sub

    Private Sub OnResetPatternClick(sender As Object, e As EventArgs) Handles ResetPatternButton.Click
        ' Overwrites whatever the user typed in InputEdit with the fixed pattern string that
        ' StringDecoder returns for this id.
        InputEdit.Text = StringDecoder.GetString(705276952)
    End Sub

    Private Sub OnEncodeAction(sender As Object, e As EventArgs)
        ApplyEncoderInput()
    End Sub

    Private Overloads Sub OnLoad(sender As Object, e As EventArgs)
        ' The converter is built first, and the id it reports is then stored in the settings, so
        ' the stored id is the converter's own.
        _timeZone = New TimeConverter(HelpLinks.GetDefaultTimeZoneId())
        SingletonBase(Of AppSettings).Instance.SetTimeZoneId(_timeZone.GetTimeZoneId())
        TimeZoneLabel.Text = _timeZone.GetDisplayName()
        TimeZoneCaption.Text = _timeZone.GetDisplayName()
    End Sub

    Private Sub OnPickTimeZoneClick(sender As Object, e As EventArgs)
        Using picker As New TimeZonePickerForm()
            ' Seeds the dialog with the currently stored id, so it opens on the zone already in
            ' use.
            picker.SetSelectedId(SingletonBase(Of AppSettings).Instance.GetTimeZoneId())
            ' On any result other than OK, nothing changes: the labels, the stored id and
            ' _timeZone all keep their previous values.
            If picker.ShowDialog(Me) = DialogResult.OK Then
                TimeZoneLabel.Text = picker.GetSelectedDisplayName()
                TimeZoneCaption.Text = picker.GetSelectedDisplayName()
                SingletonBase(Of AppSettings).Instance.SetTimeZoneId(picker.GetSelectedId())
                _timeZone = New TimeConverter(picker.GetSelectedId())
            End If
        End Using
    End Sub

End Class

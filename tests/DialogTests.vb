Imports System.Windows.Forms
Imports RENLAVO.Utilities.Patterns

''' <summary>
''' Tests of the five dialogs the main window opens, each opened the way the program opens it.
''' </summary>
Public Class DialogTests

    Public Sub New()
        TestSettings.Use()
    End Sub

    <Fact>
    Public Sub About_FillsItsTreeWithTheAddressVersionAndOs_AndOkCloses()
        Using form As New AboutForm()
            form.Show()
            Dim product = form.InfoTreeList.Nodes.Single()
            Dim rows = product.Nodes.ToList()
            Assert.Equal(AppInfo.GetProjectUrl(), rows(0).GetValue(form.ValueColumn))
            Assert.Equal(Application.ProductVersion, rows(1).GetValue(form.ValueColumn))
            Assert.StartsWith(New Microsoft.VisualBasic.Devices.ComputerInfo().OSFullName.Trim() & "(", CStr(rows(2).GetValue(form.ValueColumn)))
            Assert.Equal(Environment.OSVersion.Version.ToString(), rows(2).Nodes.Single().GetValue(form.ValueColumn))
            form.OkButton.PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub Picker_ListsTheSystemZones_PreselectsTheStoredId_AndOkReturnsTheChosenZone()
        Dim zones = TimeZoneInfo.GetSystemTimeZones()
        Dim stored As String = zones(zones.Count \ 2).Id
        Using form As New TimeZonePickerForm()
            form.SetSelectedId(stored)
            form.Show()
            ' Its size on a 1920x1080 screen: the buttons stay below the tree and inside the layout.
            form.Size = New Drawing.Size(873, 491)
            Application.DoEvents()
            For Each button As Control In {form.OkButton, form.CancelDialogButton, form.LocalButton, form.UtcButton}
                Assert.False(form.TimeZoneTree.Bounds.IntersectsWith(button.Bounds), button.Name)
                Assert.True(form.LayoutControl.ClientRectangle.Contains(button.Bounds), button.Name)
            Next
            Dim rows = form.TimeZoneTree.Nodes.ToList()
            Assert.Equal(zones.Count + 1, rows.Count)
            Assert.Equal(stored, form.TimeZoneTree.FocusedNode.Tag)
            ' The preselected zone was expanded into its details (offset, names, daylight saving).
            Assert.True(form.TimeZoneTree.FocusedNode.Nodes.Count() >= 5)

            ' A row inside the first zone's subtree chooses that zone.
            rows(0).Expanded = True
            form.TimeZoneTree.SetFocusedNode(rows(0).Nodes.First())
            form.OkButton.PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
            Assert.Equal(zones(0).Id, form.GetSelectedId())
            Assert.Equal(zones(0).DisplayName, form.GetSelectedDisplayName())
        End Using
    End Sub

    <Fact>
    Public Sub Details_FillsItsTreeForAStoredSystemZone_AndForThePickersBuiltInUtcZone()
        Dim settings As AppSettings = SingletonBase(Of AppSettings).Instance
        Dim zone As TimeZoneInfo = TimeZoneInfo.GetSystemTimeZones().First(Function(z) z.GetAdjustmentRules().Length > 0)
        Try
            settings.SetTimeZoneId(zone.Id)
            Using form As New TimeZoneForm()
                form.Show()
                Dim root = form.TimeZoneTree.Nodes.Single()
                Assert.Equal(zone.DisplayName, root.GetValue(form.NameColumn))
                Dim rows = root.Nodes.ToList()
                Assert.Equal(zone.BaseUtcOffset, rows(0).GetValue(form.ValueColumn))
                ' One row per adjustment rule, under the daylight-saving row.
                Assert.Equal(zone.GetAdjustmentRules().Length, rows.Last().Nodes.Count())
            End Using

            settings.SetTimeZoneId(StringDecoder.GetString(705279213))
            Using form As New TimeZoneForm()
                form.Show()
                Dim root = form.TimeZoneTree.Nodes.Single()
                Assert.Equal(TimeZoneStrings.UtcDisplayName(), root.GetValue(form.NameColumn))
                Assert.Equal(TimeSpan.Zero, root.Nodes.First().GetValue(form.ValueColumn))
            End Using
        Finally
            settings.SetTimeZoneId(TimeZoneInfo.Local.Id)
        End Try
    End Sub

    <Fact>
    Public Sub DateRange_ResetGivesTenYearsEachWay_AndOkSavesTheDates()
        Dim settings As AppSettings = SingletonBase(Of AppSettings).Instance
        Using form As New DateRangeDialog()
            form.Show()
            form.ResetButton.PerformClick()
            Assert.Equal(Date.Now.AddYears(-10).ToString("dd.MM.yyyy"), form.StartDateEdit.Text)
            Assert.Equal(Date.Now.AddYears(10).ToString("dd.MM.yyyy"), form.EndDateEdit.Text)

            form.StartDateEdit.Text = "01.02.2003"
            form.EndDateEdit.Text = "04.05.2006"
            form.OkButton.PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using
        Assert.Equal("01.02.2003", settings.GetStartDate())
        Assert.Equal("04.05.2006", settings.GetEndDate())
    End Sub

    <Fact>
    Public Sub DateRange_RefusesAMissingOrReversedRange_WithTheErrorOnTheRightField()
        Dim settings As AppSettings = SingletonBase(Of AppSettings).Instance
        Dim savedStart As String = settings.GetStartDate()
        Using form As New DateRangeDialog()
            form.Show()

            form.ResetButton.PerformClick()
            form.StartDateEdit.Text = ""
            form.OkButton.PerformClick()
            Assert.Contains("başlangıç", form.StartDateEdit.ErrorText)
            Assert.Equal("", form.EndDateEdit.ErrorText)

            form.ResetButton.PerformClick()
            form.EndDateEdit.Text = "no date"
            form.OkButton.PerformClick()
            Assert.Contains("bitiş", form.EndDateEdit.ErrorText)
            Assert.Equal("", form.StartDateEdit.ErrorText)

            form.ResetButton.PerformClick()
            form.StartDateEdit.Text = "02.01.2020"
            form.EndDateEdit.Text = "01.01.2020"
            form.OkButton.PerformClick()
            Assert.NotEqual("", form.StartDateEdit.ErrorText)

            Assert.True(form.Visible)
            Assert.Equal(savedStart, settings.GetStartDate())
        End Using
    End Sub

    <Fact>
    Public Sub ErrorDialog_ShowsTheMessageAndDetails_AndAbortReturnsTrue()
        Dim shown As String = Nothing
        Dim details As String = Nothing
        Using timer As New Timer() With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       Dim dialog As ExceptionDialog = Application.OpenForms.OfType(Of ExceptionDialog)().Single()
                                       shown = dialog.MessageMemo.Text
                                       details = dialog.DetailsMemo.Text
                                       dialog.AbortButton.PerformClick()
                                   End Sub
            timer.Start()
            Assert.True(DialogHelper.ShowExceptionDialog(New InvalidOperationException("boom"), "message"))
        End Using
        Assert.Equal("message", shown)
        Assert.Contains("InvalidOperationException: boom", details)
    End Sub

End Class

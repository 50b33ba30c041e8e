' Lets the user choose a start and end date and keeps them in the shared AppSettings singleton as
' day.month.year strings. On load the editors are filled from the settings and layout and bar
' customization is turned off. OK runs validation, then saves both dates and closes with an OK
' result. Cancel closes without saving, and Reset refills the editors with a default range.
Imports RENLAVO.Utilities.Patterns

Friend NotInheritable Class DateRangeDialog

    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return DevExpress.XtraEditors.FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub CancelSimpleButton_Click(sender As Object, e As System.EventArgs) Handles CancelSimpleButton.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ResetButton_Click(sender As Object, e As System.EventArgs) Handles ResetButton.Click

        ' The default range runs from ten years before now to ten years after, written as
        ' dd.MM.yyyy. Clearing ErrorText also removes any earlier validation marks.
        Me.StartDateEdit.Text = DateTime.Now.AddYears(-10).ToString("dd.MM.yyyy")
        Me.EndDateEdit.Text = DateTime.Now.AddYears(10).ToString("dd.MM.yyyy")
        Me.StartDateEdit.ErrorText = String.Empty
        Me.EndDateEdit.ErrorText = String.Empty

    End Sub

    Private Sub OkButton_Click(sender As Object, e As System.EventArgs) Handles OkButton.Click

        ' If validation fails, nothing is saved and the dialog stays open with the error shown.
        If Me.IsValidInputs() Then

            Me.SaveDates()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub DateRangeDialog_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.ConfigureComponents()

        Me.BarManager.AllowCustomization = False
        Me.BarManager.AllowQuickCustomization = False
        Me.MainLayout.AllowCustomization = False
        Me.DatesLayout.AllowCustomization = False

    End Sub

    Private Sub ConfigureComponents()

        ' The stored strings are put in as Text, so they must parse in the editor's date format.
        Me.StartDateEdit.Text = SingletonBase(Of AppSettings).Instance.GetStartDate()
        Me.EndDateEdit.Text = SingletonBase(Of AppSettings).Instance.GetEndDate()

    End Sub

    Private Sub SaveDates()

        ' The editors' parsed DateTime values are stored in the same dd.MM.yyyy format that Reset
        ' uses.
        SingletonBase(Of AppSettings).Instance.SetStartDate(Me.StartDateEdit.DateTime.ToString("dd.MM.yyyy"))
        SingletonBase(Of AppSettings).Instance.SetEndDate(Me.EndDateEdit.DateTime.ToString("dd.MM.yyyy"))

    End Sub

    Private Function IsValidInputs() As Boolean

        ' The checks run in order and stop at the first failure, so only one error is flagged at a
        ' time.
        If Me.StartDateEdit.EditValue Is Nothing Then

            Me.StartDateEdit.SelectAll()
            Me.StartDateEdit.ErrorText = "Lütfen geçerli bir başlangıç tarihi giriniz"

            Return False

        ElseIf Me.EndDateEdit.EditValue Is Nothing Then

            Me.EndDateEdit.SelectAll()
            Me.EndDateEdit.ErrorText = "Lütfen geçerli bir bitiş tarihi giriniz"

            Return False

        ElseIf Date.Compare(Me.StartDateEdit.DateTime, Me.EndDateEdit.DateTime) = 0 Then

            Me.StartDateEdit.SelectAll()
            Me.StartDateEdit.ErrorText = "Bitiş ve başlangıç tarihleri aynı olamaz"

            Return False

        ElseIf Date.Compare(Me.StartDateEdit.DateTime, Me.EndDateEdit.DateTime) > 0 Then

            Me.StartDateEdit.SelectAll()
            Me.StartDateEdit.ErrorText = "Bitiş tarihi başlangıç tarihinden sonra olmalıdır"

            Return False

        Else

            Return True

        End If

    End Function

End Class

''' <summary>
''' The program's error dialog: the message on top, the exception details below. Abort closes with
''' DialogResult.Abort (the caller then ends the program); Continue closes with DialogResult.Cancel.
''' </summary>
Friend NotInheritable Class ExceptionDialog
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents MessageMemo As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents DetailsMemo As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents AbortButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ContinueButton As DevExpress.XtraEditors.SimpleButton

    Public Sub New()
        MyBase.New()

        Me.MessageMemo = New DevExpress.XtraEditors.MemoEdit()
        Me.DetailsMemo = New DevExpress.XtraEditors.MemoEdit()
        Me.AbortButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ContinueButton = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()

        Me.MessageMemo.Location = New System.Drawing.Point(12, 12)
        Me.MessageMemo.Size = New System.Drawing.Size(560, 60)
        Me.MessageMemo.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.MessageMemo.Properties.ReadOnly = True
        Me.MessageMemo.TabIndex = 2

        Me.DetailsMemo.Location = New System.Drawing.Point(12, 80)
        Me.DetailsMemo.Size = New System.Drawing.Size(560, 230)
        Me.DetailsMemo.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DetailsMemo.Properties.ReadOnly = True
        Me.DetailsMemo.ScrollBars = ScrollBars.Both
        Me.DetailsMemo.WordWrap = False
        Me.DetailsMemo.TabIndex = 3

        Me.AbortButton.Location = New System.Drawing.Point(388, 322)
        Me.AbortButton.Size = New System.Drawing.Size(88, 26)
        Me.AbortButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.AbortButton.DialogResult = DialogResult.Abort
        Me.AbortButton.Text = "&Abort"
        Me.AbortButton.TabIndex = 1

        Me.ContinueButton.Location = New System.Drawing.Point(484, 322)
        Me.ContinueButton.Size = New System.Drawing.Size(88, 26)
        Me.ContinueButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.ContinueButton.DialogResult = DialogResult.Cancel
        Me.ContinueButton.Text = "&Continue"
        Me.ContinueButton.TabIndex = 0

        Me.AcceptButton = Me.ContinueButton
        Me.CancelButton = Me.ContinueButton
        Me.ClientSize = New System.Drawing.Size(584, 360)
        Me.Controls.Add(Me.MessageMemo)
        Me.Controls.Add(Me.DetailsMemo)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.ContinueButton)
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = Application.ProductName
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Shows the exception details (the exception's full text).
    ''' </summary>
    Friend Sub SetDetails(ByVal details As String)
        Me.DetailsMemo.Text = details
    End Sub

    ''' <summary>
    ''' Shows the message above the details.
    ''' </summary>
    Friend Sub SetMessage(ByVal message As String)
        Me.MessageMemo.Text = message
    End Sub

End Class

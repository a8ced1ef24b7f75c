' Stand-in for the company library's calendar dialog: shows mdteInDate and hands back the picked
' date in mdteOutDate.
Namespace frmMCalender
    Public Class mFrmMCalender
        Inherits Form

        Public mdteInDate As Date
        Public mblnOutFlag As Boolean
        Public mdteOutDate As Date
        Private WithEvents calMonth As New MonthCalendar
        Private WithEvents btnOK As New Button
        Private btnCancel As New Button

        Public Sub New()
            Text = "カレンダー"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            calMonth.Name = "calMonth"
            calMonth.MaxSelectionCount = 1
            ' Under Mono the day numbers are not drawn at the default font size; 11pt draws them.
            calMonth.Font = New Font("IPAGothic", 11.0F)
            calMonth.Location = New Point(10, 10)
            btnOK.Name = "btnOK"
            btnOK.Text = "OK"
            btnOK.DialogResult = DialogResult.OK
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            btnCancel.DialogResult = DialogResult.Cancel
            Controls.AddRange(New Control() {calMonth, btnOK, btnCancel})
            ClientSize = New Size(calMonth.Width + 20, calMonth.Height + 60)
            btnOK.SetBounds(ClientSize.Width - 190, ClientSize.Height - 40, 85, 30)
            btnCancel.SetBounds(ClientSize.Width - 95, ClientSize.Height - 40, 85, 30)
            CancelButton = btnCancel
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then
                mblnOutFlag = False
                calMonth.SetDate(If(mdteInDate < calMonth.MinDate OrElse mdteInDate > calMonth.MaxDate, Today, mdteInDate))
                ActiveControl = calMonth
            End If
        End Sub

        Private Sub subPick()
            mdteOutDate = calMonth.SelectionStart
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = Keys.Return Then
                subPick()
                Return True
            ElseIf keyData = Keys.Escape Then
                DialogResult = DialogResult.Cancel
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            subPick()
        End Sub

        Private Sub calMonth_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles calMonth.MouseDown
            If e.Clicks = 2 AndAlso calMonth.HitTest(e.Location).HitArea = MonthCalendar.HitArea.Date Then subPick()
        End Sub
    End Class
End Namespace

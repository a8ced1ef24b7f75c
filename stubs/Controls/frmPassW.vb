' Stand-in for the company library's password dialog: a number is typed and checked against the
' given password, or handed back in mintPassWord when none was given.
Namespace FrmPassWard
    Public Class frmPassW
        Inherits Form

        Public mintPassWord As Integer
        Private mblnCheck As Boolean
        Private mintCheck As Integer
        Private txtPass As New TextBox
        Private WithEvents btnOK As New Button
        Private btnCancel As New Button

        Public Sub New()
            Dim lbl As New Label
            Text = "パスワード入力"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            ClientSize = New Size(300, 110)
            lbl.Text = "パスワード:"
            lbl.SetBounds(12, 20, 90, 24)
            txtPass.Name = "txtPass"
            txtPass.PasswordChar = "*"c
            txtPass.MaxLength = 9
            txtPass.SetBounds(106, 18, 180, 24)
            AddHandler txtPass.KeyPress, AddressOf txtPass_KeyPress
            btnOK.Name = "btnOK"
            btnOK.Text = "OK"
            btnOK.SetBounds(106, 66, 85, 30)
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(201, 66, 85, 30)
            Controls.AddRange(New Control() {lbl, txtPass, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub

        Public Sub New(ByVal intPassWord As Integer)
            Me.New()
            mblnCheck = True
            mintCheck = intPassWord
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then
                txtPass.Text = ""
                ActiveControl = txtPass
            End If
        End Sub

        Private Sub txtPass_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
            mintPassWord = CInt(Val(txtPass.Text))
            If mblnCheck AndAlso mintPassWord <> mintCheck Then
                MessageBox.Show("パスワードが違います。", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtPass.Text = ""
                txtPass.Focus()
                Return
            End If
            DialogResult = DialogResult.Yes
        End Sub
    End Class
End Namespace

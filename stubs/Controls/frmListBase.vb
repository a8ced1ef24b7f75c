' Stand-in for the company dialog library: the list dialog that the master and product searches
' share (condition line, list dgvList, buttons btnOK / btnCancel / btnSearch), and the product name search.
Namespace CompanyControls
    Public MustInherit Class frmListBase
        Inherits Form

        Public mblnOutFlag As Boolean
        Protected pnlCond As New Panel
        Protected WithEvents dgvList As New DataGridView
        Protected WithEvents btnSearch As New Button
        Protected WithEvents btnOK As New Button
        Protected btnCancel As New Button
        Protected mstrHead() As String
        Protected mintWidth() As Integer

        Public Sub New()
            Dim pnlBtn As New Panel
            StartPosition = FormStartPosition.CenterScreen
            MinimizeBox = False
            ShowInTaskbar = False
            KeyPreview = True
            Size = New Size(560, 450)
            pnlCond.Dock = DockStyle.Top
            pnlCond.Height = 40
            btnSearch.Name = "btnSearch"
            btnSearch.Text = "検索"
            btnSearch.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            btnSearch.SetBounds(pnlCond.Width - 84, 6, 76, 28)
            pnlCond.Controls.Add(btnSearch)
            pnlBtn.Dock = DockStyle.Bottom
            pnlBtn.Height = 44
            btnOK.Name = "btnOK"
            btnOK.Text = "選択"
            btnOK.DialogResult = DialogResult.OK
            btnOK.SetBounds(8, 8, 90, 30)
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(106, 8, 90, 30)
            pnlBtn.Controls.AddRange(New Control() {btnOK, btnCancel})
            dgvList.Name = "dgvList"
            dgvList.Dock = DockStyle.Fill
            dgvList.ReadOnly = True
            dgvList.AllowUserToAddRows = False
            dgvList.AllowUserToDeleteRows = False
            dgvList.AllowUserToResizeRows = False
            dgvList.RowHeadersVisible = False
            dgvList.MultiSelect = False
            dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Controls.AddRange(New Control() {dgvList, pnlCond, pnlBtn})
            CancelButton = btnCancel
        End Sub

        Protected MustOverride Function fncGetList() As DataTable
        Protected MustOverride Sub subSetOut()
        Protected MustOverride Sub subShowing()

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then
                mblnOutFlag = False
                dgvList.DataSource = Nothing
                subShowing()
            End If
        End Sub

        Protected Sub subList()
            Try
                dgvList.DataSource = fncGetList()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
            For i As Integer = 0 To Math.Min(dgvList.Columns.Count, mstrHead.Length) - 1
                dgvList.Columns(i).HeaderText = mstrHead(i)
                dgvList.Columns(i).Width = mintWidth(i)
                If dgvList.Columns(i).ValueType Is GetType(Decimal) Then
                    dgvList.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvList.Columns(i).DefaultCellStyle.Format = "#,0"
                End If
            Next
            If dgvList.Rows.Count > 0 Then ActiveControl = dgvList
        End Sub

        Protected Function fncFill(ByVal cnn As Npgsql.NpgsqlConnection, ByVal strSQL As String, ByVal lstPrm As List(Of Object)) As DataTable
            Dim dtb As New DataTable
            Using cmd As New Npgsql.NpgsqlCommand(strSQL, cnn)
                For i As Integer = 0 To lstPrm.Count - 1
                    cmd.Parameters.AddWithValue("p" & i, lstPrm(i))
                Next
                Using adp As New Npgsql.NpgsqlDataAdapter(cmd)
                    adp.Fill(dtb)
                End Using
            End Using
            Return dtb
        End Function

        Private Sub subPick()
            If dgvList.CurrentRow Is Nothing Then
                DialogResult = DialogResult.None
                Return
            End If
            subSetOut()
            mblnOutFlag = True
            DialogResult = DialogResult.OK
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = Keys.Return Then
                If dgvList.ContainsFocus Then
                    subPick()
                ElseIf pnlCond.ContainsFocus Then
                    subList()
                Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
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

        Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
            subList()
        End Sub

        Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            If e.RowIndex >= 0 Then subPick()
        End Sub
    End Class

    Public MustInherit Class frmSyohnBase
        Inherits frmListBase

        Public mintInKaisya As Integer
        Public mbln初期表示 As Boolean = True
        Protected txtName As New TextBox

        Public Sub New()
            Dim lbl As New Label
            lbl.Text = "商品名:"
            lbl.SetBounds(8, 10, 70, 22)
            lbl.TextAlign = ContentAlignment.MiddleRight
            txtName.Name = "txtName"
            txtName.SetBounds(82, 8, 260, 22)
            pnlCond.Controls.AddRange(New Control() {lbl, txtName})
        End Sub

        Protected Overrides Sub subShowing()
            ActiveControl = txtName
            If mbln初期表示 Then subList()
        End Sub

        Protected Function fncSyohnList(ByVal cnn As Npgsql.NpgsqlConnection, ByVal strSQL As String, ByVal intTenpo As Integer) As DataTable
            Dim lstPrm As New List(Of Object)
            lstPrm.Add(mintInKaisya)
            strSQL &= " WHERE S.KAISYA = @p0 AND S.DELDATE = 0"
            If intTenpo >= 0 Then
                strSQL &= " AND S.TENPO = @p1"
                lstPrm.Add(intTenpo)
            End If
            If txtName.Text.Trim <> "" Then
                strSQL &= " AND S.NM LIKE @p" & lstPrm.Count
                lstPrm.Add("%" & txtName.Text.Trim & "%")
            End If
            Return fncFill(cnn, strSQL & " ORDER BY S.CD, S.TENPO", lstPrm)
        End Function
    End Class
End Namespace

' Stand-in for the company library's master search: lists code and name of staff, stores,
' departments or a kind of the shared code master, optionally within a code range.
Namespace frmMs_Get
    Public Class mFrmMs_Get
        Inherits CompanyControls.frmListBase

        Public mcnnMate As Npgsql.NpgsqlConnection
        Public mintInMaster As Integer
        Public mintInMasterSub As Integer
        Public mintInKaisya As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""

        Private lblCond As New Label
        Private txtFrom As New TextBox
        Private txtTo As New TextBox

        Public Sub New()
            Dim lblTilde As New Label
            lblCond.SetBounds(8, 10, 120, 22)
            lblCond.TextAlign = ContentAlignment.MiddleRight
            txtFrom.Name = "txtFrom"
            txtFrom.SetBounds(132, 8, 90, 22)
            lblTilde.Text = "～"
            lblTilde.SetBounds(226, 10, 24, 22)
            txtTo.Name = "txtTo"
            txtTo.SetBounds(252, 8, 90, 22)
            pnlCond.Controls.AddRange(New Control() {lblCond, txtFrom, lblTilde, txtTo})
            mstrHead = New String() {"コード", "名称"}
            mintWidth = New Integer() {100, 400}
        End Sub

        Protected Overrides Sub subShowing()
            Select Case mintInMaster
                Case 0 : Text = "担当者検索"
                Case 1 : Text = "店舗検索"
                Case 2 : Text = "部門検索"
                Case Else : Text = "区分検索"
            End Select
            pnlCond.Visible = mblnInCond1_Flag
            lblCond.Text = mstrInCond1_Name
            txtFrom.Text = mlngInCond1_From.ToString
            txtTo.Text = mlngInCond1_To.ToString
            subList()
        End Sub

        Protected Overrides Function fncGetList() As DataTable
            Dim lstPrm As New List(Of Object)
            Dim strSQL As String = "SELECT CD, NM FROM "
            Select Case mintInMaster
                Case 0 : strSQL &= "TANTO"
                Case 1 : strSQL &= "TENPO"
                Case 2 : strSQL &= "BUMON"
                Case Else : strSQL &= "KBN_MST"
            End Select
            strSQL &= " WHERE KAISYA = @p0"
            lstPrm.Add(mintInKaisya)
            If mintInMaster = 13 Then
                strSQL &= " AND KBN = @p1"
                lstPrm.Add(mintInMasterSub)
            End If
            If mblnInCond1_Flag Then
                strSQL &= " AND CD BETWEEN @p" & lstPrm.Count & " AND @p" & (lstPrm.Count + 1)
                lstPrm.Add(CLng(Val(txtFrom.Text)))
                lstPrm.Add(CLng(Val(txtTo.Text)))
            End If
            Return fncFill(mcnnMate, strSQL & " ORDER BY CD", lstPrm)
        End Function

        Protected Overrides Sub subSetOut()
            mlngOutCD = CLng(dgvList.CurrentRow.Cells(0).Value)
            mstrOutNM = dgvList.CurrentRow.Cells(1).Value.ToString
        End Sub
    End Class
End Namespace

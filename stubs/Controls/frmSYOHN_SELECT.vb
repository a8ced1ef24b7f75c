' Stand-in for the company library's product search: lists the products of a company and store
' (all stores when products are not kept per store), searched by name.
Namespace frmSYOHN_SELECT
    Public Class mFrmSYOHN_SELECT
        Inherits CompanyControls.frmSyohnBase

        Public Structure udtSYOHN
            Public lngCD As Long
            Public strNM As String
        End Structure

        Public CommDB As clsCommDB.mclsCommDB
        Public mintInTENPO As Integer
        Public mintSyohnTenpoLock As Integer
        Public mblnMultiSelect As Boolean
        Public mudtOutSYOHN() As udtSYOHN

        Public Sub New()
            Text = "商品検索"
            Width = 700
            mstrHead = New String() {"コード", "商品名", "品番", "売価"}
            mintWidth = New Integer() {130, 280, 120, 90}
        End Sub

        Protected Overrides Sub subShowing()
            dgvList.MultiSelect = mblnMultiSelect
            MyBase.subShowing()
        End Sub

        Protected Overrides Function fncGetList() As DataTable
            Return fncSyohnList(CommDB.mcnnMate, "SELECT S.CD, S.NM, S.HINBAN, S.UKINS FROM SYOHN S", _
                                If(mintSyohnTenpoLock = 1, -1, mintInTENPO))
        End Function

        Protected Overrides Sub subSetOut()
            Dim lstRow As New List(Of DataGridViewRow)
            For Each row As DataGridViewRow In dgvList.SelectedRows
                lstRow.Add(row)
            Next
            If lstRow.Count = 0 Then lstRow.Add(dgvList.CurrentRow)
            lstRow.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            ReDim mudtOutSYOHN(lstRow.Count - 1)
            For i As Integer = 0 To lstRow.Count - 1
                mudtOutSYOHN(i).lngCD = CLng(lstRow(i).Cells(0).Value)
                mudtOutSYOHN(i).strNM = lstRow(i).Cells(1).Value.ToString
            Next
        End Sub
    End Class
End Namespace

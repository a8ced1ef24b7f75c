' Stand-in for the company library's specialty-store product search: lists code, name, part
' number, colour and size of the products of a company and store (0 = all stores).
Namespace frmMT2_SYOHN_GET
    Public Class mFrmMT2_SYOHN_GET
        Inherits CompanyControls.frmSyohnBase

        Public mcnnMate As Npgsql.NpgsqlConnection
        Public mobjCmn As clsCommDB.mclsCommDB
        Public mintInTenpo As Integer
        Public mblnInColorNameType As Boolean
        Public mblnInSizeNameType As Boolean
        Public mlngOutCD As Long

        Public Sub New()
            Text = "商品検索（カラー・サイズ）"
            Width = 800
            mstrHead = New String() {"コード", "商品名", "品番", "カラー", "サイズ"}
            mintWidth = New Integer() {130, 260, 120, 110, 110}
        End Sub

        Protected Overrides Function fncGetList() As DataTable
            Return fncSyohnList(If(mcnnMate, mobjCmn.mcnnMate), "SELECT S.CD, S.NM, S.HINBAN, " & _
                If(mblnInColorNameType, "S.COLOR", "COALESCE(C.NM, '')") & " AS COLOR, " & _
                If(mblnInSizeNameType, "S.SSIZE", "COALESCE(Z.NM, '')") & " AS SSIZE FROM SYOHN S" & _
                " LEFT JOIN KBN_MST C ON C.KAISYA = S.KAISYA AND C.KBN = 8 AND C.CD = S.COLONO" & _
                " LEFT JOIN KBN_MST Z ON Z.KAISYA = S.KAISYA AND Z.KBN = 6 AND Z.CD = S.SIZENO", _
                If(mintInTenpo = 0, -1, mintInTenpo))
        End Function

        Protected Overrides Sub subSetOut()
            mlngOutCD = CLng(dgvList.CurrentRow.Cells(0).Value)
        End Sub
    End Class
End Namespace

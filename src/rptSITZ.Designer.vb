Partial Public Class rptSITZ
  Inherits DataDynamics.ActiveReports.ActiveReport

  Public Sub New()
    MyBase.New()
    InitializeReport()
  End Sub

  Public Sub InitializeReport()
    Me.LoadLayout(Me.GetType(), "MT0525.rptSITZ.rpx")
    Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
    Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
    Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
    Me.GroupHeader2 = CType(Me.Sections("GroupHeader2"), DataDynamics.ActiveReports.GroupHeader)
    Me.GroupHeader3 = CType(Me.Sections("GroupHeader3"), DataDynamics.ActiveReports.GroupHeader)
    Me.GroupHeader4 = CType(Me.Sections("GroupHeader4"), DataDynamics.ActiveReports.GroupHeader)
    Me.GroupHeader5 = CType(Me.Sections("GroupHeader5"), DataDynamics.ActiveReports.GroupHeader)
    Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
    Me.GroupFooter5 = CType(Me.Sections("GroupFooter5"), DataDynamics.ActiveReports.GroupFooter)
    Me.GroupFooter4 = CType(Me.Sections("GroupFooter4"), DataDynamics.ActiveReports.GroupFooter)
    Me.GroupFooter3 = CType(Me.Sections("GroupFooter3"), DataDynamics.ActiveReports.GroupFooter)
    Me.GroupFooter2 = CType(Me.Sections("GroupFooter2"), DataDynamics.ActiveReports.GroupFooter)
    Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
    Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
    Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
    Me.lblDATE = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
    Me.txtTitle = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.TextBox)
    Me.txtSIIRE_NM = CType(Me.GroupHeader3.Controls(0), DataDynamics.ActiveReports.TextBox)
    Me.Label11 = CType(Me.GroupHeader3.Controls(1), DataDynamics.ActiveReports.Label)
    Me.Line17 = CType(Me.GroupHeader3.Controls(2), DataDynamics.ActiveReports.Line)
    Me.Line8 = CType(Me.GroupHeader4.Controls(0), DataDynamics.ActiveReports.Line)
    Me.Label23 = CType(Me.GroupHeader5.Controls(0), DataDynamics.ActiveReports.Label)
    Me.Label6 = CType(Me.GroupHeader5.Controls(1), DataDynamics.ActiveReports.Label)
    Me.Label22 = CType(Me.GroupHeader5.Controls(2), DataDynamics.ActiveReports.Label)
    Me.Label21 = CType(Me.GroupHeader5.Controls(3), DataDynamics.ActiveReports.Label)
    Me.Label5 = CType(Me.GroupHeader5.Controls(4), DataDynamics.ActiveReports.Label)
    Me.Label20 = CType(Me.GroupHeader5.Controls(5), DataDynamics.ActiveReports.Label)
    Me.lbl店舗 = CType(Me.GroupHeader5.Controls(6), DataDynamics.ActiveReports.Label)
    Me.lblH6 = CType(Me.GroupHeader5.Controls(7), DataDynamics.ActiveReports.Label)
    Me.lbl担当 = CType(Me.GroupHeader5.Controls(8), DataDynamics.ActiveReports.Label)
    Me.lblH4 = CType(Me.GroupHeader5.Controls(9), DataDynamics.ActiveReports.Label)
    Me.Shape3 = CType(Me.GroupHeader5.Controls(10), DataDynamics.ActiveReports.Shape)
    Me.Shape7 = CType(Me.GroupHeader5.Controls(11), DataDynamics.ActiveReports.Shape)
    Me.Shape4 = CType(Me.GroupHeader5.Controls(12), DataDynamics.ActiveReports.Shape)
    Me.Shape6 = CType(Me.GroupHeader5.Controls(13), DataDynamics.ActiveReports.Shape)
    Me.txtTENPO_NM = CType(Me.GroupHeader5.Controls(14), DataDynamics.ActiveReports.TextBox)
    Me.txtMEMO = CType(Me.GroupHeader5.Controls(15), DataDynamics.ActiveReports.TextBox)
    Me.txtTANTO = CType(Me.GroupHeader5.Controls(16), DataDynamics.ActiveReports.TextBox)
    Me.txtDDATE = CType(Me.GroupHeader5.Controls(17), DataDynamics.ActiveReports.TextBox)
    Me.txtTENPO = CType(Me.GroupHeader5.Controls(18), DataDynamics.ActiveReports.TextBox)
    Me.txtDENP = CType(Me.GroupHeader5.Controls(19), DataDynamics.ActiveReports.TextBox)
    Me.Label = CType(Me.GroupHeader5.Controls(20), DataDynamics.ActiveReports.Label)
    Me.Line = CType(Me.GroupHeader5.Controls(21), DataDynamics.ActiveReports.Line)
    Me.txtTANTO_NM = CType(Me.GroupHeader5.Controls(22), DataDynamics.ActiveReports.TextBox)
    Me.Line2 = CType(Me.GroupHeader5.Controls(23), DataDynamics.ActiveReports.Line)
    Me.Line3 = CType(Me.GroupHeader5.Controls(24), DataDynamics.ActiveReports.Line)
    Me.Line4 = CType(Me.GroupHeader5.Controls(25), DataDynamics.ActiveReports.Line)
    Me.Label10 = CType(Me.GroupHeader5.Controls(26), DataDynamics.ActiveReports.Label)
    Me.txtPageTotal = CType(Me.GroupHeader5.Controls(27), DataDynamics.ActiveReports.TextBox)
    Me.txtPageNum = CType(Me.GroupHeader5.Controls(28), DataDynamics.ActiveReports.TextBox)
    Me.lblHifun = CType(Me.GroupHeader5.Controls(29), DataDynamics.ActiveReports.Label)
    Me.Label1 = CType(Me.GroupHeader5.Controls(30), DataDynamics.ActiveReports.Label)
    Me.lbl商品名 = CType(Me.GroupHeader5.Controls(31), DataDynamics.ActiveReports.Label)
    Me.Label4 = CType(Me.GroupHeader5.Controls(32), DataDynamics.ActiveReports.Label)
    Me.Label15 = CType(Me.GroupHeader5.Controls(33), DataDynamics.ActiveReports.Label)
    Me.Label17 = CType(Me.GroupHeader5.Controls(34), DataDynamics.ActiveReports.Label)
    Me.lbl品番 = CType(Me.GroupHeader5.Controls(35), DataDynamics.ActiveReports.Label)
    Me.lbl商品コード = CType(Me.GroupHeader5.Controls(36), DataDynamics.ActiveReports.Label)
    Me.Line1 = CType(Me.GroupHeader5.Controls(37), DataDynamics.ActiveReports.Line)
    Me.Line18 = CType(Me.GroupHeader5.Controls(38), DataDynamics.ActiveReports.Line)
    Me.Line19 = CType(Me.GroupHeader5.Controls(39), DataDynamics.ActiveReports.Line)
    Me.Line20 = CType(Me.GroupHeader5.Controls(40), DataDynamics.ActiveReports.Line)
    Me.Line22 = CType(Me.GroupHeader5.Controls(41), DataDynamics.ActiveReports.Line)
    Me.Line23 = CType(Me.GroupHeader5.Controls(42), DataDynamics.ActiveReports.Line)
    Me.Line24 = CType(Me.GroupHeader5.Controls(43), DataDynamics.ActiveReports.Line)
    Me.Line25 = CType(Me.GroupHeader5.Controls(44), DataDynamics.ActiveReports.Line)
    Me.Line26 = CType(Me.GroupHeader5.Controls(45), DataDynamics.ActiveReports.Line)
    Me.lbl理由 = CType(Me.GroupHeader5.Controls(46), DataDynamics.ActiveReports.Label)
    Me.lbl部門 = CType(Me.GroupHeader5.Controls(47), DataDynamics.ActiveReports.Label)
    Me.Line27 = CType(Me.GroupHeader5.Controls(48), DataDynamics.ActiveReports.Line)
    Me.Line28 = CType(Me.GroupHeader5.Controls(49), DataDynamics.ActiveReports.Line)
    Me.Line30 = CType(Me.GroupHeader5.Controls(50), DataDynamics.ActiveReports.Line)
    Me.Line21 = CType(Me.GroupHeader5.Controls(51), DataDynamics.ActiveReports.Line)
    Me.Line31 = CType(Me.GroupHeader5.Controls(52), DataDynamics.ActiveReports.Line)
    Me.Line9 = CType(Me.GroupHeader5.Controls(53), DataDynamics.ActiveReports.Line)
    Me.txtBUMON = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
    Me.txtUKEI = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
    Me.txtJAN_NM = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
    Me.txtLINE = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
    Me.txtHINBAN = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
    Me.txtJAN = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
    Me.txtKOSU = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
    Me.Line64 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Line)
    Me.Line65 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Line)
    Me.Line66 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Line)
    Me.Line74 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Line)
    Me.Line76 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Line)
    Me.txtUKINS = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
    Me.txtDKINS = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
    Me.Line33 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Line)
    Me.txtDKIN = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
    Me.txtUKIN = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
    Me.txtUKEIS = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
    Me.txtOLD_UKINS = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
    Me.txtOLD_UKIN = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
    Me.Line70 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Line)
    Me.Line75 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Line)
    Me.Line71 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Line)
    Me.Line72 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Line)
    Me.txtRIYU = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.TextBox)
    Me.Line67 = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.Line)
    Me.Line16 = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.Line)
    Me.Line34 = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.Line)
    Me.Line10 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.Line)
    Me.Line5 = CType(Me.GroupFooter5.Controls(0), DataDynamics.ActiveReports.Line)
    Me.Label7 = CType(Me.GroupFooter5.Controls(1), DataDynamics.ActiveReports.Label)
    Me.Label9 = CType(Me.GroupFooter5.Controls(2), DataDynamics.ActiveReports.Label)
    Me.txtTKOSU = CType(Me.GroupFooter5.Controls(3), DataDynamics.ActiveReports.TextBox)
    Me.Line6 = CType(Me.GroupFooter5.Controls(4), DataDynamics.ActiveReports.Line)
    Me.Line7 = CType(Me.GroupFooter5.Controls(5), DataDynamics.ActiveReports.Line)
    Me.Line12 = CType(Me.GroupFooter5.Controls(6), DataDynamics.ActiveReports.Line)
    Me.Line13 = CType(Me.GroupFooter5.Controls(7), DataDynamics.ActiveReports.Line)
    Me.Line15 = CType(Me.GroupFooter5.Controls(8), DataDynamics.ActiveReports.Line)
    Me.txtTUKEI = CType(Me.GroupFooter5.Controls(9), DataDynamics.ActiveReports.TextBox)
    Me.txtTUKEIS = CType(Me.GroupFooter5.Controls(10), DataDynamics.ActiveReports.TextBox)
    Me.Line36 = CType(Me.GroupFooter5.Controls(11), DataDynamics.ActiveReports.Line)
    Me.Label24 = CType(Me.GroupFooter5.Controls(12), DataDynamics.ActiveReports.Label)
    Me.Line11 = CType(Me.GroupFooter5.Controls(13), DataDynamics.ActiveReports.Line)
    Me.Line14 = CType(Me.GroupFooter5.Controls(14), DataDynamics.ActiveReports.Line)
  End Sub

  Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
  Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
  Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents GroupHeader2 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents GroupHeader3 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents GroupHeader4 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents GroupHeader5 As DataDynamics.ActiveReports.GroupHeader
  Private WithEvents Detail As DataDynamics.ActiveReports.Detail
  Private WithEvents GroupFooter5 As DataDynamics.ActiveReports.GroupFooter
  Private WithEvents GroupFooter4 As DataDynamics.ActiveReports.GroupFooter
  Private WithEvents GroupFooter3 As DataDynamics.ActiveReports.GroupFooter
  Private WithEvents GroupFooter2 As DataDynamics.ActiveReports.GroupFooter
  Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
  Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
  Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
  Private lblDATE As DataDynamics.ActiveReports.Label
  Private txtTitle As DataDynamics.ActiveReports.TextBox
  Private txtSIIRE_NM As DataDynamics.ActiveReports.TextBox
  Private Label11 As DataDynamics.ActiveReports.Label
  Private Line17 As DataDynamics.ActiveReports.Line
  Private Line8 As DataDynamics.ActiveReports.Line
  Private Label23 As DataDynamics.ActiveReports.Label
  Private Label6 As DataDynamics.ActiveReports.Label
  Private Label22 As DataDynamics.ActiveReports.Label
  Private Label21 As DataDynamics.ActiveReports.Label
  Private Label5 As DataDynamics.ActiveReports.Label
  Private Label20 As DataDynamics.ActiveReports.Label
  Private lbl店舗 As DataDynamics.ActiveReports.Label
  Private lblH6 As DataDynamics.ActiveReports.Label
  Private lbl担当 As DataDynamics.ActiveReports.Label
  Private lblH4 As DataDynamics.ActiveReports.Label
  Private Shape3 As DataDynamics.ActiveReports.Shape
  Private Shape7 As DataDynamics.ActiveReports.Shape
  Private Shape4 As DataDynamics.ActiveReports.Shape
  Private Shape6 As DataDynamics.ActiveReports.Shape
  Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
  Private txtMEMO As DataDynamics.ActiveReports.TextBox
  Private txtTANTO As DataDynamics.ActiveReports.TextBox
  Private txtDDATE As DataDynamics.ActiveReports.TextBox
  Private txtTENPO As DataDynamics.ActiveReports.TextBox
  Private txtDENP As DataDynamics.ActiveReports.TextBox
  Private Label As DataDynamics.ActiveReports.Label
  Private Line As DataDynamics.ActiveReports.Line
  Private txtTANTO_NM As DataDynamics.ActiveReports.TextBox
  Private Line2 As DataDynamics.ActiveReports.Line
  Private Line3 As DataDynamics.ActiveReports.Line
  Private Line4 As DataDynamics.ActiveReports.Line
  Private Label10 As DataDynamics.ActiveReports.Label
  Private txtPageTotal As DataDynamics.ActiveReports.TextBox
  Private txtPageNum As DataDynamics.ActiveReports.TextBox
  Private lblHifun As DataDynamics.ActiveReports.Label
  Private Label1 As DataDynamics.ActiveReports.Label
  Private lbl商品名 As DataDynamics.ActiveReports.Label
  Private Label4 As DataDynamics.ActiveReports.Label
  Private Label15 As DataDynamics.ActiveReports.Label
  Private Label17 As DataDynamics.ActiveReports.Label
  Private lbl品番 As DataDynamics.ActiveReports.Label
  Private lbl商品コード As DataDynamics.ActiveReports.Label
  Private Line1 As DataDynamics.ActiveReports.Line
  Private Line18 As DataDynamics.ActiveReports.Line
  Private Line19 As DataDynamics.ActiveReports.Line
  Private Line20 As DataDynamics.ActiveReports.Line
  Private Line22 As DataDynamics.ActiveReports.Line
  Private Line23 As DataDynamics.ActiveReports.Line
  Private Line24 As DataDynamics.ActiveReports.Line
  Private Line25 As DataDynamics.ActiveReports.Line
  Private Line26 As DataDynamics.ActiveReports.Line
  Private lbl理由 As DataDynamics.ActiveReports.Label
  Private lbl部門 As DataDynamics.ActiveReports.Label
  Private Line27 As DataDynamics.ActiveReports.Line
  Private Line28 As DataDynamics.ActiveReports.Line
  Private Line30 As DataDynamics.ActiveReports.Line
  Private Line21 As DataDynamics.ActiveReports.Line
  Private Line31 As DataDynamics.ActiveReports.Line
  Private Line9 As DataDynamics.ActiveReports.Line
  Private txtBUMON As DataDynamics.ActiveReports.TextBox
  Private txtUKEI As DataDynamics.ActiveReports.TextBox
  Private txtJAN_NM As DataDynamics.ActiveReports.TextBox
  Private txtLINE As DataDynamics.ActiveReports.TextBox
  Private txtHINBAN As DataDynamics.ActiveReports.TextBox
  Private txtJAN As DataDynamics.ActiveReports.TextBox
  Private txtKOSU As DataDynamics.ActiveReports.TextBox
  Private Line64 As DataDynamics.ActiveReports.Line
  Private Line65 As DataDynamics.ActiveReports.Line
  Private Line66 As DataDynamics.ActiveReports.Line
  Private Line74 As DataDynamics.ActiveReports.Line
  Private Line76 As DataDynamics.ActiveReports.Line
  Private txtUKINS As DataDynamics.ActiveReports.TextBox
  Private txtDKINS As DataDynamics.ActiveReports.TextBox
  Private Line33 As DataDynamics.ActiveReports.Line
  Private txtDKIN As DataDynamics.ActiveReports.TextBox
  Private txtUKIN As DataDynamics.ActiveReports.TextBox
  Private txtUKEIS As DataDynamics.ActiveReports.TextBox
  Private txtOLD_UKINS As DataDynamics.ActiveReports.TextBox
  Private txtOLD_UKIN As DataDynamics.ActiveReports.TextBox
  Private Line70 As DataDynamics.ActiveReports.Line
  Private Line75 As DataDynamics.ActiveReports.Line
  Private Line71 As DataDynamics.ActiveReports.Line
  Private Line72 As DataDynamics.ActiveReports.Line
  Private txtRIYU As DataDynamics.ActiveReports.TextBox
  Private Line67 As DataDynamics.ActiveReports.Line
  Private Line16 As DataDynamics.ActiveReports.Line
  Private Line34 As DataDynamics.ActiveReports.Line
  Private Line10 As DataDynamics.ActiveReports.Line
  Private Line5 As DataDynamics.ActiveReports.Line
  Private Label7 As DataDynamics.ActiveReports.Label
  Private Label9 As DataDynamics.ActiveReports.Label
  Private txtTKOSU As DataDynamics.ActiveReports.TextBox
  Private Line6 As DataDynamics.ActiveReports.Line
  Private Line7 As DataDynamics.ActiveReports.Line
  Private Line12 As DataDynamics.ActiveReports.Line
  Private Line13 As DataDynamics.ActiveReports.Line
  Private Line15 As DataDynamics.ActiveReports.Line
  Private txtTUKEI As DataDynamics.ActiveReports.TextBox
  Private txtTUKEIS As DataDynamics.ActiveReports.TextBox
  Private Line36 As DataDynamics.ActiveReports.Line
  Private Label24 As DataDynamics.ActiveReports.Label
  Private Line11 As DataDynamics.ActiveReports.Line
  Private Line14 As DataDynamics.ActiveReports.Line
End Class

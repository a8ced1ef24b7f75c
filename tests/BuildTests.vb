''' <summary>
''' Builds frmMT0525 inside TestUI.Run and checks that its designer-made parts exist with the
''' expected types: the detail grid, the slip-number box, the F-key and header panels, and the store
''' and date boxes. It also checks that pnlKey sits directly in the form's own Controls.
''' </summary>
Public Class BuildTests

    <Fact>
    Public Sub MainFormHasItsDesignerParts()
        TestUI.Run(Sub()
                       Using frm As New frmMT0525()
                           Assert.IsType(Of GrapeCity.Win.ElTabelle.MultiRowSheet)(frm.mrsMEISAI)
                           Assert.IsType(Of NnsTextBox.NnsTextBox)(frm.txtDenp)
                           Assert.NotNull(frm.txtTenpo)
                           Assert.NotNull(frm.txtSDate)
                           Assert.IsType(Of cntFkeyPanel.cntFkeyPanel)(frm.CntFP)
                           Assert.IsType(Of cntHaedPanel.cntHeadPanel)(frm.CntHP)
                           Assert.Contains(frm.pnlKey, frm.Controls.Cast(Of Control))
                       End Using
                   End Sub)
    End Sub

End Class

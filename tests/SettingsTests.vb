''' <summary>
''' Changes the screen's field definitions through the settings dialog. It checks that the window
''' applies them at once, writes them to the settings XML and reads them back on the next start.
''' EditSettings queues its dialog handler first, because the dialog is modal and opens inside the
''' key call.
''' </summary>
Public Class SettingsTests

    ''' <summary>F17 (Shift+F5) with an answer that edits cells (item row, column, value) and registers.</summary>
    Private Shared Sub EditSettings(ByVal frm As frmMT0525, ByVal ParamArray objCells()() As Object)
        Answer(Sub(f)
                   Dim dgv As DataGridView = CType(f.Controls.Find("dgv項目", True)(0), DataGridView)
                   For Each objCell() As Object In objCells
                       ' The grid index is the item row number less 2.
                       dgv.Rows(CInt(objCell(0)) - 2).Cells(CInt(objCell(1))).Value = objCell(2)
                   Next
                   Press(f, "cmd登録")
               End Sub)
        ' Switching the function-key display to page 2 makes F5 act as F17.
        frm.CntFP.cntsubFP_Disp(2)
        frm.CntFP.cntFkey_Down_Chk(5)
    End Sub

    <Fact>
    Public Sub EditedDefinitionsAreSavedAndApplied()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = Start()
                       Assert.Equal(Format(Today, "yyyy/MM/dd"), frm.txtSDate.Text)
                       ' Setting column 6 of the date row to "0" leaves the date field empty, and
                       ' the slip-number caption changes. Both changes survive closing and
                       ' reopening the window.
                       EditSettings(frm, {KeyCtrl.適用日, 6, "0"}, {KeyCtrl.伝票番号, 0, "伝票No:"})
                       Assert.Equal("", frm.txtSDate.Text)
                       Assert.Equal("伝票No:", frm.lblDenp.Text)
                       Dim strXml As String = IO.File.ReadAllText(IO.Path.Combine(BinPath, "INI", "MT0525_売価変更_売価在庫評価_入力.xml"))
                       Assert.Contains("適用日:,0001,0001,0007,0001,00000,       0,", strXml)
                       frm.Close()

                       frm = Start()
                       Assert.Equal("", frm.txtSDate.Text)
                       Assert.Equal("伝票No:", frm.lblDenp.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LevelZeroHidesTheField()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = Start()
                       ' Column 1 set to "0" hides both the rate field and its label.
                       EditSettings(frm, {KeyCtrl.値引率, 1, "0"})
                       Assert.False(frm.txt値引率.Visible)
                       Assert.False(frm.lbl値引率CD.Visible)
                   End Sub)
    End Sub

End Class

''' <summary>
''' Opens the main window after changing the shared settings object, then checks what start-up reads
''' from the database and the settings. The staff code and the system type are set before Start
''' because the window reads them while it loads.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub WindowOpensOnTheDatabaseSignedInAndF1WritesTheStaffBack()
        TestUI.Run(Sub()
                       gobjCommDB.Xml初期設定.Xml担当者 = "2"
                       Dim frm As frmMT0525 = Start()

                       Assert.Equal("2", frm.CntHP.mcntHP_NAME(8))
                       Assert.Equal("佐藤花子", frm.CntHP.mcntHP_NAME(9))
                       Assert.Equal("本店", frm.lblTenpoNM.Text)
                       Assert.Equal("佐藤花子", frm.lblTantoNM.Text)
                       Assert.Equal(2, frm.cboTenpo.Items.Count)
                       Assert.Equal("PRINTER1", frm.lblPrinter.Text)
                       Assert.True(frm.lblPrinter.Visible)
                       Assert.True(frm.CntFP.mcntFPintF_FUNC(17))
                       Assert.Equal("MT0525売価変更(売価在庫評価)入力", frm.Text)

                       ' F1 writes the staff level back into clsCommDB.xml and hides the window.
                       frm.CntFP.cntFkey_Down_Chk(1)
                       Dim strIni As String = IO.File.ReadAllText(IO.Path.Combine(BinPath, "INI", "clsCommDB.xml"))
                       Assert.Contains("<Xml担当Level>1</Xml担当Level>", strIni)
                       Assert.False(frm.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SystemType1HidesThePrinterAndTurnsSettingsOff()
        TestUI.Run(Sub()
                       ' System type 1 hides the printer label and its caption, and disables F17,
                       ' the key that opens the settings.
                       gobjCommDB.gintSYS_TYPE = 1
                       Dim frm As frmMT0525 = Start()

                       Assert.False(frm.lblPrinter.Visible)
                       Assert.False(frm.lblPrnTitle.Visible)
                       Assert.False(frm.CntFP.mcntFPintF_FUNC(17))
                   End Sub)
    End Sub

End Class

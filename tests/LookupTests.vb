''' <summary>
''' Tests the form's lookups: the store, staff, product and reason search dialogs, the calendar, the
''' store and staff combo boxes, and the F13 staff sign-in. Each test queues dialog replies as
''' Action(Of Form) from Pick or Password, or by button name. It does so before the key, click or
''' F-key that opens the dialog. It then checks the code boxes, name labels, grid cells or header
''' panel that the form filled from the choice.
''' </summary>
Public Class LookupTests

    ''' <summary>A search dialog answer: lists (searching first when asked), picks the row of the code and presses OK.</summary>
    Private Shared Function Pick(ByVal strCD As String, Optional ByVal blnSearch As Boolean = False) As Action(Of Form)
        Return Sub(f)
                   If blnSearch Then Press(f, "btnSearch")
                   Dim dgv As DataGridView = CType(f.Controls.Find("dgvList", True)(0), DataGridView)
                   ' First throws when no row's first cell holds strCD, which fails the test;
                   ' setting CurrentCell makes that row the current one before OK is pressed.
                   dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString = strCD).Cells(0)
                   Press(f, "btnOK")
               End Sub
    End Function

    ''' <summary>A password dialog answer: types the number and presses OK.</summary>
    Private Shared Function Password(ByVal strPass As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.Find("txtPass", True)(0).Text = strPass
                   Press(f, "btnOK")
               End Sub
    End Function

    Private Shared Sub Click(ByVal ctl As Control)
        ' Control.OnClick is protected and a Label has no PerformClick, so OnClick is invoked by
        ' reflection to raise Click as a mouse click would; DoEvents then lets the messages it
        ' queued run before the assertions.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub StoreSearchAndCombosFillTheStoreAndStaff()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = Start()
                       ' The reply is queued first; Home on txtTenpo opens the store search, and
                       ' picking code 2 fills both the code and the store name.
                       Answer(Pick("2"))
                       Key(frm.txtTenpo, Keys.Home)
                       Assert.Equal("2", frm.txtTenpo.Text)
                       Assert.Equal("駅前店", frm.lblTenpoNM.Text)

                       ' intWidth is the store combo's width before any pick. Both combos are
                       ' checked against it, so choosing an entry must resize neither, and the two
                       ' must share that width.
                       Dim intWidth As Integer = frm.cboTenpo.Width
                       PickFromList(frm.cboTenpo, 0)
                       Assert.Equal("1", frm.txtTenpo.Text)
                       Assert.Equal("本店", frm.lblTenpoNM.Text)
                       Assert.Equal(intWidth, frm.cboTenpo.Width)

                       ' Index 1 of the staff combo is staff 2.
                       PickFromList(frm.cboTanto, 1)
                       Assert.Equal("2", frm.txtTanto.Text)
                       Assert.Equal("佐藤花子", frm.lblTantoNM.Text)
                       Assert.Equal(intWidth, frm.cboTanto.Width)
                   End Sub)
    End Sub

    <Fact>
    Public Sub StaffSearchFromTheLabelFillsTheStaffAndCancelLeavesIt()
        TestUI.Run(Sub()
                       ' Default staff 2 is set before Start; the search opened by clicking the
                       ' staff code label then switches it to 1.
                       gobjCommDB.Xml初期設定.Xml担当者 = "2"
                       Dim frm As frmMT0525 = Start()
                       Answer(Pick("1"))
                       Click(frm.lblTantoCD)
                       Assert.Equal("1", frm.txtTanto.Text)
                       Assert.Equal("山田太郎", frm.lblTantoNM.Text)

                       ' Cancelling the same search leaves staff 1 in place.
                       Answer("btnCancel")
                       Click(frm.lblTantoCD)
                       Assert.Equal("1", frm.txtTanto.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CalendarPutsThePickedDateAndMovesToTheSlipNumber()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = Start()
                       frm.txtSDate.Focus()
                       ' The date box is emptied and Home opens the calendar; the picked day comes
                       ' back as yyyy/MM/dd and focus moves on to the slip number.
                       frm.txtSDate.Text = ""
                       Answer(Sub(f)
                                  CType(f.Controls.Find("calMonth", True)(0), MonthCalendar).SetDate(New Date(2027, 1, 5))
                                  Press(f, "btnOK")
                              End Sub)
                       Key(frm.txtSDate, Keys.Home)
                       Assert.Equal("2027/01/05", frm.txtSDate.Text)
                       Assert.Same(frm.txtDenp, frm.ActiveControl)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ProductAndReasonSearchesFillTheGrid()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = NewSlipTests.StartSlip(Format(Today.AddDays(1), "yyyy/MM/dd"))
                       ' Home on the grid opens the product search, which is asked to search
                       ' before 1002 is picked; the cursor then moves to UKINS_NEW and JAN_NM gets
                       ' the product name.
                       Answer(Pick("1002", True))
                       Key(frm.mrsMEISAI, Keys.Home)
                       Assert.Equal("UKINS_NEW", frm.mrsMEISAI.ActiveCellKey)
                       Assert.Equal("ハンドタオル", frm.mrsMEISAI(0, "JAN_NM").Value.ToString)

                       ' Enter is pressed from UKINS_NEW, Home opens the reason search, and after
                       ' picking 3 and pressing Enter the row's RIYU holds 3.
                       Key(frm.mrsMEISAI, Keys.Enter)
                       Answer(Pick("3"))
                       Key(frm.mrsMEISAI, Keys.Home)
                       Key(frm.mrsMEISAI, Keys.Enter)
                       Assert.Equal(3, CInt(frm.mrsMEISAI(0, "RIYU").Value))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SpecialtyStoreSearchShowsColourAndSize()
        TestUI.Run(Sub()
                       ' With SENMONTEN set to 1 the grid name is the product name, colour name
                       ' and size name joined by spaces. The expected text is therefore built the
                       ' same way from SYOHN and KBN_MST for store 1's row.
                       Exec("UPDATE KAISYA SET SENMONTEN = 1")
                       Dim frm As frmMT0525 = NewSlipTests.StartSlip(Format(Today.AddDays(1), "yyyy/MM/dd"))
                       Answer(Pick("1001", True))
                       Key(frm.mrsMEISAI, Keys.Home)
                       Dim strName As String = Exec("SELECT s.NM || ' ' || c.NM || ' ' || z.NM FROM SYOHN s, KBN_MST c, KBN_MST z WHERE s.TENPO = 1 AND s.CD = 1001 AND c.KBN = 8 AND c.CD = s.COLONO AND z.KBN = 6 AND z.CD = s.SIZENO").ToString
                       Assert.Equal(strName, frm.mrsMEISAI(0, "JAN_NM").Value.ToString)
                   End Sub)
    End Sub

    <Fact>
    Public Sub F13SignsInAnotherStaffOnlyWithTheirPassword()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = Start()
                       ' First attempt: staff 2 is picked and the wrong password 9999 is given.
                       ' The error, the third recorded message, is answered OK and the next dialog
                       ' is cancelled, so the header keeps 山田太郎.
                       Answer(Pick("2"))
                       Answer(Password("9999"))
                       Answer("OK")
                       Answer("btnCancel")
                       ' cntsubFP_Disp(2) shows the second F-key set, where key 1 acts as F13.
                       frm.CntFP.cntsubFP_Disp(2)
                       frm.CntFP.cntFkey_Down_Chk(1)
                       Assert.Equal("パスワードが違います。担当者入力できません", Messages(2))
                       Assert.Equal("山田太郎", frm.CntHP.mcntHP_NAME(9))

                       ' With password 1234 staff 2 signs in, and the header shows the code
                       ' zero-padded to five digits, followed by the name.
                       Answer(Pick("2"))
                       Answer(Password("1234"))
                       frm.CntFP.cntsubFP_Disp(2)
                       frm.CntFP.cntFkey_Down_Chk(1)
                       Assert.Equal("00002", frm.CntHP.mcntHP_NAME(8))
                       Assert.Equal("佐藤花子", frm.CntHP.mcntHP_NAME(9))
                   End Sub)
    End Sub

    <Fact>
    Public Sub StartWithoutAStaffAsksForOne()
        TestUI.Run(Sub()
                       ' 0 leaves no default staff, so the staff search opens during Start; its
                       ' reply must therefore be queued before Start is called.
                       gobjCommDB.Xml初期設定.Xml担当者 = "0"
                       Answer(Pick("1"))
                       Dim frm As frmMT0525 = Start()
                       Assert.Equal("山田太郎", frm.CntHP.mcntHP_NAME(9))
                   End Sub)
    End Sub

End Class

''' <summary>
''' Tests change mode (F7), delete mode (F8), the slip search and the slip password against table
''' BHNZAIHYO. Each test seeds dated slips with AddSlip and opens them through LoadSlip or the
''' search dialog. It then drives the form with keys and F-keys. Finally it checks the grid, the
''' labels and the F-key states, or counts the rows left in the table with Count. Dialog replies are
''' queued with Answer before the action that opens the dialog, so their order follows the order in
''' which the dialogs appear.
''' </summary>
Public Class ChangeDeleteTests

    ''' <summary>
    ''' Tomorrow is used because a slip dated today is shown read-only and cannot be changed or
    ''' deleted, as TodaysSlipIsReadOnlyAndAMissingSlipSaysSo checks; the yyyy/MM/dd form is what
    ''' the tests type into txtSDate.
    ''' </summary>
    Private Shared ReadOnly mstrTomorrow As String = Format(Today.AddDays(1), "yyyy/MM/dd")

    ''' <summary>A registered slip of three rows (1001, 1002, 1003) at store 1.</summary>
    Friend Shared Sub AddSlip(ByVal dteDate As Date, ByVal intDenp As Integer)
        ' The key prefix holds KAISYA 1, TENPO 1, S_DATE as a yyyyMMdd number and DENP, so each
        ' row below only supplies GYO onwards.
        Dim strKey As String = "1, 1, " & Format(dteDate, "yyyyMMdd") & ", " & intDenp & ", "
        ' Each SA column is the price change times KOSU; for row 1001, (972 - 1080) × 5 = -540 for
        ' SA_UKEIS and (900 - 1000) × 5 = -500 for SA_UKEI. The three SA_UKEIS values sum to
        ' -1,190, which the change test reads back from the total label.
        Exec("INSERT INTO BHNZAIHYO (KAISYA, TENPO, S_DATE, DENP, GYO, JAN, TANTO, RIYU, KOSU, DKIN, DKINS, OLD_UKIN, OLD_UKINS, UKIN, UKINS, SA_UKEI, SA_UKEIS) VALUES " &
             "(" & strKey & "1, 1001, 1, 1, 5, 600, 648, 1000, 1080, 900, 972, -500, -540), " &
             "(" & strKey & "2, 1002, 1, 2, 10, 300, 330, 500, 500, 450, 450, -500, -500), " &
             "(" & strKey & "3, 1003, 1, 3, 3, 200, 200, 300, 300, 250, 250, -150, -150)")
    End Sub

    ''' <summary>Starts, switches mode with the F-key and loads the slip with Enter on its number.</summary>
    Friend Shared Function LoadSlip(ByVal intFkey As Integer, ByVal strDate As String, ByVal strDenp As String) As frmMT0525
        Dim frm As frmMT0525 = Start()
        ' The F-key sets the mode before the slip is keyed: the tests below use 7 for change and 8
        ' for delete.
        frm.CntFP.cntFkey_Down_Chk(intFkey)
        Enter(frm, frm.txtSDate, strDate)
        ' Focus goes to txtDenp and its text is set directly, so the only key the form receives
        ' there is Return, on which the slip is expected to load.
        frm.txtDenp.Focus()
        frm.txtDenp.Text = strDenp
        Key(frm.txtDenp, Keys.Return)
        Return frm
    End Function

    Private Shared Function Count(ByVal strWhere As String) As Long
        ' strWhere is pasted into the SQL as it stands, so callers pass a ready condition such as
        ' "DENP = 50".
        Return CLng(Exec("SELECT COUNT(*) FROM BHNZAIHYO WHERE " & strWhere))
    End Function

    <Fact>
    Public Sub ChangedSlipHoldsExactlyTheNewRows()
        TestUI.Run(Sub()
                       AddSlip(Today.AddDays(1), 50)
                       Dim frm As frmMT0525 = LoadSlip(7, mstrTomorrow, "50")
                       ' Four rows: the three stored rows of slip 50 plus one more.
                       Assert.Equal(4, frm.mrsMEISAI.MaxMRows)
                       ' -1,190 is -540 + -500 + -150, the SA_UKEIS of the three seeded rows,
                       ' shown with a thousands separator.
                       Assert.Equal("-1,190", frm.lblTUKEIS.Text)

                       ' Row 1001's new tax-included price goes from 972 to 950, and after saving
                       ' that value is expected in UKINS.
                       frm.mrsMEISAI.ActiveCellKey = "UKINS_NEW"
                       frm.mrsMEISAI.ActiveCell.Text = "950"
                       ' The two Enters leave the cursor on the second row, so the Space on
                       ' chkDelete ticks JAN 1002, which the save must remove.
                       Key(frm.mrsMEISAI, Keys.Enter)
                       Key(frm.mrsMEISAI, Keys.Enter)
                       frm.mrsMEISAI.ActiveCellKey = "chkDelete"
                       Key(frm.mrsMEISAI, Keys.Space)
                       ' Two Downs reach the fourth row, where product 1004 is keyed with 486. 486
                       ' is 450 × 1.08, the same ratio as row 1001's 900 and 972, and the untaxed
                       ' 450 is expected in UKIN.
                       Key(frm.mrsMEISAI, Keys.Down)
                       Key(frm.mrsMEISAI, Keys.Down)
                       frm.mrsMEISAI.ActiveCellKey = "JAN"
                       NewSlipTests.KeyRow(frm, "1004", "486")

                       ' Yes is queued before F12 so the confirmation on saving is accepted.
                       ' Afterwards DENP 50 holds 1001, 1003 and 1004, hence three rows and none
                       ' for 1002.
                       Answer("Yes", "はい")
                       frm.CntFP.cntFkey_Down_Chk(12)
                       Assert.Equal(3L, Count("DENP = 50"))
                       Assert.Equal(0L, Count("JAN = 1002"))
                       Assert.Equal(950D, CDec(Exec("SELECT UKINS FROM BHNZAIHYO WHERE JAN = 1001")))
                       Assert.Equal(450D, CDec(Exec("SELECT UKIN FROM BHNZAIHYO WHERE JAN = 1004")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DeletedSlipIsGone()
        TestUI.Run(Sub()
                       AddSlip(Today.AddDays(1), 50)
                       Dim frm As frmMT0525 = LoadSlip(8, mstrTomorrow, "50")
                       ' Delete mode shows the slip read-only yet keeps F12 enabled, since F12 is
                       ' what removes it.
                       Assert.Equal(GrapeCity.Win.ElTabelle.EditType.ReadOnly, frm.mrsMEISAI.EditType)
                       Assert.True(frm.CntFP.mcntFPintF_FUNC(12))

                       Answer("Yes", "はい")
                       frm.CntFP.cntFkey_Down_Chk(12)
                       ' After the confirmation no row of DENP 50 remains in the table.
                       Assert.Equal(0L, Count("DENP = 50"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SlipSearchFindsAndLoadsTheSlip()
        TestUI.Run(Sub()
                       AddSlip(Today.AddDays(1), 50)
                       ' A second slip, dated a day later, lies in the table beside slip 50.
                       AddSlip(Today.AddDays(2), 51)
                       Dim frm As frmMT0525 = Start()
                       frm.CntFP.cntFkey_Down_Chk(7)
                       Enter(frm, frm.txtSDate, mstrTomorrow)

                       Dim intRows As Integer
                       ' The reply runs while the search form is open. Both store-range combos
                       ' take their first entry without changing width. The grid's row count is
                       ' captured in intRows and asserted only once the dialog has closed.
                       Answer(Sub(f)
                                  Dim cboFrom As ComboBox = CType(f.Controls.Find("cboTenpo_F", True)(0), ComboBox)
                                  Dim cboTo As ComboBox = CType(f.Controls.Find("cboTenpo_T", True)(0), ComboBox)
                                  Dim intWidth As Integer = cboFrom.Width
                                  PickFromList(cboFrom, 0)
                                  PickFromList(cboTo, 0)
                                  Assert.Equal(intWidth, cboFrom.Width)
                                  Assert.Equal(intWidth, cboTo.Width)
                                  Press(f, "cmd検索")
                                  Dim dgv As DataGridView = CType(f.Controls.Find("dgvSEL_DENP", True)(0), DataGridView)
                                  intRows = dgv.Rows.Count
                                  dgv.Rows(0).Selected = True
                                  Press(f, "cmd選択")
                              End Sub)
                       ' F11 opens the slip search that the queued reply answers; picking the
                       ' first row loads slip 50 with four grid rows, the first being JAN 1001.
                       frm.CntFP.cntFkey_Down_Chk(11)
                       Assert.Equal(3, intRows)
                       Assert.Equal("50", frm.txtDenp.Text)
                       Assert.Equal(4, frm.mrsMEISAI.MaxMRows)
                       Assert.Equal("1001", frm.mrsMEISAI(0, "JAN").Value.ToString)
                   End Sub)
    End Sub

    <Fact>
    Public Sub TodaysSlipIsReadOnlyAndAMissingSlipSaysSo()
        TestUI.Run(Sub()
                       AddSlip(Today, 60)
                       ' Opened in change mode, a slip dated today is read-only, shows the notice
                       ' that slips up to today cannot be changed, and has F12 and F10 disabled.
                       Dim frm As frmMT0525 = LoadSlip(7, Format(Today, "yyyy/MM/dd"), "60")
                       Assert.Equal(4, frm.mrsMEISAI.MaxMRows)
                       Assert.Equal(GrapeCity.Win.ElTabelle.EditType.ReadOnly, frm.mrsMEISAI.EditType)
                       Assert.Equal("※本日以前の伝票内容は変更できません。", frm.lbn変更削除不可.Text)
                       Assert.False(frm.CntFP.mcntFPintF_FUNC(12))
                       Assert.False(frm.CntFP.mcntFPintF_FUNC(10))

                       ' After F3, slip 61 does not exist: the first recorded message says so, the
                       ' queued OK answers it, and the grid is left with no rows.
                       frm.CntFP.cntFkey_Down_Chk(3)
                       Answer("OK")
                       frm.txtDenp.Text = "61"
                       Key(frm.txtDenp, Keys.Return)
                       Assert.StartsWith("この伝票はありません。", Messages(0))
                       Assert.Equal(0, frm.mrsMEISAI.MaxMRows)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SlipPasswordGuardsTheMode()
        TestUI.Run(Sub()
                       ' The slip-change password is read from the shared settings object, so it
                       ' is set before Start.
                       gobjCommDB.Xml初期設定.Xml伝票変更Pass = "123"
                       Dim frm As frmMT0525 = Start()
                       ' The first reply types a wrong password, presses OK and then Cancel. The
                       ' queued OK answers the mismatch message, which is the second recorded
                       ' message, and the mode label stays at new.
                       Answer(Sub(f)
                                  f.Controls.Find("txtPass", True)(0).Text = "999"
                                  Press(f, "btnOK")
                                  Press(f, "btnCancel")
                              End Sub)
                       Answer("OK")
                       frm.CntFP.cntFkey_Down_Chk(7)
                       Assert.Equal("パスワードが違います。", Messages(1))
                       Assert.Equal(gstr新規処理, frm.lbl処理区分.Text)

                       Answer(Sub(f)
                                  f.Controls.Find("txtPass", True)(0).Text = "123"
                                  Press(f, "btnOK")
                              End Sub)
                       ' With the right password the same F7 switches the mode label to change.
                       frm.CntFP.cntFkey_Down_Chk(7)
                       Assert.Equal(gstr変更処理, frm.lbl処理区分.Text)
                   End Sub)
    End Sub

End Class

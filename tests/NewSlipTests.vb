''' <summary>
''' Drives the slip-entry window through new slips, from keying the header and rows to registering
''' with F12 or pricing with F10, and checks grid values, totals, messages and the database
''' afterwards. StartSlip and KeyRow hold the keystroke sequences the Facts share. Each Fact runs
''' inside TestUI.Run, so it starts from reset data and settings. A modal dialog blocks the
''' keystroke that opens it, so every Answer is queued before the call that shows the dialog, and
''' the queued answers are used in order.
''' </summary>
Public Class NewSlipTests

    ''' <summary>
    ''' Computed once, when the class is first used, in the slash format the date field takes.
    ''' </summary>
    Private Shared ReadOnly mstrTomorrow As String = Format(Today.AddDays(1), "yyyy/MM/dd")

    ''' <summary>Keys the slip header, takes the next slip number with Enter and opens the grid.</summary>
    Friend Shared Function StartSlip(ByVal strDate As String, Optional ByVal strDenp As String = "") As frmMT0525
        Dim frm As frmMT0525 = Start()
        Enter(frm, frm.txt値引率, "10")
        Enter(frm, frm.txtSDate, strDate)
        frm.txtDenp.Focus()
        frm.txtDenp.Text = strDenp
        ' Return on the slip-number field runs the header checks and opens the grid. With strDenp
        ' empty, the program fills in the next number, which callers read back from txtDenp.
        Key(frm.txtDenp, Keys.Return)
        Return frm
    End Function

    ''' <summary>Keys a product row: code, new price and reason, each left with Enter.</summary>
    Friend Shared Sub KeyRow(ByVal frm As frmMT0525, ByVal strJAN As String, Optional ByVal strUKINS As String = Nothing, Optional ByVal strRIYU As String = "1")
        ' Each Enter moves the active cell to the next column. With no price given, the row stops
        ' after the code, so F10 can fill the price later and a rejected code never reaches the
        ' price cell.
        frm.mrsMEISAI.ActiveCell.Text = strJAN
        Key(frm.mrsMEISAI, Keys.Enter)
        If strUKINS Is Nothing Then Return
        frm.mrsMEISAI.ActiveCell.Text = strUKINS
        Key(frm.mrsMEISAI, Keys.Enter)
        frm.mrsMEISAI.ActiveCell.Text = strRIYU
        Key(frm.mrsMEISAI, Keys.Enter)
    End Sub

    <Fact>
    Public Sub SlipForTomorrowIsRegisteredWithItsComputedRows()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = StartSlip(mstrTomorrow)
                       Dim intDenp As Integer = CInt(frm.txtDenp.Text)
                       ' An asterisk in the row header marks the blank row that waits for input,
                       ' and the store combo is locked once the grid is open.
                       Assert.Equal("*", frm.mrsMEISAI.RowHeaders(0, 0, 0).Caption)
                       Assert.False(frm.txtTenpo.Enabled)

                       KeyRow(frm, "1001", "972")
                       KeyRow(frm, "1002", "450")
                       KeyRow(frm, "1003", "250")
                       ' The fourth row takes reason code 2 instead of the default 1. The grid
                       ' then holds four keyed rows plus a blank fifth, shown by the asterisk at
                       ' index 4.
                       KeyRow(frm, "1004", "486", "2")
                       Assert.Equal(5, frm.mrsMEISAI.MaxMRows)
                       Assert.Equal("*", frm.mrsMEISAI.RowHeaders(4, 0, 0).Caption)
                       Assert.Equal(900D, CDec(frm.mrsMEISAI(0, "UKIN_NEW").Value))
                       Assert.Equal(-540D, CDec(frm.mrsMEISAI(0, "UKEIS_NEW").Value))
                       Assert.Equal(450D, CDec(frm.mrsMEISAI(1, "UKIN_NEW").Value))
                       Assert.Equal(250D, CDec(frm.mrsMEISAI(2, "UKIN_NEW").Value))
                       Assert.Equal(450D, CDec(frm.mrsMEISAI(3, "UKIN_NEW").Value))

                       ' From the blank row at index 4, two Up presses land on index 2, the row
                       ' for 1003, and Space ticks its delete box. The totals then read 22 and
                       ' -1,418, and the negative difference shows in red.
                       Key(frm.mrsMEISAI, Keys.Up)
                       Key(frm.mrsMEISAI, Keys.Up)
                       frm.mrsMEISAI.ActiveCellKey = "chkDelete"
                       Key(frm.mrsMEISAI, Keys.Space)
                       Assert.Equal(1, CInt(frm.mrsMEISAI(2, "chkDelete").Value))
                       Assert.Equal("22", frm.lblTkosu.Text)
                       Assert.Equal("-1,418", frm.lblTUKEIS.Text)
                       Assert.Equal(Drawing.Color.Red, frm.lblTUKEIS.ForeColor)

                       ' F12 stores only three rows because the ticked row is skipped. With the
                       ' date set to tomorrow, the product master keeps 1080 and TEKIYO_FLAG stays
                       ' 0.
                       Answer("Yes", "はい")
                       frm.CntFP.cntFkey_Down_Chk(12)
                       Assert.Equal(3L, Exec("SELECT COUNT(*) FROM BHNZAIHYO WHERE DENP = " & intDenp))
                       Assert.Equal(0L, Exec("SELECT COUNT(*) FROM BHNZAIHYO WHERE JAN = 1003"))
                       Assert.Equal(900D, CDec(Exec("SELECT UKIN FROM BHNZAIHYO WHERE JAN = 1001")))
                       Assert.Equal(0, CInt(Exec("SELECT TEKIYO_FLAG FROM BHNZAIHYO WHERE JAN = 1001")))
                       Assert.Equal(1080D, CDec(Exec("SELECT UKINS FROM SYOHN WHERE TENPO = 1 AND CD = 1001")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub BlankDiscountRateTakesRowsAndDiscountsNothing()
        TestUI.Run(Sub()
                       Dim strIni As String = IO.Path.Combine(BinPath, "INI", "MT0525_売価変更_売価在庫評価_入力.xml")
                       ' Clears the rate's default in the settings copy before the window opens.
                       ' If the spacing in the search text stops matching, nothing is replaced and
                       ' the rate opens filled, so the next assertion fails.
                       IO.File.WriteAllText(strIni, IO.File.ReadAllText(strIni).Replace("00000,       0,値引率", "00000,        ,値引率"))
                       Dim frm As frmMT0525 = Start()
                       Assert.Equal("", frm.txt値引率.Text)
                       Enter(frm, frm.txtSDate, mstrTomorrow)
                       frm.txtDenp.Focus()
                       Key(frm.txtDenp, Keys.Return)

                       ' Only the code is keyed, so F10 fills the new price, and with no rate
                       ' product 1002 keeps 500.
                       KeyRow(frm, "1002")
                       Answer("Yes", "はい")
                       frm.CntFP.cntFkey_Down_Chk(10)
                       Assert.Equal(500D, CDec(frm.mrsMEISAI(0, "UKINS_NEW").Value))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DiscountAndTodaysSlipAppliedToTheProductMaster()
        TestUI.Run(Sub()
                       ' With rate 10, F10 takes 1080 less 10% to 972, and the second price to
                       ' 900. Because the date is today, F12 asks once and shows two OK dialogs.
                       ' It then writes the prices into store 1's master, leaves store 2 at 1080,
                       ' sets TEKIYO_FLAG and empties the grid.
                       Dim frm As frmMT0525 = StartSlip(Format(Today, "yyyy/MM/dd"))
                       KeyRow(frm, "1001")
                       Answer("Yes", "はい")
                       frm.CntFP.cntFkey_Down_Chk(10)
                       Assert.Equal(972D, CDec(frm.mrsMEISAI(0, "UKINS_NEW").Value))
                       Assert.Equal(900D, CDec(frm.mrsMEISAI(0, "UKIN_NEW").Value))

                       Answer("Yes", "はい")
                       Answer("OK")
                       Answer("OK")
                       frm.CntFP.cntFkey_Down_Chk(12)
                       Assert.Contains("売価変更適用が終了しました。", Messages)
                       Assert.Equal(972D, CDec(Exec("SELECT UKINS FROM SYOHN WHERE TENPO = 1 AND CD = 1001")))
                       Assert.Equal(900D, CDec(Exec("SELECT UKIN FROM SYOHN WHERE TENPO = 1 AND CD = 1001")))
                       Assert.Equal(1080D, CDec(Exec("SELECT UKINS FROM SYOHN WHERE TENPO = 2 AND CD = 1001")))
                       Assert.Equal(1, CInt(Exec("SELECT TEKIYO_FLAG FROM BHNZAIHYO WHERE JAN = 1001")))
                       Assert.Equal(0, frm.mrsMEISAI.MaxMRows)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RejectedProductCodesGiveTheirMessageAndFillNoRow()
        TestUI.Run(Sub()
                       Dim frm As frmMT0525 = StartSlip(mstrTomorrow)
                       ' Each code gets its OK answer before it is keyed: 1006 is outside price
                       ' changes, and 1005 and 9999 are unregistered. None of them fills a row, so
                       ' the grid keeps its single blank row.
                       For Each strJAN As String In {"1006", "1005", "9999"}
                           Answer("OK")
                           KeyRow(frm, strJAN)
                       Next
                       Assert.Equal({"売価変更の対象外の商品です", "商品 未登録", "商品 未登録"}, Messages)
                       Assert.Equal(1, frm.mrsMEISAI.MaxMRows)

                       frm.mrsMEISAI.ActiveCell.Text = "0"
                       KeyRow(frm, "1001", "1000")
                       Answer("OK")
                       ' Keying 1001 again in row 2 raises the duplicate-code message, which names
                       ' both rows, and the grid stays at two rows.
                       KeyRow(frm, "1001")
                       Assert.Equal("2行目と 1行目の商品コードが同じです", Messages.Last)
                       Assert.Equal(2, frm.mrsMEISAI.MaxMRows)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LaterPriceChangeOfTheProductAsksBeforeTheRowIsTaken()
        TestUI.Run(Sub()
                       ' A row for 1001 dated five days ahead, under slip 500, makes the program
                       ' warn when 1001 is keyed on an earlier slip. Answering No, then OK,
                       ' rejects the row, and Yes takes it.
                       Exec("INSERT INTO BHNZAIHYO (KAISYA, TENPO, S_DATE, DENP, GYO, JAN) VALUES (1, 1, " & Format(Today.AddDays(5), "yyyyMMdd") & ", 500, 1, 1001)")
                       Dim frm As frmMT0525 = StartSlip(mstrTomorrow)
                       Answer("No", "いいえ")
                       Answer("OK")
                       KeyRow(frm, "1001")
                       Assert.Contains("伝票番号：500", Messages(0))
                       Assert.Equal(1, frm.mrsMEISAI.MaxMRows)

                       Answer("Yes", "はい")
                       KeyRow(frm, "1001")
                       Assert.Equal(2, frm.mrsMEISAI.MaxMRows)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SlipKeysAreCheckedBeforeTheGridOpens()
        TestUI.Run(Sub()
                       ' Slip 77 already exists for tomorrow, so Return on the slip number stops
                       ' with a message and the grid stays closed. Staff 99 is not registered,
                       ' which is caught when slip 78 is entered.
                       Exec("INSERT INTO BHNZAIHYO (KAISYA, TENPO, S_DATE, DENP, GYO, JAN) VALUES (1, 1, " & Format(Today.AddDays(1), "yyyyMMdd") & ", 77, 1, 1001)")
                       Answer("OK")
                       Dim frm As frmMT0525 = StartSlip(mstrTomorrow, "77")
                       Assert.Equal("既にこの伝票はあります。 処理を中止します。", Messages(0))
                       Assert.Equal(0, frm.mrsMEISAI.MaxMRows)

                       Enter(frm, frm.txtTanto, "99")
                       Answer("OK")
                       frm.txtDenp.Text = "78"
                       Key(frm.txtDenp, Keys.Return)
                       Assert.Equal("担当者番号の登録がありません", Messages(1))
                       Assert.Equal(0, frm.mrsMEISAI.MaxMRows)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RoundingCodesRoundDownHalfUpAndUp()
        ' The third argument picks the rounding and the second the number of decimals. Code 0
        ' truncates 149.7 to 149. Code 1 rounds half up, with -149.5 going to -150 and 12.345 to
        ' 12.35. Code 2 rounds 149.2 up to 150.
        Assert.Equal(149D, fncRound(149.7D, 0, 0))
        Assert.Equal(150D, fncRound(149.5D, 0, 1))
        Assert.Equal(149D, fncRound(149.4D, 0, 1))
        Assert.Equal(150D, fncRound(149.2D, 0, 2))
        Assert.Equal(-150D, fncRound(-149.5D, 0, 1))
        Assert.Equal(12.35D, fncRound(12.345D, 2, 1))
    End Sub

End Class

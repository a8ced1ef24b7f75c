''' <summary>
''' Prints a loaded slip with F9 and checks, page by page, the text the printer writes to a file.
''' Print clears the file first so only the new output is read, then splits it on form feeds so that
''' each array element is one page. Slips come from ChangeDeleteTests, which adds and loads them.
''' </summary>
Public Class PrintTests

    Private Shared ReadOnly mstrFile As String = IO.Path.Combine(BinPath, "PRINT", "PRINTER1.txt")

    ''' <summary>F9 on the loaded slip; the printed pages.</summary>
    Private Shared Function Print(ByVal frm As frmMT0525) As String()
        ' Deleting first keeps an earlier run's pages out of the result. If a print writes
        ' nothing, ReadAllText throws.
        If IO.File.Exists(mstrFile) Then IO.File.Delete(mstrFile)
        frm.CntFP.cntFkey_Down_Chk(9)
        Return IO.File.ReadAllText(mstrFile).Split({vbFormFeed}, StringSplitOptions.None)
    End Function

    <Fact>
    Public Sub ShownSlipPrintsOnOnePageWithItsTotals()
        TestUI.Run(Sub()
                       ChangeDeleteTests.AddSlip(Today.AddDays(1), 50)
                       Dim frm As frmMT0525 = Start()
                       Answer("OK")
                       ' With no slip shown, F9 only answers with a message.
                       frm.CntFP.cntFkey_Down_Chk(9)
                       Assert.Equal("印刷する伝票データを検索、選択し、 表示してから行います。", Messages(0))

                       frm = ChangeDeleteTests.LoadSlip(7, Format(Today.AddDays(1), "yyyy/MM/dd"), "50")
                       Dim strPages() As String = Print(frm)
                       Assert.Single(strPages)
                       Assert.Contains("1  本店  担当者コード : 担当者名  1  山田太郎  適用日  " & Format(Today.AddDays(1), "yyyy/MM/dd") & "  伝票番号  50", strPages(0))
                       Assert.Contains("1  1001  緑茶ペットボトル  H-1001  10  1  648  600  1,080  1,000  972  900  5  -540  -500", strPages(0))
                       Assert.Contains("合計  数量  18  差額  -1,190  -1,150", strPages(0))
                       ' A single page carries no page marker. After printing, the status message
                       ' and the progress bar are reset.
                       Assert.DoesNotContain("頁", strPages(0))
                       Assert.Equal("", frm.CntFP.mcntFPstrMsg)
                       Assert.Equal(0, frm.CntFP.mcntFPintPbar(0))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ThirteenRowsPrintOnTwoNumberedPages()
        TestUI.Run(Sub()
                       ' Thirteen rows, products 2001 to 2013, with line numbers 1 to 13 and
                       ' quantity 1 each.
                       Exec("INSERT INTO BHNZAIHYO (KAISYA, TENPO, S_DATE, DENP, GYO, JAN, KOSU) SELECT 1, 1, " & Format(Today.AddDays(1), "yyyyMMdd") & ", 70, n - 2000, n, 1 FROM generate_series(2001, 2013) n")
                       Dim frm As frmMT0525 = ChangeDeleteTests.LoadSlip(7, Format(Today.AddDays(1), "yyyy/MM/dd"), "70")
                       Dim strPages() As String = Print(frm)
                       ' A page holds twelve rows, so row 13 goes to page two. Each page is
                       ' numbered, and the totals appear on the last page.
                       Assert.Equal(2, strPages.Length)
                       Assert.Contains(vbLf & "12  2012  ", strPages(0))
                       Assert.DoesNotContain("2013", strPages(0))
                       Assert.Contains("1  頁", strPages(0))
                       Assert.Contains(vbLf & "13  2013  ", strPages(1))
                       Assert.Contains("2  頁", strPages(1))
                       Assert.Contains("合計  数量", strPages(1))
                   End Sub)
    End Sub

End Class

''' <summary>
''' 売価変更(売価在庫評価)入力 共通モジュール: 画面とクラスが共有する宣言と処理
''' </summary>
Public Module modMT0525

    '----- 処理モード・キー項目
    Public Enum 処理Mode
        新規
        変更
        削除
    End Enum

    ''' <summary>mctrlKey と gudt項目Data のインデックス</summary>
    Public Enum KeyCtrl
        店舗 = 3
        担当者 = 4
        値引率 = 5
        適用日 = 6
        伝票番号 = 7
    End Enum

    '----- 項目定義(画面定義XMLの1項目)
    Public Structure 項目
        ''' <summary>
        ''' Item 1's strName is read by fncPrint as the printer name; items 2 to 7 are the ones
        ''' frmMT0525_設定 edits and writes back.
        ''' </summary>
        Dim strName As String       '名称
        Dim intLevel As Integer     '使用レベル 0:非表示
        Dim intInit As Integer      '初期クリア
        Dim intIndex As Integer     '入力順
        Dim intTabStop As Integer   'カーソル移動
        Dim intFocus As Integer     'カーソル位置
        Dim strNewSet As String     'クリア値
        Dim strMemo1 As String      '入力時備考１
        Dim strMemo2 As String      '入力時備考２
    End Structure

    '----- 明細の商品情報(表示用)
    Public Structure IniValue
        ''' <summary>
        ''' One entry per detail row: gudtIniValue(5) and gudtMeisai(5) each have six entries,
        ''' indices 0 to 5.
        ''' </summary>
        Dim strJAN_NM As String
        Dim strHINBAN As String
        Dim intBUMON As Integer
        Dim decKOSU As Decimal
        Dim decDKIN As Decimal
        Dim decDKINS As Decimal
        Dim decUKIN As Decimal
        Dim decUKINS As Decimal
        Dim intURITAX As Integer
    End Structure

    Public Structure MasterName
        Dim XmlTENPO As String
        Dim XmlBUMON As String
        Dim XmlRIYU As String
        Dim XmlSYOHN As String
        Dim XmlHINBAN As String
        Dim XmlTANTO As String
        Dim strTENPO As String
        Dim strTANTO As String
    End Structure

    Public Structure 伝票検索
        Dim intTENPO As Integer
        Dim intSDATE As Integer
        Dim intDENP As Integer
    End Structure

    Public Structure Goukei
        Dim decTKOSU As Decimal
        Dim intITAK As Integer
        Dim decSKEI As Decimal
        Dim lngTEGATA As Long
        Dim intTEDATE As Integer
        Dim decTESURYO As Decimal
        Dim lngZAN As Long
    End Structure

    '----- マスタ検索コード
    Public Const MST_担当者 As Integer = 0
    Public Const MST_店舗 As Integer = 1
    Public Const MST_所属部門 As Integer = 2

    '----- 税区分
    Public Const TAX_KUBN_MUZEI As Integer = 0      '免税
    Public Const TAX_KUBN_UTIZEI As Integer = 1     '内税
    Public Const TAX_KUBN_SOTOZEI As Integer = 2    '外税
    Public Const DATA_SYOHN_KUBN_3 As Integer = 3   '売価変更対象外部門

    '----- プログラム情報
    Public gstrAPL_PATH As String
    Public gstrPGMID As String = "MT0525"
    Public gstrName As String = "売価変更(売価在庫評価)入力"
    Public gstrVER As String
    Public gstrMsgTitle As String = "MT0525 売価変更入力"

    '----- 端末設定
    Public gintIni会社 As Integer
    ''' <summary>
    ''' Filled by fncStartMain from gobjCommDB.Xml初期設定 through fncCheck_CInt, so a missing or
    ''' non-numeric setting becomes 0; glngIni担当者 is a Long but is still limited to the Integer
    ''' range by that function.
    ''' </summary>
    Public gintIni店舗 As Integer
    Public gintIni端末 As Integer
    Public glngIni担当者 As Long
    Public gintIni担当Level As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gblnIni実行chk As Boolean
    Public gstrIniCSV_WRITE_PATHLast As String

    '----- 会社の運用ルール
    Public gint端数処理 As Integer
    ''' <summary>
    ''' Filled by fncInitDB from the KAISYA row of gintIni会社; until then they are 0 or False.
    ''' </summary>
    Public gintRound売価 As Integer
    Public gint値引端数処理 As Integer
    ''' <summary>
    ''' The three Boolean rules are True only when their column is exactly 1.
    ''' </summary>
    Public gblnSenmonten As Boolean
    Public gblnColorNameType As Boolean
    Public gblnSizeNameType As Boolean
    Public gintSyohnTenpoLock As Integer

    '----- 画面の状態
    Public genmMode As 処理Mode
    ''' <summary>
    ''' Upper bounds are inclusive, so gudt項目Data has eight entries, 0 to 7.
    ''' </summary>
    Public gudt項目Data(7) As 項目
    Public gudtMeisai(5) As clsBHNZAIHYO.ClsBHNZAIHYO.Data_M
    Public gudtIniValue(5) As IniValue
    Public gudtMasterName As MasterName
    Public gudt伝票検索 As 伝票検索
    Public gudtGoukei As Goukei
    Public gintReadMax As Integer
    Public gblnFlgGuidMsg残す As Boolean

    '----- マスタ(CD, NM)
    Public gdtbTENPO As DataTable
    Public gdtbTANTO As DataTable
    ''' <summary>
    ''' Also carries TAXRITU, which fncGet税抜額 reads; it stays Nothing until subMF_Index_Get_Bumon
    ''' has run.
    ''' </summary>
    Public gdtbBUMON As DataTable
    Public gdtbCOLOR As DataTable
    Public gdtbSIZE As DataTable

    '----- DB・データクラス・ダイアログ
    Public gobjCommDB As clsCommDB.mclsCommDB
    ''' <summary>
    ''' fncStartMain gives these four objects the connection and the object of gobjCommDB, so it
    ''' must run before they query.
    ''' </summary>
    Public gobjBHNZAIHYO As New clsBHNZAIHYO.ClsBHNZAIHYO
    Public gobjSYOHN As New clsSYOHN.mclsSYOHN
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjSITZ As New clsSITZ.ClsSITZ
    Public gobj共通4Out5in As New cls共通4Out5in
    ''' <summary>
    ''' The three dialogs stay Nothing until fncStartMain creates them.
    ''' </summary>
    Public gobjPassWord As FrmPassWard.frmPassW
    Public gFrmMs_Get As frmMs_Get.mFrmMs_Get
    Public mFrmMCalender As frmMCalender.mFrmMCalender

    '----- 画面色・処理区分表示
    Public gcolB新規 As Color = Color.FromArgb(192, 255, 192)
    Public gcolF新規 As Color = Color.DarkGreen
    Public gcolB変更 As Color = Color.FromArgb(255, 255, 192)
    Public gcolF変更 As Color = Color.DarkBlue
    Public gcolB削除 As Color = Color.FromArgb(255, 192, 192)
    Public gcolF削除 As Color = Color.Red
    Public gcolB印字 As Color = Color.LightSkyBlue
    Public gcolF印字 As Color = Color.Black
    Public gcolBフリー As Color = Color.LightGray
    Public gcolFフリー As Color = Color.Black
    Public gstr新規処理 As String = "新規処理"
    Public gstr変更処理 As String = "変更処理"
    Public gstr削除処理 As String = "削除処理"

    '----- メッセージ
    Public gstrMsg店舗未登録 As String = "店舗 未登録"
    Public gstrMsg担当者未登録 As String = "担当者 未登録"
    Public gstrMsg部門未登録 As String = "部門 未登録"
    Public gstrMsg部門扱い As String = "部門扱い"
    Public gstrMsg理由未登録 As String = "理由 未登録"
    Public gstrMsg商品未登録 As String = "商品 未登録"
    Public gstrMsg品番未登録 As String = "品番 未登録"
    Public gstrMsg対象外商品 As String = "売価変更の対象外の商品です"
    Public gstrMsg税区分不正 As String = "税区分が正しくありません"

    ''' <summary>端数処理(0:切捨て 1:四捨五入 2:切上げ)を行うクラス</summary>
    Public Class cls共通4Out5in
        ''' <summary>
        ''' Set mdecInData, mintInType and mintInKETA, call sub4Out5In, then read mdecOutData; for
        ''' example, 12.345 with type 1 and KETA 2 gives 12.35.
        ''' </summary>
        Public mdecInData As Decimal
        Public mintInType As Integer
        Public mintInKETA As Integer
        Public mdecOutData As Decimal

        Public Sub sub4Out5In()
            mdecOutData = fncRound(mdecInData, mintInKETA, mintInType)
        End Sub
    End Class

    ''' <summary>
    ''' 起動処理: プログラム情報、端末設定を取得し、データクラスとダイアログをDBに接続する
    ''' </summary>
    Public Function fncStartMain() As Boolean
        ' gobjCommDB must already be assigned because it is read first; if it is Nothing, the
        ' exception lands in the Catch, which shows a message and returns False, as it does for an
        ' overflowing setting.
        Try
            gstrAPL_PATH = System.IO.Path.GetDirectoryName(GetType(modMT0525).Assembly.Location)

            With gobjCommDB.Xml初期設定
                gintIni会社 = fncCheck_CInt(.Xml会社)
                gintIni店舗 = fncCheck_CInt(.Xml店舗)
                gintIni端末 = fncCheck_CInt(.Xml端末)
                glngIni担当者 = fncCheck_CInt(.Xml担当者)
                gintIni担当Level = fncCheck_CInt(.Xml担当Level)
                gintIni処理店舗 = fncCheck_CInt(.Xml処理店舗)
                gintIni伝票変更Pass = fncCheck_CInt(.Xml伝票変更Pass)
                gintIni伝票削除Pass = fncCheck_CInt(.Xml伝票削除Pass)
                gblnIni実行chk = (fncCheck_CInt(.Xml実行chk) <> 0)
                gstrIniCSV_WRITE_PATHLast = .XmlCSV_WRITE_PATHLast
            End With

            ' All four data classes share one connection; it is opened not here but by fncInitDB,
            ' which must run after this function because it queries with gintIni会社.
            gobjBHNZAIHYO.mcnnMate = gobjCommDB.mcnnMate
            gobjBHNZAIHYO.mobjcommDB = gobjCommDB
            gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
            gobjSYOHN.mobjcommDB = gobjCommDB
            gobjBumon.mcnnMate = gobjCommDB.mcnnMate
            gobjBumon.mobjcommDB = gobjCommDB
            gobjTanto.mcnnMate = gobjCommDB.mcnnMate
            gobjTanto.mobjcommDB = gobjCommDB

            gobjPassWord = New FrmPassWard.frmPassW
            gFrmMs_Get = New frmMs_Get.mFrmMs_Get
            gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
            mFrmMCalender = New frmMCalender.mFrmMCalender
        Catch ex As Exception
            MessageBox.Show("起動処理でエラーが発生しました" & vbCrLf & ex.Message, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' DB初期化: 接続を開き、会社の運用ルールを取得する
    ''' </summary>
    ''' <returns>"" 正常、それ以外はエラーメッセージ</returns>
    Public Function fncInitDB() As String
        Try
            ' The connection is opened only from Closed; any other state is left as it is.
            If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then gobjCommDB.mcnnMate.Open()

            Using cmd As New Npgsql.NpgsqlCommand("SELECT HASU_SYORI, ROUND_BAIKA, NEBIKI_HASU, SENMONTEN, COLOR_NAME_TYPE, SIZE_NAME_TYPE, SYOHN_TENPO_LOCK FROM KAISYA WHERE CD = @CD", gobjCommDB.mcnnMate)
                cmd.Parameters.AddWithValue("CD", gintIni会社)
                Using dr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
                    ' Returning inside the Using blocks still disposes the reader and the command;
                    ' a missing company row gives a message that names the code.
                    If Not dr.Read() Then Return "会社マスタの登録がありません (会社:" & gintIni会社.ToString & ")"
                    ' A NULL in any of these columns makes CInt throw, and the Catch then returns
                    ' the connection message even though the query ran.
                    gint端数処理 = CInt(dr("HASU_SYORI"))
                    gintRound売価 = CInt(dr("ROUND_BAIKA"))
                    gint値引端数処理 = CInt(dr("NEBIKI_HASU"))
                    gblnSenmonten = (CInt(dr("SENMONTEN")) = 1)
                    gblnColorNameType = (CInt(dr("COLOR_NAME_TYPE")) = 1)
                    gblnSizeNameType = (CInt(dr("SIZE_NAME_TYPE")) = 1)
                    gintSyohnTenpoLock = CInt(dr("SYOHN_TENPO_LOCK"))
                End Using
            End Using
        Catch ex As Exception
            Return "データベースに接続できません" & vbCrLf & ex.Message
        End Try

        Return ""
    End Function

    ''' <summary>
    ''' マスタを CD, NM のテーブルに行順で読み込み、コンボが指定されればその一覧も作る
    ''' </summary>
    Private Function fncGetMasterTable(ByVal strSQL As String, ByVal intKBN As Integer, ByVal cbo As ComboBox) As DataTable
        Dim dtb As New DataTable

        ' There is no Try here, so query errors reach the caller of the subMF_Index_Get_ routine;
        ' KAISYA and KBN are bound on every call, and the fixed queries pass KBN as 0 without
        ' using it.
        Using cmd As New Npgsql.NpgsqlCommand(strSQL, gobjCommDB.mcnnMate)
            cmd.Parameters.AddWithValue("KAISYA", gintIni会社)
            cmd.Parameters.AddWithValue("KBN", intKBN)
            Using da As New Npgsql.NpgsqlDataAdapter(cmd)
                da.Fill(dtb)
            End Using
        End Using

        If cbo IsNot Nothing Then
            cbo.Items.Clear()
            For Each row As DataRow In dtb.Rows
                ' Items follow the table's row order, so a combo index equals the row index; CD 12
                ' with NM 本店 shows as three spaces, 12, a space and 本店, and a code longer than
                ' five digits is not cut.
                cbo.Items.Add(row("CD").ToString.PadLeft(5) & " " & row("NM").ToString)
            Next
        End If

        Return dtb
    End Function

    Public Sub subMF_Index_Get_Tenpo(ByVal cbo As ComboBox)
        gdtbTENPO = fncGetMasterTable("SELECT CD, NM FROM TENPO WHERE KAISYA = @KAISYA ORDER BY CD", 0, cbo)
    End Sub

    Public Sub subMF_Index_Get_Tanto(ByVal cbo As ComboBox)
        gdtbTANTO = fncGetMasterTable("SELECT CD, NM FROM TANTO WHERE KAISYA = @KAISYA ORDER BY CD", 0, cbo)
    End Sub

    Public Sub subMF_Index_Get_Bumon(ByVal cbo As ComboBox)
        gdtbBUMON = fncGetMasterTable("SELECT CD, NM, TAXRITU FROM BUMON WHERE KAISYA = @KAISYA ORDER BY CD", 0, cbo)
    End Sub

    ''' <summary>共通区分マスタ(13)の区分 intKBN を読み込む (6:サイズ 8:カラー 39:理由)</summary>
    Public Sub subMF_Index_Get_その他名(ByRef dtb As DataTable, ByVal intKBN As Integer, ByVal cbo As ComboBox)
        ' ByRef lets the caller's own variable, such as gdtbCOLOR or gdtbSIZE, receive the new
        ' table.
        dtb = fncGetMasterTable("SELECT CD, NM FROM KBN_MST WHERE KAISYA = @KAISYA AND KBN = @KBN ORDER BY CD", intKBN, cbo)
    End Sub

    ''' <summary>CD, NM テーブルからコードの名称を返す。なければ "未登録"</summary>
    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        If dtb Is Nothing Then Return "未登録"

        ' Val reads the leading number, so "0012" and "12abc" both look up code 12, and text with
        ' no number looks up 0; the first row with that code wins.
        Dim lngCD As Long = CLng(Val(objCD))
        For Each row As DataRow In dtb.Rows
            If CLng(row("CD")) = lngCD Then Return row("NM").ToString
        Next

        Return "未登録"
    End Function

    ''' <summary>"/" と "," を除いた数値。空白や数値でなければ 0</summary>
    Public Function fncCheck_CInt(ByVal strData As String) As Integer
        ' Slashes and commas are removed first, so "1,234" gives 1234 and yyyy/MM/dd text becomes
        ' a yyyyMMdd number, which subShowCalendar relies on.
        Dim strWork As String = (strData & "").Replace("/", "").Replace(",", "")

        ' IsNumeric also passes decimals, which CInt rounds to even ("2.5" gives 2), and a number
        ' beyond the Integer range makes CInt throw.
        If strWork.Trim = "" OrElse Not IsNumeric(strWork) Then Return 0

        Return CInt(strWork)
    End Function

    ''' <summary>商品コードが数字だけかをチェックする</summary>
    Public Function fncCheckJAN_Tool(ByVal strJAN As String, ByVal blnCancel As Boolean) As Boolean
        ' Empty text fails; blnCancel only suppresses the message and does not change the result.
        If strJAN <> "" AndAlso System.Text.RegularExpressions.Regex.IsMatch(strJAN, "^[0-9]+$") Then Return True

        If Not blnCancel Then
            MessageBox.Show(gudtMasterName.XmlSYOHN & "コードは数字で入力して下さい", gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return False
    End Function

    ''' <summary>
    ''' 端数処理: decValue を intKETA 桁に intType (0:切捨て 1:四捨五入 2:切上げ) で丸める。負数は絶対値で丸める
    ''' </summary>
    Public Function fncRound(ByVal decValue As Decimal, ByVal intKETA As Integer, ByVal intType As Integer) As Decimal
        ' The scale comes from a Double power; a negative intKETA rounds to the left of the point,
        ' so KETA -1 gives a scale of 0.1 and rounds to tens.
        Dim decScale As Decimal = CDec(10 ^ intKETA)
        Dim decWork As Decimal = Math.Abs(decValue) * decScale

        Select Case intType
            ' Example -123.45 with KETA 1: 1234.5 is floored to 1234, or ceiled or rounded half up
            ' to 1235, and then the sign is restored, giving -123.4 or -123.5; so type 0 moves
            ' toward zero, and any type other than 0 or 2 rounds halves away from zero.
            Case 0
                decWork = Math.Floor(decWork)
            Case 2
                decWork = Math.Ceiling(decWork)
            Case Else
                decWork = Math.Floor(decWork + 0.5D)
        End Select

        Return Math.Sign(decValue) * decWork / decScale
    End Function

    ''' <summary>税込額から部門の税率で税抜額を求め、円未満を intHASU で丸める</summary>
    Public Function fncGet税抜額(ByVal decKINS As Decimal, ByVal intHASU As Integer, ByVal intBUMON As Integer) As Decimal
        Dim decRitu As Decimal = 0

        If gdtbBUMON IsNot Nothing Then
            ' The Select filter takes the code as text; with no table or no matching row the rate
            ' stays 0 and only the rounding is applied, and if several rows match, the last one
            ' wins.
            For Each row As DataRow In gdtbBUMON.Select("CD = " & intBUMON.ToString)
                decRitu = CDec(row("TAXRITU"))
            Next
        End If

        ' Example: 1100 at rate 10 gives exactly 1000; 1000 at rate 10 gives 909.09..., which
        ' becomes 909 for type 0 or 1 and 910 for type 2.
        Return fncRound(decKINS * 100 / (100 + decRitu), 0, intHASU)
    End Function

    ''' <summary>システムが知っていれば指定のプリンター、なければ通常使うプリンター、それもなければ指定の名前</summary>
    Public Function fncCheckPrinter(ByVal strPrinter As String) As String
        For Each strName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ' Only an exact match in the installed list returns the requested name.
            If strName = strPrinter Then Return strPrinter
        Next

        ' A new PrinterSettings names the default printer; the requested name is returned only
        ' when there is no default.
        Dim strDefault As String = New System.Drawing.Printing.PrinterSettings().PrinterName
        If strDefault <> "" Then Return strDefault

        Return strPrinter
    End Function

    ''' <summary>表示中の伝票を rptSITZ で画面定義のプリンターに印刷する</summary>
    Public Function fncPrint(ByVal CntFP As cntFkeyPanel.cntFkeyPanel) As Boolean
        CntFP.mcntFPstrMsg = " 印刷中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(5)
        CntFP.mcntFPintPbar(0) = 10
        CntFP.cntsubFP_Disp(6)

        ' Run must come before Print because it builds the pages that Print outputs; the only
        ' return is True, and an exception from the report propagates to the caller.
        Dim rpt As New rptSITZ
        rpt.Run()
        CntFP.mcntFPintPbar(0) = 60
        CntFP.cntsubFP_Disp(6)

        ' The printer is item 1's strName, trimmed; an item name that is Nothing throws here.
        rpt.Document.Printer.PrinterName = fncCheckPrinter(gudt項目Data(1).strName.Trim)
        rpt.Document.Print(False, False)
        CntFP.mcntFPintPbar(0) = 100
        CntFP.cntsubFP_Disp(6)

        Return True
    End Function

    ''' <summary>カレンダーを表示し、選択された日付を yyyy/MM/dd でコントロールにセットする</summary>
    Public Sub subShowCalendar(ByVal ctrl As Control)
        Dim dteDate As Date

        ' The text goes through fncCheck_CInt, so slashes are dropped before it is parsed as
        ' yyyyMMdd with the current culture; empty or unparsable text falls back to today.
        If Not Date.TryParseExact(fncCheck_CInt(ctrl.Text).ToString, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dteDate) Then
            dteDate = Today
        End If

        With mFrmMCalender
            .mdteInDate = dteDate
            .ShowDialog()
            ' The control changes only when the calendar reports a choice; otherwise its text
            ' stays as it was.
            If .mblnOutFlag Then ctrl.Text = Format(.mdteOutDate, "yyyy/MM/dd")
        End With
    End Sub

End Module

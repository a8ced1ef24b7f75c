' Feeds an unbound ActiveReports report row by row from shared global arrays, and prints a header
' taken from gobjBHNZAIHYO and gudtMasterName. DataInitialize runs first: it fills the header,
' registers the fields, keys four group headers on DENP and sets up the page counters. FetchData
' then supplies rows 1 to mintDitailMax until it signals EOF. Detail_Format and
' GroupHeader5_AfterPrint share two counters. These cap each page at 12 detail rows and restart
' the printed row number for each DENP.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Partial Public Class rptSITZ

    '---------------------------------
    ' メンバー定数／変数定義
    '---------------------------------
    Private mintI As Integer = 0                     'ループカウンタ
    ''' <summary>
    ''' Inclusive upper index for FetchData, copied from mintM_Raed_Max. Because reading starts at
    ''' index 1, a value of 0 ends the report before any row is produced.
    ''' </summary>
    Private mintDitailMax As Integer = 0             '明細件数
    ''' <summary>
    ''' Detail rows placed on the current page so far. Detail_Format forces a page break when this
    ''' reaches 12.
    ''' </summary>
    Private mintLineCnt As Integer = 0               'ラインカウンタ
    ''' <summary>
    ''' Running row number within the current DENP, printed in txtLINE. It is not reset by the
    ''' 12-row page breaks.
    ''' </summary>
    Private mintLineGyo As Integer = 0               'ライン行カウンタ
    '==========================================================================================
    '処 理 名：帳票イベント(データ初期化)
    '関 数 名：rptMT0525_DataInitialize
    '機能説明：帳票のデータ初期化時に発生するイベント時の処理
    '　　　　：　ヘッダ項目、データフィールド、グループ及びページ集計を設定する
    '　　　　：
    '返    値：なし
    '
    '引    数：sender : イベントを発生させたオブジェクト
    '　　　　：e      : イベントハンドラのデータを含む変数
    'コーディング履歴：2008/07/17　初版作成
    '==========================================================================================

    '---------------------------------
    ' 初期処理
    '---------------------------------
    Private Sub rptMT0525_DataInitialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        '変数定義
        Dim lobjBhnZaihyo As clsBHNZAIHYO.ClsBHNZAIHYO      '部品在庫マスタデータクラス

        '印字日時の設定
        Me.lblDATE.Text = Format(Now(), "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        'タイトル
        txtTitle.Text = gudt項目Data(0).strName
        'ヘッダ退避
        lobjBhnZaihyo = gobjBHNZAIHYO
        '各項目に値を設定
        '店舗
        lbl店舗.Text = gudtMasterName.XmlTENPO + "コード : " + gudtMasterName.XmlTENPO + "名"
        ' Header values are read once here, so every page and every DENP group shows the same
        ' store, staff, date and slip number.
        txtTENPO.Text = lobjBhnZaihyo.mintTENPO.ToString
        txtTENPO_NM.Text = gudtMasterName.strTENPO
        '担当者
        lbl担当.Text = gudtMasterName.XmlTANTO + "コード : " + gudtMasterName.XmlTANTO + "名"
        txtTANTO.Text = lobjBhnZaihyo.mlngTANTO.ToString
        txtTANTO_NM.Text = gudtMasterName.strTANTO
        '伝票日付
        txtDDATE.Text = Format(lobjBhnZaihyo.mintSTRDATE, "0000/00/00")
        '伝票番号
        txtDENP.Text = lobjBhnZaihyo.mintDENP.ToString
        '部門
        lbl部門.Text = gudtMasterName.XmlBUMON
        '理由
        lbl理由.Text = gudtMasterName.XmlRIYU
        '商品コード
        lbl商品コード.Text = gudtMasterName.XmlSYOHN + "コード"
        '商品名
        lbl商品名.Text = gudtMasterName.XmlSYOHN + "名"
        '品番名
        lbl品番.Text = gudtMasterName.XmlHINBAN
        'ループカウントの初期化
        mintI = 1
        'MAX取得
        mintDitailMax = lobjBhnZaihyo.mintM_Raed_Max
        'オブジェクト変数削除
        lobjBhnZaihyo = Nothing
        'データフィールドを列
        'ヘッダ
        Me.Fields.Add("DENP")
        '明細
        Me.Fields.Add("JAN")
        ' Each name added here must match a key assigned in FetchData, or that assignment has no
        ' field to write to.
        Me.Fields.Add("JAN_NM")
        Me.Fields.Add("HINBAN")
        Me.Fields.Add("BUMON")
        Me.Fields.Add("RIYU")
        Me.Fields.Add("DKINS")
        Me.Fields.Add("DKIN")
        Me.Fields.Add("OLD_UKINS")
        Me.Fields.Add("OLD_UKIN")
        Me.Fields.Add("UKINS")
        Me.Fields.Add("UKIN")
        Me.Fields.Add("KOSU")
        Me.Fields.Add("UKEIS")
        Me.Fields.Add("UKEI")
        ' GroupHeader2 to GroupHeader5 are all keyed on DENP, so they all break together whenever
        ' the slip number changes between fetched rows.
        With Me.GroupHeader2
            'グループフィールドの設定
            .DataField = "DENP"
            '次のセクションが次の頁にはみ出す場合に、そのセクションのいくつかの構成（子セクションやそのコントロール等）を
            '次の頁に押し出す設定
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            '改ページの設定
            .NewPage = DataDynamics.ActiveReports.NewPage.None
            .KeepTogether = True
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.All
        End With
        With Me.GroupHeader3
            'グループフィールドの設定
            .DataField = "DENP"
            '次のセクションが次の頁にはみ出す場合に、そのセクションのいくつかの構成（子セクションやそのコントロール等）を
            '次の頁に押し出す設定
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            '改ページの設定
            .NewPage = DataDynamics.ActiveReports.NewPage.None
            .KeepTogether = True
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.All
        End With
        With Me.GroupHeader4
            'グループフィールドの設定
            .DataField = "DENP"
            '次のセクションが次の頁にはみ出す場合に、そのセクションのいくつかの構成（子セクションやそのコントロール等）を
            '次の頁に押し出す設定
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            '改ページの設定
            .NewPage = DataDynamics.ActiveReports.NewPage.None
            .KeepTogether = True
            ' Unlike GroupHeader2 and GroupHeader3, this header repeats on a continued page even
            ' when no detail row follows on it.
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.OnPageIncludeNoDetail
        End With
        With Me.GroupHeader5
            'グループフィールドの設定
            .DataField = "DENP"
            '次のセクションが次の頁にはみ出す場合に、そのセクションのいくつかの構成（子セクションやそのコントロール等）を
            '次の頁に押し出す設定
            .GroupKeepTogether = DataDynamics.ActiveReports.GroupKeepTogether.All
            '改ページの設定（グループフィールドで使用している項目（DENP）が変わった時点）
            .NewPage = DataDynamics.ActiveReports.NewPage.Before
            ' GroupHeader5 is the only header with NewPage.Before, so each new DENP starts on a
            ' fresh page. The page counters below are scoped to it.
            .KeepTogether = False
            .RepeatStyle = DataDynamics.ActiveReports.RepeatStyle.OnPageIncludeNoDetail
        End With
        'ページ集計
        With Me.txtPageNum
            .SummaryGroup = "GroupHeader5"
            ' With SummaryRunning.Group, txtPageNum counts pages within the current DENP. A slip
            ' filling 3 pages prints 1, 2, 3 on them.
            .SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.Group
            .SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        End With
        With Me.txtPageTotal
            .SummaryGroup = "GroupHeader5"
            ' With SummaryRunning.None, txtPageTotal holds the page count of the whole DENP group,
            ' for example 3 for that slip.
            .SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.None
            .SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        End With
    End Sub

    '==========================================================================================
    '処 理 名：明細セクションフォーマット時イベント
    '関 数 名：Detail_Format
    '機能説明：明細セクションがフォーマットされた時に発生
    '戻り値　:なし
    '-----------------------------------------------------------------------------------------
    '作 成 日：2010/01/26
    '変 更 履 歴：
    '           ：2010/01/26    行数付加
    '
    '==========================================================================================
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Trace: rows 1 to 11 keep NewPage.None. Row 12 sets NewPage.After and resets the count to
        ' 0. A slip of 25 rows therefore prints pages of 12, 12 and 1.
        mintLineCnt += 1
        mintLineGyo += 1
        txtLINE.Value = mintLineGyo
        If mintLineCnt < 12 Then
            ' NewPage stays on the section once set, so each row below 12 must put it back to
            ' None. Without this, every row after the first break would also break.
            Me.Detail.NewPage = DataDynamics.ActiveReports.NewPage.None
        Else
            ' The break follows this row, so the 12th row still prints on the current page.
            Me.Detail.NewPage = DataDynamics.ActiveReports.NewPage.After
            mintLineCnt = 0
        End If

    End Sub

    '==========================================================================================
    '処 理 名：GroupHeader5　印刷後イベント
    '関 数 名：GroupHeader5_AfterPrint
    '機能説明：GroupHeader5のセクションを印刷した後に発生 
    '戻り値　:なし
    '-----------------------------------------------------------------------------------------
    '作 成 日：2010/01/26
    '
    '==========================================================================================
    Private Sub GroupHeader5_AfterPrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader5.AfterPrint
        ' Runs after each GroupHeader5 print. Both counters restart for every DENP, and on each
        ' page where that header repeats.
        mintLineCnt = 0
        mintLineGyo = 0
    End Sub

    '==========================================================================================
    '処 理 名：GroupHeader5　印刷前イベント
    '関 数 名：GroupHeader5_BeforePrint
    '機能説明：GroupHeader5のセクションを印刷する前に発生
    '戻り値　:なし
    '-----------------------------------------------------------------------------------------
    '作 成 日：2010/01/26
    '
    '==========================================================================================
    Private Sub GroupHeader5_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader5.BeforePrint
        ' A group total below 2 means a one-page slip. In that case the page number and lblHifun
        ' are hidden.
        If 2 > CInt(txtPageTotal.Text) Then
            txtPageTotal.Visible = False
            txtPageNum.Visible = False
            lblHifun.Visible = False
        Else
            ' txtPageTotal is hidden in both branches. Only txtPageNum and lblHifun change
            ' visibility.
            txtPageTotal.Visible = False
            txtPageNum.Visible = True
            lblHifun.Visible = True
        End If
    End Sub

    '==========================================================================================
    '処 理 名：データソース更新後
    '関 数 名：rptSITZ_FetchData
    '機能説明：データソース更新時に発生するイベント時の処理
    '　　　　：　該当する頁にデータが無い場合にはEOFプロパティにTrueを設定し終了する
    '　　　　：
    '返    値：なし
    '
    '引    数：sender : イベントを発生させたオブジェクト
    '　　　　：eArgs  : イベントハンドラのデータを含む変数
    'コーディング履歴：2008/07/17　初版作成
    '　　　　　　　　  2009/03/08　データフィールドを追加
    '　　　　　　　　  2009/08/25　データフィールドを追加
    '==========================================================================================
    Private Sub rptSITZ_FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs) Handles Me.FetchData
        'データなしの場合
        If mintI > mintDitailMax Then
            'データが無い頁の場合には終了する
            eArgs.EOF = True
            ' Returning with EOF True ends data retrieval. No further rows are requested after
            ' mintI passes mintDitailMax.
            Return
        End If
        '明細
        Fields("DENP").Value = gudtMeisai(mintI).intDENP
        ' gudtMeisai and gudtIniValue are indexed by the same mintI. Both must hold an entry at
        ' every index from 1 to mintDitailMax.
        Fields("JAN").Value = gudtMeisai(mintI).lngJAN
        Fields("JAN_NM").Value = gudtIniValue(mintI).strJAN_NM
        Fields("HINBAN").Value = gudtIniValue(mintI).strHINBAN
        Fields("BUMON").Value = gudtIniValue(mintI).intBUMON
        Fields("RIYU").Value = gudtMeisai(mintI).intRIYU
        Fields("DKINS").Value = gudtMeisai(mintI).decDKINS
        Fields("DKIN").Value = gudtMeisai(mintI).decDKIN
        Fields("OLD_UKINS").Value = gudtMeisai(mintI).decOLD_UKINS
        Fields("OLD_UKIN").Value = gudtMeisai(mintI).decOLD_UKIN
        Fields("UKINS").Value = gudtMeisai(mintI).decUKINS
        Fields("UKIN").Value = gudtMeisai(mintI).decUKIN
        Fields("KOSU").Value = gudtMeisai(mintI).decKOSU
        ' UKEIS and UKEI are filled from the decSA_ members, not from members named like the
        ' fields.
        Fields("UKEIS").Value = gudtMeisai(mintI).decSA_UKEIS
        Fields("UKEI").Value = gudtMeisai(mintI).decSA_UKEI
        'ループカウンタプラス
        mintI += 1
        ' EOF False tells the engine that the fields now hold a row to print, and that FetchData
        ' should be called again.
        eArgs.EOF = False
    End Sub

End Class

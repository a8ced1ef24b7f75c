' Drives a price-change slip entry screen. The user enters header keys (store, staff, discount
' rate, apply date, slip number), then grid rows of product code, new tax-included price and
' reason. F12 hands the rows to gobjBHNZAIHYO for insert, update or delete, according to genmMode.
' Load reads the screen-definition XML before captions and master names are applied, and Shown
' then loads masters and clears the screen. Grid row r is mirrored in gudtMeisai(r + 1) and
' gudtIniValue(r + 1). mblnChk_Cancel is raised around programmatic focus moves and dialogs, and
' subFkey_Function pushes mblnFkeyUse to CntFP.
Option Explicit On

Public Class frmMT0525

    ''' <summary>
    ''' XmlSerializer reads and writes this structure whole to the C_FILE_MyXML file, so each field
    ''' is one XML element and renaming a field changes the file format.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String
        Dim XmlTitle As String
        Dim XmlMyPrinter As String
        ''' <summary>
        ''' Each of these six fields holds one comma line in the order written by fncMake1Line and
        ''' parsed by sub各項目定義変換処理: name, level, clear flag, tab index, tab stop, focus, clear
        ''' value, memo 1 and memo 2.
        ''' </summary>
        Dim Xml伝票印刷 As String
        Dim Xml店舗 As String                       '項目定義
        Dim Xml担当者 As String
        Dim Xml値引率 As String
        Dim Xml適用日 As String
        Dim Xml伝票番号 As String
        ''' <summary>
        ''' These names are Nothing when the file lacks the element. subCheckMasterName then fills
        ''' in a default, and the names feed the grid captions, the search-dialog labels and the
        ''' not-registered messages.
        ''' </summary>
        Dim XmlTENPO As String                      '名称マスター
        Dim XmlBUMON As String
        Dim XmlSYOHN As String
        Dim XmlHINBAN As String
        Dim XmlRIYU As String
        Dim XmlTANTO As String

    End Structure

    '----- XML 設定情報 ↓----------------------------------
    Public mXml画面定義 As XmlData
    ''' <summary>
    ''' Joined to gstrAPL_PATH by both subXml_画面定義_Read and subSaveMyXML, so the leading backslash
    ''' is part of the path.
    ''' </summary>
    Const C_FILE_MyXML As String = "\INI\MT0525_売価変更_売価在庫評価_入力.xml"
    '----- XML 設定情報 ↑----------------------------------

    Private mblnFkeyUse(24) As Boolean 'Fキーファンクション使用フラグ
    ''' <summary>
    ''' Raised around dialogs, programmatic focus moves and text resets. subTANTO_Get and fncGetNM
    ''' do no lookup while it is True, and both clear it on exit. It is also passed to
    ''' fncCheckJAN_Tool and suppresses the JAN error box.
    ''' </summary>
    Private mblnChk_Cancel As Boolean  'キャンセルボタンフラグ
    ''' <summary>
    ''' Set True on entry to subTANTO_Get and fncGetNM, and cleared only when the lookup is
    ''' accepted.
    ''' </summary>
    Private mblnERR_On As Boolean      'エラー状態フラグ
    ''' <summary>
    ''' True only for the duration of the SelectNextControl call made for the Up key.
    ''' </summary>
    Private mblnFlgUpKey As Boolean    '↑キー押下フラグ
    ''' <summary>
    ''' Holds the header text boxes, indexed by KeyCtrl values and filled in subInit_HeadPanel. The
    ''' loops over slots 2 to 7 use it together with gudt項目Data.
    ''' </summary>
    Private mctrlKey(7) As System.Windows.Forms.Control '機能キー可能コントロール
    Private mint総合計額 As Integer = 0
    ''' <summary>
    ''' Set by fnc実行処理 and cleared after the F12 branch finishes, so a second F12 that arrives while
    ''' the first is still running is ignored.
    ''' </summary>
    Private mblnDoubleAction As Boolean = False
    ''' <summary>
    ''' Connection state seen at load. FormClosed closes the connection only if it was already
    ''' closed then, so a connection opened by the caller is left as it was found.
    ''' </summary>
    Private mIniCnnState As System.Data.ConnectionState
    ''' <summary>
    ''' True only when the clsCommDB.dll version is at least the one compared in Load and
    ''' gintSYS_TYPE is 1. It hides the printer labels and disables F17.
    ''' </summary>
    Private mblnModeASP As Boolean = False


    ''' <summary>
    ''' X position of the last mouse-down in the grid, hit-tested by mrsMEISAI_DoubleClick against
    ''' the column ranges below.
    ''' </summary>
    Private mintMouseX As Integer

    'グリッド位置取得用
    Private mintPosX1_mrsJAN As Integer
    ''' <summary>
    ''' Grid x range of the JAN column, from the row header's right edge across header cell (0, 0);
    ''' set in subSet_MrsPropaty.
    ''' </summary>
    Private mintPosX2_mrsJAN As Integer
    ''' <summary>
    ''' X range of the reason cell, which starts after the row header and the widths of the first
    ''' two header columns.
    ''' </summary>
    Private mintPosX1_mrsRIYU As Integer
    Private mintPosX2_mrsRIYU As Integer


    ''' <summary>
    ''' Every other constructor chains here, so gstrVER is always set from the product version
    ''' before Load fills the header.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' gstrVERの設定
        gstrVER = "Ver " & Me.ProductVersion

    End Sub

    Public Sub New(ByVal strArg As String)
        Me.New()

    End Sub

    ''' <summary>
    ''' Handing in the caller's DB object makes Load skip creating its own, so both forms work with
    ''' the same gobjCommDB and its mcnnMate.
    ''' </summary>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
        Me.New()

        gobjCommDB = objCommDB

    End Sub

    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
        Me.New()

        gobjCommDB = objCommDB


    End Sub


    ''' <summary>
    ''' The startup order matters. The DB object must exist before its connection state is recorded,
    ''' and the screen XML must be read before subCheckMasterName and subSet_MrsPropaty, which take
    ''' names and captions from mXml画面定義. Database reads are left to Shown.
    ''' </summary>
    Private Sub frmMT0525_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'DBクラスの生成
        If gobjCommDB Is Nothing Then
            gobjCommDB = New clsCommDB.mclsCommDB
        End If

        ' Recorded before this form does anything with the connection, for the close check in
        ' FormClosed.
        mIniCnnState = gobjCommDB.mcnnMate.State

        '処理モードを 新規に
        genmMode = 処理Mode.新規

        ' End stops the whole application, not just this form, when startup fails.
        If fncStartMain() = False Then End

        subXml_画面定義_Read()          '画面定義XML 読込

        'マスター名称設定
        subCheckMasterName()

        '画面初期設定
        subInit_HeadPanel()
        ' Fills mblnFkeyUse with the defaults set on CntFP; for example, F1 and F13 start on and
        ' F3 starts off.
        subInit_FuncPanel(mblnFkeyUse)

        '複数行(ｸﾞﾘｯﾄﾞスプレッド)プロパティセット
        subSet_MrsPropaty()

        'Dlog追加 (2012.04.02)---------------
        mblnModeASP = False
        Dim objVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(gstrAPL_PATH & "\clsCommDB.dll")
        ' System.Version compares the major, minor, build and private parts in that order, so a
        ' greater minor part wins regardless of the build part. gintSYS_TYPE is consulted only
        ' when the version passes.
        If New Version(objVersion.ProductMajorPart, objVersion.ProductMinorPart, objVersion.ProductBuildPart, objVersion.ProductPrivatePart) >= New Version(2, 0, 5, 0) Then
            If gobjCommDB.gintSYS_TYPE = 1 Then
                mblnModeASP = True
            End If
        End If
        '------------------------------------

    End Sub

    ''' <summary>
    ''' Runs once the form is visible, so the F-key panel, the header and the progress message in
    ''' subInitDB are drawn before master loading starts.
    ''' </summary>
    Private Sub frmMT0525_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        subFkey_Function()

        CntHP.mcntHP_Disp()
        Me.Refresh()

        'ＤＢ初期化処理
        subInitDB()

    End Sub

    ''' <summary>
    ''' Copies the current staff, staff level and last CSV path back into gobjCommDB.Xml初期設定 before
    ''' psb共通終了 runs.
    ''' </summary>
    Private Sub frmMT0525_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        '初期設定Class更新
        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        'DB切断
        gobjCommDB.psb共通終了()

        ' Restores the connection to the state found at Load.
        If mIniCnnState = ConnectionState.Closed Then
            gobjCommDB.mcnnMate.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads the masters and prepares the header after the form is shown. Any fncInitDB error ends
    ''' the application.
    ''' </summary>
    Private Sub subInitDB()
        Dim strErrMsg As String

        '----- 初期情報 取得
        CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        ' An empty string means success; any other text is shown and the program ends.
        strErrMsg = fncInitDB()

        If strErrMsg <> "" Then
            MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If


        '----- 担当者・店舗のコンボボックスを設定する (2010.09.21) Start -----
        '-----> 店舗コンボボックス設定
        subMF_Index_Get_Tenpo(cboTenpo)

        '-----> 担当者コンボボックス設定
        subMF_Index_Get_Tanto(cboTanto)
        '----- 担当者・店舗のコンボボックスを設定する (2010.09.21) End -----

        '----- 部門全件取得
        '----- 専門店の場合 (2010.11.11) Start -----
        subMF_Index_Get_Bumon(Nothing)

        ' Color and size tables are loaded by number only when names are not stored directly on
        ' the product. subSet_MeisaiArray and subDisp_MrsGrid look up gdtbCOLOR and gdtbSIZE in
        ' exactly that case.
        If gblnSenmonten Then
            If gblnColorNameType = False Then
                'カラー名称マスタを名称型で取得
                subMF_Index_Get_その他名(gdtbCOLOR, 8, Nothing)
            End If

            If gblnSizeNameType = False Then
                'サイズ名称マスタを名称型で取得
                subMF_Index_Get_その他名(gdtbSIZE, 6, Nothing)
            End If
        End If
        '----- 専門店の場合 (2010.11.11) End -----

        If mblnModeASP = False Then
            ' The printer name is shown only when mblnModeASP is False, and is taken from the XML
            ' printer entry.
            lblPrinter.Text = fncCheckPrinter(mXml画面定義.XmlMyPrinter.Trim)
        Else
            lblPrinter.Visible = False
            lblPrnTitle.Visible = False
        End If

        ' Validates whatever staff code the header already holds, without the password prompt. On
        ' success subTANTO_OK updates glngIni担当者, which is then written back into the header.
        subTANTO_Get(False)

        CntHP.mcntHP_NAME(8) = glngIni担当者.ToString

        ' The loop exits only once CntHP.mcntHP_NAME(8) parses to a positive number. A successful
        ' subTANTO_OK writes the padded code there; for example, 12 becomes "00012".
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            subTANTO_Get(False)
        Loop

        CntHP.mcntHP_Disp()

        '画面初期化
        sub画面初期化(True)
        ' The True pass clears every key control regardless of its clear flag. The False pass then
        ' re-enables inputs, resets the F-keys and empties the grid and both row arrays.
        sub画面初期化(False)

        pnlKey.Enabled = True

        '----- 処理店舗設定 (2011.04.22) Start -----
        '-----> 処理店舗指定が有効な場合
        If gintIni処理店舗 <> 99999 Then
            '-----> 入力コントロールを編集不可にする
            txtTenpo.Text = gintIni処理店舗.ToString
            ' A processing store other than 99999 pins the store: the text box and combo are
            ' locked and focus starts at the staff box. Otherwise the terminal's initial store is
            ' entered but stays editable.
            txtTenpo.Enabled = False
            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
            cboTenpo.Enabled = False
            ActiveControl = txtTanto
        Else
            '-----> 処理店舗に初期店舗番号(端末で指定するマスタ名称)を設定する
            txtTenpo.Text = gintIni店舗.ToString
            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
            ActiveControl = txtTenpo
        End If
        '----- 処理店舗設定 (2011.04.22) End -----

        mblnChk_Cancel = False
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Copies flags 1 to 24 to CntFP and redraws. Changes to mblnFkeyUse have no visible or key
    ''' effect until this runs.
    ''' </summary>
    Private Sub subFkey_Function()

        Dim i As Integer

        'Main処理制御用にFキー設定
        For i = 1 To 24
            CntFP.mcntFPintF_FUNC(i) = mblnFkeyUse(i)
        Next

        CntFP.cntsubFP_Disp(1)

    End Sub

    ''' <summary>
    ''' Resets the screen. With blnKeyInit True it only clears the key controls and totals. With
    ''' False it also re-enables the header inputs, restores the idle F-key set and clears the grid
    ''' and row arrays.
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)


        'キャンセルボタン禁止
        mblnChk_Cancel = True
        ' mblnChk_Cancel is True here, so the lookup routines reached through these text changes
        ' do nothing.
        subInit_KeyControl(blnKeyInit)          '初期化処理

        With Me
            .lblTkosu.Text = "0"
            .lblTUKEIS.Text = "0"
            .lblTUKEI.Text = "0"
            .lbn変更削除不可.Text = ""


            .lblTkosu.ForeColor = Color.Black
            .lblTUKEIS.ForeColor = Color.Black
            .lblTUKEI.ForeColor = Color.Black

        End With

        '処理区分より画面色設定
        sub処理区分画面設定(genmMode)
        '----- バグ修正 (2011.08.30) Start -----
        If blnKeyInit = False Then

            ' Undoes the locks applied after a slip key is accepted (by sub処理区分Fkey設定 and
            ' sub表示_伝票) and restores the idle key set, in which the mode can be switched and F12
            ' is off. F11 is enabled only outside 新規, and F17 only when mblnModeASP is False.
            With Me
                If .pnlKey.Enabled = False Then .pnlKey.Enabled = True
                ' The store inputs are re-enabled only when no processing store is pinned.
                If gintIni処理店舗 = 99999 Then
                    If .txtTenpo.Enabled = False Then .txtTenpo.Enabled = True
                    If .cboTenpo.Enabled = False Then .cboTenpo.Enabled = True
                End If
                If .txtSDate.Enabled = False Then .txtSDate.Enabled = True
                If .txtDenp.Enabled = False Then .txtDenp.Enabled = True
                .lblTenpoNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblTantoNM.BackColor = Color.FromArgb(192, 255, 255)
            End With
            'F1、終了
            mblnFkeyUse(1) = True
            'F3中止
            mblnFkeyUse(3) = True
            'F5未使用
            mblnFkeyUse(5) = False
            'F6新規、F7変更、F8削除
            mblnFkeyUse(6) = True
            mblnFkeyUse(7) = True
            mblnFkeyUse(8) = True
            'F9印刷
            mblnFkeyUse(9) = True
            'F10値引
            mblnFkeyUse(10) = True
            'F11、検索
            If genmMode = 処理Mode.新規 Then mblnFkeyUse(11) = False Else mblnFkeyUse(11) = True
            'F12,実行
            mblnFkeyUse(12) = False
            'F13担当者
            mblnFkeyUse(13) = True
            'F17設定
            mblnFkeyUse(17) = Not mblnModeASP


            '-----フアンクションキー表示
            subFkey_Function()

            '-----複数行クリア
            If 0 < mrsMEISAI.MaxMRows Then
                '複数行情報初期化
                mrsMEISAI.Clear()
                ' Emptying the grid also drops the trailing input row. txtDenp_KeyDown adds it
                ' back when a new slip starts.
                mrsMEISAI.MaxMRows = 0
            End If
            ' Six elements, indices 0 to 5. Grid row r lives at index r + 1, so index 0 holds no
            ' grid row, and fncCheckSet_MrsValue grows both arrays as rows are added.
            ReDim gudtMeisai(5)
            ReDim gudtIniValue(5)
        End If

        'キャンセルボタン許可
        mblnChk_Cancel = False


    End Sub

    ''' <summary>
    ''' KeyPreview is set in subInit_HeadPanel, so the form sees keys before the focused control
    ''' does.
    ''' </summary>
    Private Sub frmMT0525_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case CInt(e.KeyCode)
            Case System.Windows.Forms.Keys.ShiftKey
                ' Pressing Shift redraws the panel in display mode 2; KeyUp restores mode 1.
                CntFP.cntsubFP_Disp(2)
                '----- スペシャルﾌｧﾝｸｼｮﾝｷｰ 定義(V3 2004/07/26)
            Case Keys.F1 To Keys.F24
                ' Keys.F1 is 112, so subtracting 111 turns F1 to F24 into 1 to 24, the numbers
                ' used by mblnFkeyUse and CntFP_cntFkey_Down. For example, F12 (123) becomes 12.
                CntFP.cntFkey_Down_Chk(e.KeyCode - 111)

            Case System.Windows.Forms.Keys.Up
                '----- ↑↓キーによる移動処理ｶｽﾀﾑ(V3.1 2004/9/11)追加
                If Me.ActiveControl IsNot mrsMEISAI AndAlso Me.ActiveControl IsNot txtTenpo Then
                    ' Up moves back one control, except in the grid, which handles its own arrows,
                    ' and in txtTenpo.
                    mblnFlgUpKey = True
                    Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                End If

                mblnFlgUpKey = False

            Case System.Windows.Forms.Keys.Down

                '----- ↑↓キーによる移動処理ｶｽﾀﾑ(V3 2004/07/29)追加
                If Me.ActiveControl Is mrsMEISAI Then
                    ' Down is not forwarded from the grid or from txtDenp. txtDenp advances only
                    ' through its Enter handler, which runs the key checks.
                    Exit Select
                ElseIf Me.ActiveControl Is txtDenp Then
                    Exit Select
                End If

                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            Case System.Windows.Forms.Keys.PageUp
                '----- コントロールに対するの特殊キー処理(V3.5 2004/09/21)
            Case System.Windows.Forms.Keys.PageDown
                '----- コントロールに対するの特殊キー処理(V3.5 2004/09/21)

            Case Else
                '----- コントロールに対するの特殊キー処理(V3.5 2004/09/21)
        End Select

    End Sub


    Private Sub frmMT0525_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        '----- スペシャルﾌｧﾝｸｼｮﾝｷｰ 定義(V3 2004/07/26)
        If e.KeyCode = System.Windows.Forms.Keys.ShiftKey Then CntFP.cntsubFP_Disp(1)

    End Sub

    ''' <summary>
    ''' A click on the F1, F3 or F13 panel button switches off the text box exit check and raises
    ''' mblnChk_Cancel before the key action runs. A cancelled click switches the exit check back on
    ''' and clears the flag.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        '戻り値  true:クリック, false:キャンセル

        If e = False Then
            'キャンセル
            mblnChk_Cancel = False
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        Else
            'クリック
            If (1 = intI) Or (3 = intI) Or (13 = intI) Then
                NnsTextBox.NnsTextBox.NnsExitCheckSh = False
                mblnChk_Cancel = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Dispatches the numbered F-key from CntFP. This handler does not recheck mblnFkeyUse;
    ''' enabling keys is left to CntFP.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Select Case e
            Case 1      'F1　終了
                Me.Close()
                Exit Sub
            Case 3      'F3　中止
                ' Abandons the current slip: the False pass resets the controls, F-keys and grid,
                ' while genmMode stays as it was.
                sub画面初期化(False)
                'メッセージ消し込み
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                subSetFocus_KeyControl()
                Exit Sub
            Case 5      'F5　未使用
                Exit Sub
            Case 6      'F6　新規
                ' Clears every key control before switching, and empties the slip number so that
                ' txtDenp_KeyDown draws a new sequence number.
                subInit_KeyControl(True)
                genmMode = 処理Mode.新規
                sub処理区分画面設定(genmMode)
                '----- バグ修正 (2012.02.25) Start -----
                txtDenp.Text = ""
                '----- バグ修正 (2012.02.25) End -----
                mblnFkeyUse(11) = False
                subFkey_Function()
                subSetFocus_KeyControl()
                Exit Sub
            Case 7      'F7　変更 バグ修正 (2011.08.30)
                ' A positive gintIni伝票変更Pass requires the password dialog to return Yes. With 0
                ' the mode switches directly.
                Dim frmPass As FrmPassWard.frmPassW = Nothing
                If gintIni伝票変更Pass > 0 Then
                    frmPass = New FrmPassWard.frmPassW(gintIni伝票変更Pass)
                    frmPass.ShowDialog()
                End If
                If gintIni伝票変更Pass = 0 OrElse frmPass.DialogResult = Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.変更
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(11) = True
                    subFkey_Function()
                    subSetFocus_KeyControl()
                End If
                Exit Sub
            Case 8      'F8　削除 バグ修正 (2011.08.30)
                ' The same password rule as F7, using gintIni伝票削除Pass.
                Dim frmPass As FrmPassWard.frmPassW = Nothing
                If gintIni伝票削除Pass > 0 Then
                    frmPass = New FrmPassWard.frmPassW(gintIni伝票削除Pass)
                    frmPass.ShowDialog()
                End If
                If gintIni伝票削除Pass = 0 OrElse frmPass.DialogResult = Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.削除
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(11) = True
                    subFkey_Function()
                    subSetFocus_KeyControl()
                End If
                Exit Sub
            Case 9      'F9 印  刷
                ' At least one grid row is needed, so printing is refused until a slip has been
                ' entered or loaded.
                If mrsMEISAI.MaxMRows < 1 Then
                    Dim strMsg As String = "印刷する伝票データを検索、選択し、 表示してから行います。"
                    MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' fncPrint reads the store and staff names from gudtMasterName rather than from
                ' the form.
                gudtMasterName.strTENPO = lblTenpoNM.Text
                gudtMasterName.strTANTO = lblTantoNM.Text

                Me.Cursor = Cursors.WaitCursor

                fncPrint(CntFP)

                Me.Cursor = Cursors.Default
                ' Resets the progress bar slot and the message line after printing.
                CntFP.mcntFPintPbar(0) = 0

                CntFP.cntsubFP_Disp(6)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)

                subSetFocus_KeyControl()
                Exit Sub

            Case 10     'F10 値引
                ' Runs only in LineEdit. In 削除 mode and for past-dated slips the grid is ReadOnly,
                ' so F10 does nothing.
                If mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.LineEdit Then
                    Set値引額()
                End If
                Exit Sub

            Case 11     'F11　検索
                If genmMode = 処理Mode.変更 Or genmMode = 処理Mode.削除 Then
                    ' On Yes the search dialog leaves the chosen keys in gudt伝票検索. fncGet_伝票 then
                    ' loads the slip with those keys, and sub表示_伝票 displays it.
                    If fnc検索_FrmDENP_GET() Then
                        txtTenpo.Text = gudt伝票検索.intTENPO.ToString
                        txtSDate.Text = gudt伝票検索.intSDATE.ToString
                        txtDenp.Text = gudt伝票検索.intDENP.ToString
                        If fncGet_伝票() = True Then
                            sub表示_伝票()
                        Else        '伝票なし
                            subSetFocus_KeyControl()
                        End If

                    Else        'キャンセル
                        subSetFocus_KeyControl()
                    End If
                Else

                    subSetFocus_KeyControl()
                End If
                Exit Sub

            Case 12     'F12　実行 バグ修正 (2011.05.24)
                If mblnDoubleAction Then Exit Sub

                lblTkosu.Refresh()
                lblTUKEIS.Refresh()
                lblTUKEI.Refresh()

                ' fnc実行処理 sets mblnDoubleAction, and the flag is cleared after this block whatever
                ' the result.
                If fnc実行処理(genmMode) Then
                    If genmMode = 処理Mode.新規 Then
                        ' In 新規 mode, a slip whose apply date is today or earlier, compared as
                        ' yyyyMMdd integers, is applied at once through FncBaihen_Tekiyo with
                        ' today as the base date. Future-dated slips are only saved.
                        If fncCheck_CInt(txtSDate.Text) <= CInt(Format(Now(), "yyyyMMdd")) Then
                            MessageBox.Show("売価変更適用を実行します。", gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            gobjBHNZAIHYO.mblnAutoRun = False
                            gobjBHNZAIHYO.mintKIJUNBI = CInt(Format(Now(), "yyyyMMdd"))     '基準日をセットする
                            If gobjBHNZAIHYO.FncBaihen_Tekiyo() Then
                                MessageBox.Show("売価変更適用が終了しました。", gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                MessageBox.Show("売価変更適用が失敗しました。", gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If

                    End If
                    If genmMode = 処理Mode.新規 Then
                        txtDenp.Text = ""
                        txtDenp.Refresh()
                    End If
                    sub画面初期化(False)
                    ' Keeps the result message on the panel: the next header GotFocus consumes
                    ' this flag instead of overwriting the message with its guide text.
                    gblnFlgGuidMsg残す = True
                    subSetFocus_KeyControl()
                End If

                mblnDoubleAction = False

            Case 13     '担当者
                mblnChk_Cancel = False
                ' The negative master number tells fnc検索ByMasterGet to store the chosen code in
                ' the header and recheck it with the password prompt.
                fnc検索ByMasterGet(-MST_担当者, Nothing)   '担当者入力
                CntFP.cntsubFP_Disp(1)
                subSetFocus_KeyControl()
                Exit Sub

            Case 15
                Exit Sub
            Case 17     '設定
                Dim frmSetting As New frmMT0525_設定
                frmSetting.ShowDialog()


                ' Only a Yes result saves and re-reads the XML, reapplies the item definitions and
                ' header captions, and clears every key control.
                If frmSetting.DialogResult = Windows.Forms.DialogResult.Yes Then
                    subSaveMyXML()          '設定の変更を保存する
                    subXml_画面定義_Read()  '画面定義XML 読込
                    subXml_to_項目Data()
                    sub画面項目セット処理()

                    sub画面初期化(True)

                End If

                frmSetting = Nothing

                '初期化処理
                CntFP.cntsubFP_Disp(1)
                subSetFocus_KeyControl()

                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Writes the current item definitions back into mXml画面定義 as comma lines and serializes the
    ''' whole structure over the XML file that subXml_画面定義_Read loads.
    ''' </summary>
    Private Sub subSaveMyXML()


        Dim strXmlFileName As String = gstrAPL_PATH & C_FILE_MyXML
        ' False overwrites the file, and Encoding.Default matches the encoding the reader uses.
        Dim sw As New System.IO.StreamWriter(strXmlFileName, False, System.Text.Encoding.Default)

        ' XMLファイルへ書き込むためのシリアライズ
        Dim sx As New System.Xml.Serialization.XmlSerializer(GetType(frmMT0525.XmlData))

        ' Slot 2 holds 伝票印刷, which has no header control. The title, printer and master names are
        ' written back unchanged from mXml画面定義.
        mXml画面定義.Xml伝票印刷 = fncMake1Line(gudt項目Data(2))      '項目定義
        mXml画面定義.Xml店舗 = fncMake1Line(gudt項目Data(KeyCtrl.店舗))          '項目定義
        mXml画面定義.Xml担当者 = fncMake1Line(gudt項目Data(KeyCtrl.担当者))          '項目定義
        mXml画面定義.Xml値引率 = fncMake1Line(gudt項目Data(KeyCtrl.値引率))          '項目定義
        mXml画面定義.Xml適用日 = fncMake1Line(gudt項目Data(KeyCtrl.適用日))          '項目定義
        mXml画面定義.Xml伝票番号 = fncMake1Line(gudt項目Data(KeyCtrl.伝票番号))          '項目定義

        ' シリアル化して書き込む
        sx.Serialize(sw, mXml画面定義)

        ' ファイルを閉じる
        sw.Close()

    End Sub
    ''' <summary>
    ''' Colors the form for the mode and sets the grid edit type: LineEdit for 新規 and 変更, ReadOnly
    ''' for 削除.
    ''' </summary>
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)

        '処理区分で画面色設定
        Select Case enmMode

            Case 処理Mode.新規 '新規
                Me.BackColor = gcolB新規
                pnlKey.BackColor = gcolB新規
                pnlTAIL.BackColor = gcolB新規
                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF新規
                lbl処理区分.Text = gstr新規処理

                mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.LineEdit
            Case 処理Mode.変更 '変更
                Me.BackColor = gcolB変更
                pnlKey.BackColor = gcolB変更
                pnlTAIL.BackColor = gcolB変更

                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF変更
                lbl処理区分.Text = gstr変更処理

                mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.LineEdit
            Case 処理Mode.削除 '削除
                Me.BackColor = gcolB削除
                pnlKey.BackColor = gcolB削除
                pnlTAIL.BackColor = gcolB削除

                lbl処理区分.Text = gstr新規処理
                lbl処理区分.ForeColor = gcolF削除
                lbl処理区分.Text = gstr削除処理

                mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
        End Select
    End Sub

    ''' <summary>
    ''' Key set used once a slip key is accepted. Mode switching, exit, search, staff and settings
    ''' are off, so the user can only run F12 or abandon with F3. F9 is off in 新規 and F10 is off in
    ''' 削除.
    ''' </summary>
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)

        '処理区分でFキー設定
        Select Case enmMode

            Case 処理Mode.新規 '新規
                'F1、終了
                mblnFkeyUse(1) = False
                'F3中止
                mblnFkeyUse(3) = True
                'F5未使用
                mblnFkeyUse(5) = False
                'F6、F7、F8は除外
                mblnFkeyUse(6) = False
                mblnFkeyUse(7) = False
                mblnFkeyUse(8) = False
                'F9印刷
                mblnFkeyUse(9) = False
                '値引
                mblnFkeyUse(10) = True
                'F11、検索
                mblnFkeyUse(11) = False
                'F12,実行
                mblnFkeyUse(12) = True
                'F13担当者
                mblnFkeyUse(13) = False
                'マスタ設定
                mblnFkeyUse(17) = False

            Case 処理Mode.変更 '変更
                'F1、終了
                mblnFkeyUse(1) = False
                'F3中止
                mblnFkeyUse(3) = True
                'F5未使用
                mblnFkeyUse(5) = False
                'F6、F7、F8は除外
                mblnFkeyUse(6) = False
                mblnFkeyUse(7) = False
                mblnFkeyUse(8) = False
                'F9印刷
                mblnFkeyUse(9) = True
                '値引
                mblnFkeyUse(10) = True
                'F11、検索
                mblnFkeyUse(11) = False
                'F12,実行
                mblnFkeyUse(12) = True
                'F13担当者
                mblnFkeyUse(13) = False
                'マスタ設定
                mblnFkeyUse(17) = False

            Case 処理Mode.削除 '削除
                'F1、終了
                mblnFkeyUse(1) = False
                'F3中止
                mblnFkeyUse(3) = True
                'F5未使用
                mblnFkeyUse(5) = False
                'F6、F7、F8は除外
                mblnFkeyUse(6) = False
                mblnFkeyUse(7) = False
                mblnFkeyUse(8) = False
                'F9印刷
                mblnFkeyUse(9) = True
                '値引
                mblnFkeyUse(10) = False
                'F11、検索
                mblnFkeyUse(11) = False
                'F12,実行
                mblnFkeyUse(12) = True
                'F13担当者
                mblnFkeyUse(13) = False
                'マスタ設定
                mblnFkeyUse(17) = False

        End Select

        '再表示/2004/10/27
        subFkey_Function()

    End Sub
    ''' <summary>
    ''' Validates the header staff code with gobjTanto. With blnCheck True it also asks for the
    ''' staff password unless that password is 0. On success subTANTO_OK updates the header and
    ''' globals; on failure the master search dialog is reopened.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        'blncheck パスワード確認

        Dim lngTANTO As Long
        Dim blnRet As Boolean

        mblnERR_On = True
        If Not mblnChk_Cancel Then

            ' The code is read from header slot 8, which fnc検索ByMasterGet and subInitDB fill
            ' before calling here.
            lngTANTO = CLng(CntHP.mcntHP_NAME(8))                      '入力された担当者コード

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO

            blnRet = gobjTanto.fncTANTO_Check()               '同じDBインスタンスを渡す様に

            If blnRet = True Then                           '入力された担当者コードの取得成功
                If blnCheck = False Then                    'パスワード確認なし
                    subTANTO_OK(lngTANTO)
                Else
                    If gobjTanto.mintPassWord = 0 Then      '担当者の設定パスワードが0の場合
                        subTANTO_OK(lngTANTO)
                    Else                                    'パスワード入力
                        gobjPassWord.ShowDialog()

                        ' The password typed into the shared gobjPassWord dialog is compared with
                        ' the one on the staff record.
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            subTANTO_OK(lngTANTO)           'パスワード一致の場合担当者入力OK
                        Else
                            Dim strMsg As String = "パスワードが違います。担当者入力できません"
                            MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            mblnERR_On = True
                            fnc検索ByMasterGet(0, Nothing)          'パスワード不一致の場合担当者入力キャンセル
                        End If
                    End If
                End If
            Else                                            '入力された担当者コードの取得失敗
                ' Slot 9 normally shows the staff name; here it gets a not-registered text.
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                mblnERR_On = True
                fnc検索ByMasterGet(0, Nothing)
            End If

        End If

        CntHP.mcntHP_Disp()

        ' Cleared on every exit, so a caller that raised the flag suppresses only this one lookup.
        mblnChk_Cancel = False

    End Sub
    ''' <summary>
    ''' Format "00000" pads the code; for example, 12 becomes "00012". glngIni担当者 and gintIni担当Level
    ''' feed later defaults and are written back at close.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel

        mblnERR_On = False

    End Sub

    ''' <summary>
    ''' Guards and runs F12. The checks run in order: at least one data row, then the header keys
    ''' (except in 削除), then no existing slip (新規 only), then an optional confirmation. After that
    ''' the header and rows go to gobjBHNZAIHYO and the matching insert, update or delete runs.
    ''' </summary>
    Private Function fnc実行処理(ByVal enmMode As 処理Mode) As Boolean
        '---- ①実行可能状態か？ ----
        'INPUT :
        'OUTPUT:
        'RETURN: True   実行可能
        '        False  実行不可能　又は　実行失敗
        '------------------------------------------
        Dim blnRet As Boolean
        Dim intI As Integer

        Dim strMsg As String = ""
        Dim strMode As String = ""

        Dim dtRet As DialogResult

        intI = 0
        ' Set before any check, so even a refused run holds off a second F12 until the caller
        ' clears the flag.
        mblnDoubleAction = True

        '----- バグ修正 (2012.03.07) Start -----
        '明細が空の時には実行しない
        If mrsMEISAI.MaxMRows = 1 Then
            ' A row count of 1 means only the trailing "*" input row exists, so there is nothing
            ' to save.
            strMsg = "データが完全に入力されていません。 処理を中止します。"
            MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        '----- バグ修正 (2012.03.07) End -----

        'キー項目入力チェック()の実行 -----
        If enmMode <> 処理Mode.削除 Then       'Add 2004/12/28
            ' In 削除 mode the key fields were loaded from the slip and locked, so they are not
            ' checked again.
            If fncCheck_HeddaKeyValue() = False Then Return False
        End If

        '既データチェック
        If enmMode = 処理Mode.新規 Then                'Add 2004/12/28
            ' True from fncGetDenpCount means the store, date and slip number key is already
            ' taken.
            If fncGetDenpCount() Then
                strMsg = "既にこの伝票はあります。 処理を中止します。"
                MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        '実行確認メッセージ出力
        If gblnIni実行chk = True Then
            ' strMode stays empty when gblnIni実行chk is False, so the progress text then reads only
            ' " 実行中・・・".
            Select Case enmMode
                Case 処理Mode.新規
                    strMode = "　新規登録処理　"
                Case 処理Mode.変更
                    strMode = "　変更登録処理　"
                Case 処理Mode.削除
                    strMode = "　削除処理　"
            End Select
            strMsg = strMode & "を実行してもいよろしいですか？　"
            dtRet = MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dtRet = Windows.Forms.DialogResult.No Then Return False
        End If

        'メッセージ出力

        CntFP.mcntFPstrMsg = strMode & " 実行中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()

        '売変伝票クラスのプロパティセット
        With gobjBHNZAIHYO
            .mintKaisya = gintIni会社
            .mintTENPO = fncCheck_CInt(txtTenpo.Text)
            .mintSTRDATE = fncCheck_CInt(txtSDate.Text)
            .mintDENP = fncCheck_CInt(txtDenp.Text)
            .mlngTANTO = CLng(txtTanto.Text)

            .mintTNMTNO = gintIni端末
            .mstrPGMID = gstrPGMID

            '----- SABA通信対応 (2011.02.15) Start -----
            .mblnAutoRun = False
            '----- SABA通信対応 (2011.02.15) End -----

            '---編集グリッド
            .mintM_udt_Max = mrsMEISAI.MaxMRows - 1
            ' gintReadMax is the row count of the slip last shown by sub表示_伝票.
            .mintM_Raed_Max = gintReadMax
            ' Rows are handed over at the same indices as in gudtMeisai, 1 to mintM_udt_Max; index
            ' 0 holds no grid row.
            ReDim .mudtM(gudtMeisai.Length)     '0行目をカウントしない為１個追加する
            .mudtM = gudtMeisai
        End With

        Select Case enmMode
            Case 処理Mode.新規
                '戻り値代入
                blnRet = gobjBHNZAIHYO.FncInsert_Syori()
                strMsg = "伝票番号 :   " & txtDenp.Text & " を新規登録しました。"
            Case 処理Mode.変更
                '戻り値代入
                blnRet = gobjBHNZAIHYO.FncUpdate_Syori()
                strMsg = "伝票番号 :   " & txtDenp.Text & " を変更登録しました。"
            Case 処理Mode.削除
                '戻り値代入
                blnRet = gobjBHNZAIHYO.FncDelete_Syori()
                strMsg = "伝票番号 :   " & txtDenp.Text & " を削除しました。"
        End Select

        ' Success is reported on the panel line only. Failure gets a message box and clears the
        ' line.
        If blnRet = True Then
            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
        Else
            strMsg = "伝票番号 :   " & txtDenp.Text & " の登録(削除)に失敗しました。"
            MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
        End If

        Return blnRet

    End Function

    ''' <summary>
    ''' Builds one nine-field comma line, the inverse of sub各項目定義変換処理. Numbers are zero-padded; for
    ''' example, level 1 gives "0001" and focus 3 gives "00003". No field may contain a comma,
    ''' because the reader splits on commas.
    ''' </summary>
    Private Function fncMake1Line(ByVal udt項目Data As 項目) As String

        'カンマ 区切りテキスト データ生成
        'INPUT:udt項目 項目定義1項目
        'OUTPUT:なし
        'RETURN: 項目定義1項目カンマ区切り
        '
        '------------------------------------------
        Dim strWRITE_DATA As String

        '項目定義
        strWRITE_DATA = udt項目Data.strName             '名称
        strWRITE_DATA = strWRITE_DATA & "," & Format(udt項目Data.intLevel, "0000")      '使用レベル　　　4桁　　0000　9999
        strWRITE_DATA = strWRITE_DATA & "," & Format(udt項目Data.intInit, "0000")      '初期クリア　　　4桁　　0000　9999
        strWRITE_DATA = strWRITE_DATA & "," & Format(udt項目Data.intIndex, "0000")      '入力順　　　　　4桁　　0000　9999
        strWRITE_DATA = strWRITE_DATA & "," & Format(udt項目Data.intTabStop, "0000")      'カーソル移動　　4桁　　0000　9999
        strWRITE_DATA = strWRITE_DATA & "," & Format(udt項目Data.intFocus, "00000")      'カーソル位置　　5桁　　00000　99999　※0は移動不可
        ' PadLeft(8) right-aligns the clear value in eight characters, so "0" becomes seven spaces
        ' followed by "0". The reader trims it back.
        strWRITE_DATA = strWRITE_DATA & "," & udt項目Data.strNewSet.PadLeft(8)      'クリア値　　　　8バイトまで
        strWRITE_DATA = strWRITE_DATA & "," & udt項目Data.strMemo1       '入力時備考１　　80バイトまで
        strWRITE_DATA = strWRITE_DATA & "," & udt項目Data.strMemo2       '入力時備考２

        fncMake1Line = strWRITE_DATA

    End Function

    ''' <summary>
    ''' Fills header slots 0 to 8 and locks the window chrome. It also binds each header text box to
    ''' its KeyCtrl slot through Tag and mctrlKey.
    ''' </summary>
    Private Sub subInit_HeadPanel()

        '----- ヘッダー情報設定変更 V.2.1 (2004/01/20)
        With CntHP
            .mcntHP_Init()
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle     'プログラムＩＤ設定
            .mcntHP_NAME(1) = gstrName                  '処理名
            .mcntHP_NAME(2) = gstrVER                   'バージョン
            .mcntHP_NAME(3) = "店舗番号:"               '項目名称
            .mcntHP_NAME(4) = gintIni店舗.ToString      '初期値
            .mcntHP_NAME(5) = "端末番号:"               '項目名称
            .mcntHP_NAME(6) = gintIni端末.ToString      '初期値
            .mcntHP_NAME(7) = "担当者:"                 '項目名称
            ' Slot 8 is the staff code that subTANTO_Get reads; slot 9, filled later, holds its
            ' name.
            .mcntHP_NAME(8) = glngIni担当者.ToString    '初期値
        End With

        'スクリーン
        With Me
            .MaximizeBox = False                                '最大化ボタンを消す
            .MinimizeBox = False                                '最小化ボタンを消す
            .ControlBox = False                                 'コントロールボックスを消す
            .StartPosition = FormStartPosition.CenterScreen     'cnt位置     'Add 2004/12/20
            .KeyPreview = True                                  '関数キーを有効にする    'Add 2004/12/22
            ' The window title is the program id followed by the XML title with all spaces
            ' removed.
            .Text = "MT0525" & Replace(.CntHP.mcntHP_NAME(0), " ", "")

            .lblPrnTitle.BorderStyle = BorderStyle.None
            .lblPrinter.BorderStyle = BorderStyle.None
            .lbl処理区分.BorderStyle = BorderStyle.None
        End With

        With Me
            ' Tag carries the slot index that HeddaControl_GotFocus uses to pick the guide
            ' message.
            .txtTenpo.Tag = KeyCtrl.店舗
            .txtTanto.Tag = KeyCtrl.担当者
            .txt値引率.Tag = KeyCtrl.値引率
            .txtSDate.Tag = KeyCtrl.適用日
            .txtDenp.Tag = KeyCtrl.伝票番号

            mctrlKey(KeyCtrl.店舗) = .txtTenpo
            mctrlKey(KeyCtrl.担当者) = .txtTanto
            mctrlKey(KeyCtrl.値引率) = .txt値引率
            mctrlKey(KeyCtrl.適用日) = .txtSDate
            mctrlKey(KeyCtrl.伝票番号) = .txtDenp
        End With
    End Sub

    ''' <summary>
    ''' Defines the label, caption, colors and initial enabled flag of each F-key on CntFP, then
    ''' copies flags 1 to 24 into blnFkeyUse. The mode-dependent routines later change only the
    ''' flags, not the labels.
    ''' </summary>
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)

        Dim i As Integer

        With CntFP

            '-----Fキーボタン初期化
            .mcntFP_Init()

            '-----Fキーパネル情報設定

            'Fキー使用設定
            .mcntFPintF_FUNC(0) = True                  'F0未使用
            .mcntFPintF_FUNC(1) = True                  'F1使用
            .mcntFPstrL_NAME(1) = "F1"                  'F1キーラベル
            .mcntFPstrB_NAME(1) = "終了"                'F1ボタン名称
            .mcntFPcolBColor(1) = Color.LightCoral     'F1ボタン色
            .mcntFPcolFColor(1) = Color.Black           'F1文字色

            .mcntFPintF_FUNC(3) = False                 'F3使用
            .mcntFPstrL_NAME(3) = "F3"                  'F3キーラベル
            .mcntFPstrB_NAME(3) = "中止"                'F3ボタン名称
            .mcntFPcolBColor(3) = Color.LightPink      'F3ボタン色
            .mcntFPcolFColor(3) = Color.Red             'F3文字色

            .mcntFPintF_FUNC(5) = False                 'F5使用
            .mcntFPstrL_NAME(5) = "F5"                  'F5キーラベル
            .mcntFPstrB_NAME(5) = "適用"                'F5ボタン名称
            .mcntFPcolBColor(5) = gcolBフリー            'F5ボタン色
            .mcntFPcolFColor(5) = gcolFフリー            'F5文字色

            '-----
            .mcntFPintF_FUNC(6) = False                 'F6使用
            .mcntFPstrL_NAME(6) = "F6"                  'F6キーラベル
            .mcntFPstrB_NAME(6) = "新規"                'F6ボタン名称
            .mcntFPcolBColor(6) = gcolB新規            'F6ボタン色
            .mcntFPcolFColor(6) = gcolF新規             'F6文字色

            .mcntFPintF_FUNC(7) = False                 'F7使用
            .mcntFPstrL_NAME(7) = "F7"                  'F7キーラベル
            .mcntFPstrB_NAME(7) = "変更"                'F7ボタン名称
            .mcntFPcolBColor(7) = gcolB変更             'F7ボタン色
            .mcntFPcolFColor(7) = gcolF変更             'F7文字色

            .mcntFPintF_FUNC(8) = False                 'F8使用
            .mcntFPstrL_NAME(8) = "F8"                  'F8キーラベル
            .mcntFPstrB_NAME(8) = "削除"                'F8ボタン名称
            .mcntFPcolBColor(8) = gcolB削除             'F8ボタン色
            .mcntFPcolFColor(8) = gcolF削除             'F8文字色

            .mcntFPintF_FUNC(9) = False                 'F9使用/V3 2004/4/9
            .mcntFPstrL_NAME(9) = "F9"                  'F9キーラベル
            .mcntFPstrB_NAME(9) = "印刷"                'F9ボタン名称
            .mcntFPcolBColor(9) = gcolB印字             'F9ボタン色
            .mcntFPcolFColor(9) = gcolF印字             'F9文字色

            .mcntFPintF_FUNC(10) = False                'F10使用/2004/9/20
            .mcntFPstrL_NAME(10) = "F10"                 'F10キーラベル
            .mcntFPstrB_NAME(10) = "値引"                'F10ボタン名称
            .mcntFPcolBColor(10) = gcolBフリー            'F10ボタン色
            .mcntFPcolFColor(10) = gcolFフリー            'F10文字色

            .mcntFPintF_FUNC(11) = False                'F11未使用
            .mcntFPstrL_NAME(11) = "F11"                'F11キーラベル
            .mcntFPstrB_NAME(11) = "検索"               'F11ボタン名称
            .mcntFPcolBColor(11) = System.Drawing.Color.LightGray  'F11ボタン色
            .mcntFPcolFColor(11) = System.Drawing.Color.Black   'F11文字色

            .mcntFPintF_FUNC(12) = False                'F12未使用
            .mcntFPstrL_NAME(12) = "F12"                'F12キーラベル
            .mcntFPstrB_NAME(12) = "実行"               'F12ボタン名称
            .mcntFPcolBColor(12) = System.Drawing.Color.WhiteSmoke 'F12ボタン色
            .mcntFPcolFColor(12) = System.Drawing.Color.DarkGreen   'F12文字色

            .mcntFPintF_FUNC(13) = True                 'F13使用
            .mcntFPstrL_NAME(13) = "F1 "                'F13キーラベル
            .mcntFPstrB_NAME(13) = "担当者"             'F13ボタン名称
            .mcntFPcolBColor(13) = System.Drawing.Color.LightGray   'F13ボタン色
            .mcntFPcolFColor(13) = System.Drawing.Color.Black   'F13文字色


            '使用可否フラグ
            .mcntFPintF_FUNC(15) = True                  'F15
            .mcntFPstrL_NAME(15) = "F3 "            'F15キーラベル
            .mcntFPstrB_NAME(15) = "印刷ｸﾘｱ"               'F15ボタン名称
            .mcntFPcolBColor(15) = System.Drawing.Color.LightPink  'F15ボタン色
            .mcntFPcolFColor(15) = System.Drawing.Color.Red    'F15文字色

            .mcntFPintF_FUNC(17) = True                  'F17
            .mcntFPstrL_NAME(17) = "F5 "            'F17キーラベル
            .mcntFPstrB_NAME(17) = "設定"               'F17ボタン名称
            .mcntFPcolBColor(17) = System.Drawing.Color.LightGray  'F17ボタン色
            .mcntFPcolFColor(17) = System.Drawing.Color.Black   'F17文字色




            '使用可否フラグ
            For i = 1 To 24
                ' The caller's flag array starts as a copy of these settings.
                blnFkeyUse(i) = .mcntFPintF_FUNC(i)
            Next

        End With

    End Sub


    ''' <summary>
    ''' Sets the grid's behavior and records column x ranges for the double-click hit tests. The
    ''' captions depend on mXml画面定義, so the XML must be read first.
    ''' </summary>
    Private Sub subSet_MrsPropaty()        '(2012.03.01)

        With mrsMEISAI
            '縞々カラー
            .AlternateMRowColor = True
            Dim p(1) As System.Drawing.Color
            p(0) = Color.White
            p(1) = Color.FromArgb(192, 255, 255)
            .MRowColorPattern = p

            'Enterキー動作設定
            '明示的にシートコントロールに対するエンターキーの設定

            Dim arr(0) As GrapeCity.Win.ElTabelle.MKeyAction
            arr(0) = GrapeCity.Win.ElTabelle.MKeyAction.RightCell
            ' Enter moves one cell to the right instead of down.
            .Shortcuts.Add(Keys.Enter, arr)

            ' F4無効
            Dim arrNull(0) As Integer
            arrNull(0) = -1

            .Shortcuts.Add(Keys.F4, arrNull)

            '常にハイライトモード
            .KeepHighlighted = False
            ' LineEdit is only the starting edit type; sub処理区分画面設定 and sub表示_伝票 switch it later.
            .EditType = GrapeCity.Win.ElTabelle.EditType.LineEdit

            '入力値を自動的に選択（キー移動時）
            .HighlightEditText = True

            '端部でのカーソルキー動作時に端部で移動
            .ExitOnArrows = True

            '入力による行追加を禁止
            .AllowUserToAddMRows = False


            '▼▼▼複数行項目位置取得
            Dim intCaptionWidth As Integer

            ' Example: with a row header 40 pixels wide and a JAN header cell 100 pixels wide, the
            ' JAN range is 40 to 140. mrsMEISAI_DoubleClick tests this range with strict bounds.
            intCaptionWidth = .RowHeaders.GetColumnWidth(0)
            mintPosX1_mrsJAN = intCaptionWidth
            mintPosX2_mrsJAN = mintPosX1_mrsJAN + .ColumnHeaders(0, 0).Size.Width
            '　商品名称はダブルクリック検索は使えない

            intCaptionWidth = .RowHeaders.GetColumnWidth(0) + .ColumnHeaders.GetColumnWidth(0) + .ColumnHeaders.GetColumnWidth(1)

            ' Starts after the row header and the first two header columns, and spans header cell
            ' (2, 1), the reason caption.
            mintPosX1_mrsRIYU = intCaptionWidth
            mintPosX2_mrsRIYU = mintPosX1_mrsRIYU + .ColumnHeaders(2, 1).Size.Width


            ' コントロールカラムキャプション設定
            .ColumnHeaders(0, 0).Caption = mXml画面定義.XmlSYOHN & "コード*"
            ' A trailing "*" marks the JAN and reason columns.
            .ColumnHeaders(1, 0).Caption = mXml画面定義.XmlHINBAN
            .ColumnHeaders(2, 0).Caption = mXml画面定義.XmlBUMON

            .ColumnHeaders(0, 1).Caption = mXml画面定義.XmlSYOHN & "名称"
            .ColumnHeaders(2, 1).Caption = mXml画面定義.XmlRIYU & "*"

        End With

    End Sub

    ''' <summary>
    ''' Deserializes the screen XML into mXml画面定義 and applies it to the item definitions and header
    ''' controls. Any failure in reading, parsing or converting a definition line ends the
    ''' application after a message, because all three steps share one Try.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        Dim strXmlFileName As String
        Dim sx As System.Xml.Serialization.XmlSerializer
        Dim br As System.IO.StreamReader
        Dim ex As Exception

        ' XMLファイルから読み込むためにシリアライズ
        strXmlFileName = gstrAPL_PATH & C_FILE_MyXML

        sx = New System.Xml.Serialization.XmlSerializer(GetType(frmMT0525.XmlData))

        Try
            br = New System.IO.StreamReader(strXmlFileName, System.Text.Encoding.Default)
            'シリアライズ
            mXml画面定義 = CType(sx.Deserialize(br), XmlData)
            br.Close()
            '品名表示設定
            subXml_to_項目Data()            '●項目定義を各項目に変換

            '項目定義 設定
            sub画面項目セット処理()

        Catch ex
            ' br is still Nothing when the StreamReader constructor itself failed, for example
            ' when the file is missing.
            If Not br Is Nothing Then br.Close()
            Dim strMSG As String
            strMSG = "運用設定情報の取得エラー" & vbCrLf & "プログラムを終了します"
            MessageBox.Show(strMSG, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End Try


    End Sub

    ''' <summary>
    ''' Splits each definition line into gudt項目Data. Slots 0 and 1 get only the title and printer
    ''' names, slot 2 gets 伝票印刷, and the KeyCtrl slots get the five header items. Each line needs at
    ''' least nine fields, or the conversion raises and the reader's Catch ends the program.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        gudt項目Data(0).strName = mXml画面定義.XmlTitle
        gudt項目Data(1).strName = mXml画面定義.XmlMyPrinter
        Dim strData() As String

        strData = Split(mXml画面定義.Xml伝票印刷, ",")
        sub各項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml店舗, ",")
        sub各項目定義変換処理(strData, KeyCtrl.店舗)

        strData = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(strData, KeyCtrl.担当者)

        strData = Split(mXml画面定義.Xml値引率, ",")
        sub各項目定義変換処理(strData, KeyCtrl.値引率)

        strData = Split(mXml画面定義.Xml適用日, ",")
        sub各項目定義変換処理(strData, KeyCtrl.適用日)

        strData = Split(mXml画面定義.Xml伝票番号, ",")
        sub各項目定義変換処理(strData, KeyCtrl.伝票番号)

    End Sub

    ''' <summary>
    ''' The field order matches fncMake1Line. CInt raises on any non-numeric value in fields 1 to 5.
    ''' The clear value and memo 1 are fully trimmed; memo 2 is trimmed only at the end.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        gudt項目Data(intI).strName = strData(0)                                '項目　　　　　名称
        gudt項目Data(intI).intLevel = CInt(strData(1))       '使用レベル
        gudt項目Data(intI).intInit = CInt(strData(2))        '初期クリア
        gudt項目Data(intI).intIndex = CInt(strData(3))       '入力順
        gudt項目Data(intI).intTabStop = CInt(strData(4))     'カーソル移動
        gudt項目Data(intI).intFocus = CInt(strData(5))       'カーソル位置
        gudt項目Data(intI).strNewSet = strData(6).Trim        'クリア値
        gudt項目Data(intI).strMemo1 = strData(7).Trim          '入力時備考１
        gudt項目Data(intI).strMemo2 = strData(8).TrimEnd         '入力時備考２

    End Sub

    ''' <summary>
    ''' Applies each header slot's definition to its caption label, its input control and its
    ''' optional name label.
    ''' </summary>
    Private Sub sub画面項目セット処理()

        With Me
            subSet画面項目属性(KeyCtrl.店舗, .lblTenpoCD, .txtTenpo, .lblTenpoNM)
            subSet画面項目属性(KeyCtrl.担当者, .lblTantoCD, .txtTanto, .lblTantoNM)
            subSet画面項目属性(KeyCtrl.値引率, .lbl値引率CD, .txt値引率, .lblPersent)
            subSet画面項目属性(KeyCtrl.適用日, .lblSDate, .txtSDate)
            subSet画面項目属性(KeyCtrl.伝票番号, .lblDenp, .txtDenp)
        End With

    End Sub
    ''' <summary>
    ''' Everything is hidden first and shown again only when intLevel is above 0; a level of "0000"
    ''' keeps the caption, input and name label hidden. TabIndex comes from intIndex, and TabStop is
    ''' on for any non-zero intTabStop.
    ''' </summary>
    Private Sub subSet画面項目属性(ByVal intI As Integer, ByVal lbl項目名 As System.Windows.Forms.Label, ByVal NnsTxt As System.Windows.Forms.Control, Optional ByVal lblコメント As System.Windows.Forms.Label = Nothing)

        If lbl項目名 IsNot Nothing Then lbl項目名.Visible = False
        NnsTxt.Visible = False
        If Not lblコメント Is Nothing Then lblコメント.Visible = False

        With gudt項目Data(intI)
            If .intLevel > 0 Then
                If lbl項目名 IsNot Nothing Then lbl項目名.Visible = True
                NnsTxt.Visible = True
                If lbl項目名 IsNot Nothing Then lbl項目名.Text = Trim(.strName)
                NnsTxt.TabIndex = .intIndex
                NnsTxt.TabStop = (.intTabStop <> 0)

                If lblコメント IsNot Nothing Then lblコメント.Visible = True

            End If
        End With

    End Sub

    ''' <summary>
    ''' For each of the six master names, a missing XML element gets its default text and leaves the
    ''' matching not-registered message unchanged. A name that is present also builds that message;
    ''' for example, a name X gives "X 未登録". The result is copied into gudtMasterName.
    ''' </summary>
    Private Sub subCheckMasterName()

        'マスター名称設定
        If mXml画面定義.XmlTENPO Is Nothing Then
            mXml画面定義.XmlTENPO = "店舗"
        Else
            gstrMsg店舗未登録 = mXml画面定義.XmlTENPO & " 未登録"
        End If
        gudtMasterName.XmlTENPO = mXml画面定義.XmlTENPO

        If mXml画面定義.XmlBUMON Is Nothing Then
            mXml画面定義.XmlBUMON = "部門"
        Else
            gstrMsg部門未登録 = mXml画面定義.XmlBUMON & " 未登録"
            gstrMsg部門扱い = mXml画面定義.XmlBUMON & "扱い"

        End If
        gudtMasterName.XmlBUMON = mXml画面定義.XmlBUMON

        If mXml画面定義.XmlRIYU Is Nothing Then
            mXml画面定義.XmlRIYU = "理由"
        Else
            gstrMsg理由未登録 = mXml画面定義.XmlRIYU & " 未登録"
        End If
        gudtMasterName.XmlRIYU = mXml画面定義.XmlRIYU

        If mXml画面定義.XmlSYOHN Is Nothing Then
            mXml画面定義.XmlSYOHN = "商品"
        Else
            gstrMsg商品未登録 = mXml画面定義.XmlSYOHN & " 未登録"
        End If
        gudtMasterName.XmlSYOHN = mXml画面定義.XmlSYOHN

        If mXml画面定義.XmlHINBAN Is Nothing Then
            mXml画面定義.XmlHINBAN = "品番"
        Else
            gstrMsg品番未登録 = mXml画面定義.XmlHINBAN & " 未登録"
        End If
        gudtMasterName.XmlHINBAN = mXml画面定義.XmlHINBAN

        If mXml画面定義.XmlTANTO Is Nothing Then
            mXml画面定義.XmlTANTO = "担当者"
        Else
            gstrMsg担当者未登録 = mXml画面定義.XmlTANTO & " 未登録"
        End If
        gudtMasterName.XmlTANTO = mXml画面定義.XmlTANTO
    End Sub

    ''' <summary>
    ''' Enter on the slip number accepts the header keys and opens the grid. In 新規 an empty number
    ''' is replaced with the next sequence number. The keys are then checked, duplicates are
    ''' refused, and the screen switches to the matching grid state.
    ''' </summary>
    Private Sub txtDenp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenp.KeyDown
        Dim strRtn As String = ""

        If e.KeyCode <> Keys.Return Then Exit Sub

        ' Only in 新規 with an empty box; a typed number is kept and then checked against existing
        ' slips.
        If genmMode = 処理Mode.新規 And txtDenp.Text = "" Then
            gobjBHNZAIHYO.pfcGetBHNZYSEQ_999()
            txtDenp.Text = gobjBHNZAIHYO.mintBHNZYSEQ_999.ToString
            txtDenp.Refresh()
        End If

        '画面のキー項目をチェックする
        If fncCheck_HeddaKeyValue() = False Then Exit Sub

        '既データチェック
        If genmMode = 処理Mode.新規 Then                'Add 2004/12/28
            ' A duplicate key is refused here, before the grid opens, and fnc実行処理 checks for it
            ' again.
            If fncGetDenpCount() Then
                strRtn = "既にこの伝票はあります。 処理を中止します。"
                MessageBox.Show(strRtn, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If


        Select Case genmMode
            Case 処理Mode.新規
                ' Switches to the entry key set and locks the store inputs; the date and slip
                ' number boxes are not locked here.
                sub処理区分Fkey設定(genmMode)
                With Me
                    .txtTenpo.Enabled = False
                    .cboTenpo.Enabled = False
                End With

                '----- バグ修正 (2011.12.19) Start -----
                If mrsMEISAI.MaxMRows = 0 Then
                    ' An empty grid gets its single input row, marked "*", so product entry can
                    ' start.
                    mrsMEISAI.MaxMRows = 1
                    mrsMEISAI.RowHeaders(0, 0, 0).Caption = "*"    'キーカラム表示
                End If
                '----- バグ修正 (2011.12.19) End -----

                mrsMEISAI.Focus()

                'row,col複数行表示
                mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.FirstCell)
                ' Moves the cursor to the first cell of the first row.
                mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.LeftCell)

            Case 処理Mode.変更, 処理Mode.削除

                ' An empty grid loads the slip from the keys. Once rows are shown, Enter only
                ' returns focus to the grid.
                If mrsMEISAI.MaxMRows = 0 Then
                    If fncGet_伝票() = True Then
                        sub表示_伝票()
                    End If
                Else
                    mrsMEISAI.Focus()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' The name label follows the typed store code on every validated exit.
    ''' </summary>
    Private Sub txtTenpo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo.Validated
        lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
        lblTenpoNM.Refresh()
    End Sub

    ''' <summary>
    ''' The staff name label follows the typed code in the same way.
    ''' </summary>
    Private Sub txtTanto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTanto.Validated
        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
        lblTantoNM.Refresh()
    End Sub

    ''' <summary>
    ''' Looks up the text of an NnsTextBox in dtb. Returns 0 when skipped (cancel flag set or the
    ''' box reports its own error), 1 with strNM set when found, and -1 when the code is not
    ''' registered. Unregistered input is accepted only when bln未登録_許可 is True; otherwise it is
    ''' selected and refocused.
    ''' </summary>
    Private Function fncGetNM(ByVal bln未登録_許可 As Boolean, ByVal sender As Object, ByRef strNM As String, ByVal dtb As DataTable) As Integer
        '---- ①Validated ----
        'INPUT : sender 入力コントロール
        '        dtb 使用するマスター・テーブル
        'OUTPUT: strNM 取得したマスター名称
        'RETURN: fncGetNM 0:未処理、1:正常、-1:マスター未登録
        '------------------------------------------
        Dim strGetText As String
        Dim strGetNM As String = ""
        Dim ctrl As NnsTextBox.NnsTextBox = CType(sender, NnsTextBox.NnsTextBox)

        fncGetNM = 0

        mblnERR_On = True
        If mblnChk_Cancel Or ctrl.NnsErrValue Then
            '処理なし
        ElseIf ctrl.Text = "" Then
            '----- バグ修正(2011.08.31)
            '伝票キー参照型マスタ必須チェック
            ctrl.Focus()
            ' An empty box is sent back to the user, and the function returns 0.
            mblnERR_On = True
        Else
            strGetText = ctrl.Text

            strGetNM = fncGetNM_MyTable(dtb, strGetText)

            ' fncGetNM_MyTable signals a missing code with the text "未登録", which is compared
            ' literally.
            If strGetNM <> "未登録" Then                       '名称取得OK

                ctrl.Text = strGetText
                mblnERR_On = False
                strNM = strGetNM
                fncGetNM = 1

            Else                                            '名称未登録

                fncGetNM = -1
                If bln未登録_許可 = True Then           '未登録許可
                    mblnERR_On = False
                Else
                    '未登録不可ならば再入力
                    ctrl.SelectAll()
                    ctrl.Focus()
                    mblnERR_On = True
                End If

            End If
        End If

        mblnChk_Cancel = False

    End Function

    ''' <summary>
    ''' Resets header slots 2 to 7. A slot is cleared when its clear flag intInit is above 0 or when
    ''' bln初期化 is True; mblnChk_Cancel keeps the lookup routines idle meanwhile.
    ''' </summary>
    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)

        Dim i As Integer

        'キーコントロール 初期クリア
        For i = 2 To 7
            If gudt項目Data(i).intInit > 0 Or bln初期化 Then     '初期クリア　0以上
                mblnChk_Cancel = True
                Select Case i
                    Case 2
                        '伝票印刷は入力コントロールなし
                    Case KeyCtrl.店舗
                        ' A pinned processing store takes precedence over the terminal's initial
                        ' store, matching subInitDB.
                        If gintIni処理店舗 <> 99999 Then
                            mctrlKey(i).Text = gintIni処理店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                        Else
                            mctrlKey(i).Text = gintIni店舗.ToString
                            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                        End If
                    Case KeyCtrl.担当者
                        '----- バグ修正 (2010.08.10)
                        mctrlKey(i).Text = glngIni担当者.ToString                               '担当者コードセット
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)
                    Case KeyCtrl.値引率
                        mctrlKey(i).Text = gudt項目Data(i).strNewSet
                    Case KeyCtrl.適用日
                        ' A clear value that fncCheck_CInt reads as 0 leaves the date empty. Any
                        ' other value, for example "1", sets today's date as yyyy/MM/dd.
                        If 0 = fncCheck_CInt(gudt項目Data(i).strNewSet) Then
                            mctrlKey(i).Text = ""
                        Else
                            mctrlKey(i).Text = Format(Today, "yyyy/MM/dd")
                        End If

                    Case Else
                        mctrlKey(i).Text = gudt項目Data(i).strNewSet
                End Select
            End If

        Next i

        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Focuses the first header slot from 2 to 7 whose intFocus is above 0; for example, if only
    ''' 適用日 has a focus value, txtSDate gets focus. If no slot qualifies, focus stays where it is.
    ''' </summary>
    Private Sub subSetFocus_KeyControl()

        Dim i As Integer

        'キーコントロール フォーカスセット
        mblnChk_Cancel = True

        For i = 2 To 7
            If gudt項目Data(i).intFocus > 0 Then
                mctrlKey(i).Focus()
                mblnChk_Cancel = False
                Exit Sub
            End If
        Next i

        mblnChk_Cancel = False

    End Sub
    ''' <summary>
    ''' Validates the header before the grid is used and before F12. Empty fields are checked in
    ''' slot order 3 to 7, and the first empty one is reported and focused; 値引率 may be empty. Then
    ''' the store and the staff must exist in their masters, store first. A slip number of 0 returns
    ''' False without a message.
    ''' </summary>
    Private Function fncCheck_HeddaKeyValue() As Boolean
        Dim strMsg As String = ""
        Dim i As Integer

        'キー項目空白チェック
        For i = 3 To 7
            If mctrlKey(i).Text = "" Then

                Select Case i
                    Case KeyCtrl.店舗
                        strMsg = "店舗番号の入力がありません"
                        Exit For
                    Case KeyCtrl.担当者
                        strMsg = "担当者の入力がありません"
                        Exit For
                    Case KeyCtrl.値引率
                        '値引率は空白でもチェックしない
                    Case KeyCtrl.適用日
                        strMsg = "適用日の入力がありません"
                        Exit For
                    Case KeyCtrl.伝票番号
                        strMsg = "伝票番号の入力がありません"
                        Exit For
                    Case Else
                        Exit For
                End Select

            End If
        Next

        If strMsg <> "" Then
            'エラー表示
            MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(i).Focus()
            Return False
        End If

        'マスタ未登録でないかチェック
        If fncGetNM_MyTable(gdtbTENPO, CInt(txtTenpo.Text)) = "未登録" Then
            ' Only the first failing master is reported; the staff check runs only if the store
            ' passed.
            strMsg = "店舗番号の登録がありません"
            i = KeyCtrl.店舗
        End If
        If strMsg = "" Then
            If fncGetNM_MyTable(gdtbTANTO, CInt(txtTanto.Text)) = "未登録" Then
                strMsg = "担当者番号の登録がありません"
                i = KeyCtrl.担当者
            End If
        End If
        If strMsg <> "" Then
            'エラー表示
            MessageBox.Show(strMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(i).Focus()
            Return False
        End If

        If CInt(mctrlKey(KeyCtrl.伝票番号).Text.Trim) = 0 Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Shows the focused header field's memo 1 on the panel line as its guide text, looked up
    ''' through the control's Tag.
    ''' </summary>
    Private Sub HeddaControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                        Handles txtSDate.GotFocus, _
                                                                txtDenp.GotFocus, _
                                                                txtTenpo.GotFocus, _
                                                                txtTanto.GotFocus, _
                                                                txt値引率.GotFocus

        'ガイドメッセージ表示


        If gblnFlgGuidMsg残す = True Then
            ' One-shot: after F12 the result message survives exactly one focus change into the
            ' header.
            gblnFlgGuidMsg残す = False
            Exit Sub
        End If

        Dim i As Integer

        i = CInt(CType(sender, System.Windows.Forms.Control).Tag)              '項目配列検索用インデックス

        CntFP.mcntFPstrMsg = gudt項目Data(i).strMemo1
        CntFP.cntsubFP_Disp(5)

    End Sub

    ''' <summary>
    ''' Home opens the store search. A cancelled search returns -1, and the name label is rebuilt
    ''' from whatever code is in the box.
    ''' </summary>
    Private Sub txtTenpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo.KeyDown
        Dim lngRC As Long

        Select Case e.KeyCode
            Case Keys.Home      '検索
                lngRC = fnc検索ByMasterGet(MST_店舗, lblTenpoNM)
                ' On success fnc検索ByMasterGet has already filled lblTenpoNM and moved focus to the
                ' next control.
                If lngRC > -1 Then
                    txtTenpo.Text = lngRC.ToString
                Else
                    lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
                End If

        End Select


        lblTenpoNM.Refresh()

    End Sub

    ''' <summary>
    ''' Double-clicking the box or clicking its caption opens the same search. Locked inputs, such
    ''' as a pinned store, ignore it.
    ''' </summary>
    Private Sub txtTenpo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                Handles txtTenpo.DoubleClick, _
                                                        lblTenpoCD.Click
        Dim lngRC As Long

        If txtTenpo.Enabled = False Then Return

        lngRC = fnc検索ByMasterGet(MST_店舗, lblTenpoNM)
        ' A chosen code moves focus on to staff; a cancelled search returns to the store box.
        If lngRC > -1 Then
            txtTenpo.Text = lngRC.ToString
            txtTanto.Focus()
        Else
            lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtTenpo.Text))
            txtTenpo.Focus()
        End If

        lblTenpoNM.Refresh()
    End Sub

    ''' <summary>
    ''' The same Home search as the store box, for staff. The chosen code is entered without the
    ''' subTANTO_Get password check.
    ''' </summary>
    Private Sub txtTanto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanto.KeyDown
        Dim lngRC As Long

        Select Case e.KeyCode
            Case Keys.Home      '検索
                lngRC = fnc検索ByMasterGet(MST_担当者, lblTantoNM)
                If lngRC > -1 Then
                    txtTanto.Text = lngRC.ToString
                Else
                    lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
                End If

                lblTantoNM.Refresh()

        End Select

    End Sub

    ''' <summary>
    ''' A chosen staff code moves focus on to the discount rate; cancel returns to the staff box.
    ''' </summary>
    Private Sub txtTanto_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTanto.DoubleClick, lblTantoCD.Click
        Dim lngRC As Long

        If txtTanto.Enabled = False Then Return

        lngRC = fnc検索ByMasterGet(MST_担当者, lblTantoNM)
        If lngRC > -1 Then
            txtTanto.Text = lngRC.ToString
            txt値引率.Focus()
        Else
            lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
            txtTanto.Focus()
        End If

        lblTantoNM.Refresh()
    End Sub

    Private Sub cboTenpo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDown
        ' The drop-down is widened by the name label's width while open, and narrowed again when
        ' it closes.
        cboTenpo.Width += lblTenpoNM.Width

    End Sub
    Private Sub cboTenpo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDownClosed
        cboTenpo.Width -= lblTenpoNM.Width
        txtTanto.Focus()
    End Sub
    ''' <summary>
    ''' The combo index is used directly as a row index of gdtbTENPO, so the combo items must be in
    ''' the same order as that table's rows.
    ''' </summary>
    Private Sub cboTenpo_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTenpo.SelectionChangeCommitted

        txtTenpo.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("CD").ToString
        lblTenpoNM.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("NM").ToString

        txtTanto.Focus()
    End Sub

    ''' <summary>
    ''' Widens the staff combo while open by the staff name label's width, like the store combo.
    ''' </summary>
    Private Sub cboTanto_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDown
        cboTanto.Width += lblTantoNM.Width
    End Sub
    Private Sub cboTanto_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDownClosed
        cboTanto.Width -= lblTantoNM.Width
        txt値引率.Focus()
    End Sub
    ''' <summary>
    ''' The index maps straight to gdtbTANTO rows, as with the store combo.
    ''' </summary>
    Private Sub cboTanto_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTanto.SelectionChangeCommitted

        txtTanto.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("CD").ToString
        lblTantoNM.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("NM").ToString

        txt値引率.Focus()
    End Sub

    ''' <summary>
    ''' Picks the apply date from the calendar. Focus moves to the slip number only when
    ''' mFrmMCalender reports that a date was chosen.
    ''' </summary>
    Private Sub lblSDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSDate.Click
        subShowCalendar(txtSDate)

        If mFrmMCalender.mblnOutFlag = True Then
            txtDenp.Focus()
        End If
    End Sub

    '----- カレンダーコントロール追加 2006/02/08 (2巡目更新)
    Private Sub txtSDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate.KeyDown

        Select Case e.KeyCode

            Case Keys.Home

                ' Whether a date was chosen is read afterwards from mFrmMCalender.mblnOutFlag.
                subShowCalendar(sender)             ' 値を直接返さない場合

                If mFrmMCalender.mblnOutFlag = True Then
                    txtDenp.Focus()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' LockCell toggles the row's delete check in both the grid and gudtMeisai(row + 1); for
    ''' example, row 0 toggles gudtMeisai(1). subTotal_Mrs then leaves checked rows out of the
    ''' totals.
    ''' </summary>
    Private Sub mrsMEISAI_CellNotify(ByVal sender As Object, _
    ByVal e As GrapeCity.Win.ElTabelle.MCellNotifyEventArgs) _
    Handles mrsMEISAI.CellNotify

        '複数行セルイベント　KeyPreview = True ← フォームのプロパティ

        '取得中行番号
        Dim intMRowIndex As Integer = mrsMEISAI.ActiveMRowIndex
        '列キーの選択
        Select Case e.Name
            Case GrapeCity.Win.ElTabelle.CellNotifyEvents.UnLockCell

            Case GrapeCity.Win.ElTabelle.CellNotifyEvents.LockCell
                If CInt(mrsMEISAI(intMRowIndex, "chkDelete").Value) = 0 Then '--登録対象データ設定
                    mrsMEISAI(intMRowIndex, "chkDelete").Value = 1
                    gudtMeisai(intMRowIndex + 1).intchkDelete = 1
                Else
                    mrsMEISAI(intMRowIndex, "chkDelete").Value = 0
                    gudtMeisai(intMRowIndex + 1).intchkDelete = 0
                End If

                subTotal_Mrs()      '----- 合計額更新処理呼出し
        End Select

    End Sub

    ''' <summary>
    ''' Shows a per-column guide on the panel when a cell enters edit. The check-column text depends
    ''' on whether the mode is 新規.
    ''' </summary>
    Private Sub mrsMEISAI_EnterEdit(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MEnterEditEventArgs) Handles mrsMEISAI.EnterEdit

        Dim strKey As String = mrsMEISAI.ActiveCellKey


        Select Case strKey

            Case "JAN"
                CntFP.mcntFPstrMsg = mXml画面定義.XmlSYOHN & "コードを入力してください。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で検索画面表示"
            Case "UKINS_NEW"
                CntFP.mcntFPstrMsg = "新売単価(税込み)を入力して下さい。"
            Case "RIYU"
                CntFP.mcntFPstrMsg = mXml画面定義.XmlRIYU & "コードを入力してください。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で検索画面表示"

            Case "chkDelete"
                If genmMode = 処理Mode.新規 Then
                    CntFP.mcntFPstrMsg = "この行を取り消す（登録しない）場合、チェックして下さい"
                Else
                    CntFP.mcntFPstrMsg = "この行を削除する場合、チェックして下さい"
                End If
        End Select

        CntFP.cntsubFP_Disp(5)
    End Sub

    Private Sub mrsMEISAI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mrsMEISAI.KeyDown
        Dim intMRow As Integer
        intMRow = mrsMEISAI.ActiveMRowIndex
        ' No active row, for example in an empty grid, means there is nothing to do.
        If intMRow < 0 Then Exit Sub
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Left


            Case System.Windows.Forms.Keys.Right


            Case System.Windows.Forms.Keys.Up


            Case System.Windows.Forms.Keys.Down


            Case System.Windows.Forms.Keys.Home

                Select Case mrsMEISAI.ActiveCellKey
                    Case "JAN"

                        ' Home in the JAN cell opens the product picker. On a pick the cell text
                        ' is set and the cursor jumps to the new price; leaving the JAN cell runs
                        ' LeaveCell, which checks the new code.
                        If mrsSYOHN_GET() Then
                            '新売単価へ
                            mrsMEISAI.ActiveCellKey = "UKINS_NEW"
                            e.Handled = True
                        End If

                    Case "RIYU"
                        If mrsRIYU_GET() Then
                            '理由へ
                            e.Handled = True
                        End If
                End Select
        End Select


    End Sub

    ''' <summary>
    ''' Opens a product picker and writes the chosen code into the active grid cell, returning True
    ''' on a pick. gblnSenmonten selects between the two pickers; both receive the company and the
    ''' typed store.
    ''' </summary>
    Private Function mrsSYOHN_GET() As Boolean
        'INPUT  :なし
        'OUTPUT :なし
        'RETUEN :false:戻り, true:次へ

        Dim blnRet As Boolean
        Dim frmSyohnGet As frmMT2_SYOHN_GET.mFrmMT2_SYOHN_GET
        Dim frmSyohnSelect As frmSYOHN_SELECT.mFrmSYOHN_SELECT

        If gblnSenmonten Then
            frmSyohnGet = New frmMT2_SYOHN_GET.mFrmMT2_SYOHN_GET

            With frmSyohnGet
                .mcnnMate = gobjCommDB.mcnnMate
                .mobjCmn = gobjCommDB
                .mintInKaisya = gintIni会社
                .mintInTenpo = fncCheck_CInt(txtTenpo.Text)
                ' When gintSyohnTenpoLock is 1, this picker gets store 0; the other picker
                ' receives the lock value itself.
                If gintSyohnTenpoLock = 1 Then
                    .mintInTenpo = 0
                End If
                .mblnInColorNameType = gblnColorNameType
                .mblnInSizeNameType = gblnSizeNameType
                .mbln初期表示 = False

                '----- ﾌｫｰﾑを表示する
                .ShowDialog()

                Me.Refresh()

                If .mblnOutFlag = True Then
                    mrsMEISAI.ActiveCell.Text = .mlngOutCD.ToString
                    blnRet = True
                Else
                    blnRet = False
                End If
            End With
        Else
            frmSyohnSelect = New frmSYOHN_SELECT.mFrmSYOHN_SELECT

            With frmSyohnSelect

                .CommDB = gobjCommDB
                .mintInKaisya = gintIni会社          '--2015/06/30
                .mintInTENPO = fncCheck_CInt(txtTenpo.Text)
                .mintSyohnTenpoLock = gintSyohnTenpoLock

                .mblnMultiSelect = False        'V2.0.20060412
                .mbln初期表示 = False

                '----- ﾌｫｰﾑを表示する
                .ShowDialog()

                Me.Refresh()


                If .mblnOutFlag = True Then
                    mrsMEISAI.ActiveCell.Text = .mudtOutSYOHN(0).lngCD.ToString
                    blnRet = True
                Else
                    blnRet = False
                End If

            End With
        End If

        Return blnRet

    End Function

    ''' <summary>
    ''' Configures the shared gFrmMs_Get for reason codes 0 to 999, using the fixed master numbers
    ''' set below, and writes the chosen code into the active cell.
    ''' </summary>
    Private Function mrsRIYU_GET() As Boolean
        'INPUT  :なし
        'OUTPUT :なし
        'RETUEN :false:戻り, true:次へ

        With gFrmMs_Get

            'マスタ検索条件セット
            '----- 共通基本区分マスタへ変更 (2010.11.12) Start -----
            .mintInMaster = 13                           '検索マスター
            .mintInMasterSub = 39       '検索サブマスター

            .mintInKaisya = gintIni会社       'Add 会社コード 06/07/18

            .mblnInCond1_Flag = True

            .mstrInCond1_Name = mXml画面定義.XmlRIYU & ":"
            .mlngInCond1_From = 0
            .mlngInCond1_To = 999
            '----- 共通基本区分マスタへ変更 (2010.11.12) End -----

            .mblnInCond2_Flag = False           '使用しない

            .mstrInCond2_Name = ""              '検索項目２名称
            .mlngInCond2_From = 0               '検索項目２開始
            .mlngInCond2_To = 0                 '検索項目２終了

        End With


        ' Raised while the modal dialog is open, so lookups triggered by focus changes stay idle.
        mblnChk_Cancel = True
        gFrmMs_Get.ShowDialog()
        mblnChk_Cancel = False
        Me.Refresh()


        '検索結果
        With gFrmMs_Get
            If .mblnOutFlag = True Then

                mrsMEISAI.ActiveCell.Text = .mlngOutCD.ToString
                Return True

            End If
        End With

        Return False

    End Function


    ''' <summary>
    ''' Opens a search only when the active cell and the last mouse-down x agree on a column: JAN
    ''' opens the product picker, RIYU the reason picker. Example: with the JAN range 40 to 140, a
    ''' double-click at x 90 on a JAN cell opens the picker, but one at x 140 does not.
    ''' </summary>
    Private Sub mrsMEISAI_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrsMEISAI.DoubleClick

        Dim intTarget As Integer

        If mrsMEISAI.MaxMRows <= 0 OrElse mrsMEISAI.ActiveCellKey <> "JAN" Then
            intTarget = 0
        Else
            intTarget = 1
        End If

        If intTarget And (mintPosX1_mrsJAN < mintMouseX And mintMouseX < mintPosX2_mrsJAN) Then

            'JANへ
            If mrsSYOHN_GET() Then
                '新売単価へ
                mrsMEISAI.ActiveCellKey = "UKINS_NEW"
            End If

        Else
            Dim intTargetRIYU As Integer

            If mrsMEISAI.MaxMRows <= 0 OrElse mrsMEISAI.ActiveCellKey <> "RIYU" Then
                intTargetRIYU = 0
            Else
                intTargetRIYU = 1
            End If

            If intTargetRIYU And (mintPosX1_mrsRIYU < mintMouseX And mintMouseX < mintPosX2_mrsRIYU) Then
                mrsRIYU_GET()
            End If
        End If    '----- 取消アクション修正(2010.3.13) -----


    End Sub

    ''' <summary>
    ''' Validates the cell being left. Any move other than the calendar popup counts as an arrow
    ''' move, which lets an unchanged JAN pass without a new lookup. A result of 0 redraws the row
    ''' and totals; anything else cancels the move and keeps the cursor in the cell.
    ''' </summary>
    Private Sub mrsMEISAI_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MLeaveCellEventArgs) Handles mrsMEISAI.LeaveCell

        Dim intMrow As Integer
        Dim blnChkArrow As Boolean
        Dim intRet As Integer

        intMrow = mrsMEISAI.ActiveMRowIndex
        blnChkArrow = False

        If e.MoveStatus <> GrapeCity.Win.ElTabelle.MoveStatus.CalendarPopup Then
            blnChkArrow = True
        End If

        intRet = fncCheckSet_MrsValue(sender, blnChkArrow)
        If intRet = 0 Then
            subDisp_MeisaiArray(intMrow)        '----- 明細配列表示処理(V4 2004/08/23)
            subTotal_Mrs()
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the grid. A non-negative result redraws the row and totals; a failure
    ''' on a row other than the last returns focus to the grid.
    ''' </summary>
    Private Sub mrsMEISAI_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrsMEISAI.Validated
        Dim intMROW As Integer
        Dim blnChkArrow As Boolean = True   '----- バグ修正 (2013.01.11)

        intMROW = mrsMEISAI.ActiveMRowIndex
        If intMROW < 0 Then Exit Sub

        If fncCheckSet_MrsValue(sender, blnChkArrow) >= 0 Then       '----- バグ修正 (2013.01.11)
            subDisp_MeisaiArray(intMROW)        '----- 明細配列表示処理(V4 2004/08/23)
            subTotal_Mrs()
        ElseIf intMROW + 1 < mrsMEISAI.MaxMRows Then                '----- バグ修正 (2013.01.11)
            mrsMEISAI.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Checks the active cell and stores its value for row + 1. Returns 0 when the value is
    ''' accepted and -1 to keep the user in the cell. A valid JAN on the input row numbers that row
    ''' and appends a new "*" row.
    ''' </summary>
    Private Function fncCheckSet_MrsValue(ByVal sender As Object, ByVal bln矢印key As Boolean) As Integer
        '----- データセットチェック (2013.01.11)

        Dim intMRowIndex As Integer = mrsMEISAI.ActiveMRowIndex

        Dim strErrMsg As String = ""

        '配列拡張
        If gudtMeisai.Length <= mrsMEISAI.MaxMRows Then
            ' Once Length reaches the row count, both arrays grow to five past it; for example,
            ' Length 6 with 6 rows becomes indices 0 to 11. This keeps index row + 1 in range as
            ' rows are appended.
            ReDim Preserve gudtMeisai(mrsMEISAI.MaxMRows + 5)                ' 追加・複写モードで最終行の２行目から設定
            ReDim Preserve gudtIniValue(mrsMEISAI.MaxMRows + 5)
        End If

        Select Case mrsMEISAI.ActiveCellKey

            Case "JAN"

                '既存入力削除の場合
                If mrsMEISAI.ActiveCell.Text = "0" Then
                    ' A JAN of "0" is allowed only on the input row, where it means nothing was
                    ' entered.
                    If intMRowIndex = mrsMEISAI.MaxMRows - 1 Then
                        Return 0
                    Else
                        Return -1       '----- バグ修正 (2013.01.11)
                    End If
                End If


                '入力が数値かをチェック
                If fncCheckJAN_Tool(mrsMEISAI.ActiveCell.Text, mblnChk_Cancel) = False Then
                    ' Non-numeric input is rejected here; fncCheckJAN_Tool receives mblnChk_Cancel
                    ' as its second argument.
                    Return -1
                End If


                ' An unchanged code left by an arrow move is accepted without rechecking. Moving
                ' through a filled row therefore does not repeat the master lookup, which would
                ' reset the row's new prices to 0.
                If gudtMeisai(intMRowIndex + 1).lngJAN = CLng(mrsMEISAI.ActiveCell.Text) Then
                    '前回と同じ商品コード
                    If bln矢印key Then     '2004/08/03 Add 追加行が無理矢理カレントセルになるため
                        Return 0
                    End If
                End If

                'インサートデータ 行重複チェック
                If fncCheck_RedundantJan(intMRowIndex) >= 0 Then Return -1

                ' Looks the product up and fills the row arrays; any returned text is the error to
                ' show.
                strErrMsg = fncCell_JAN(intMRowIndex)             '----- 戻り値 "" 正常

                If strErrMsg <> "" Then
                    If Not mblnChk_Cancel Then        'キャンセル
                        MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return -1
                Else
                    '新規入力対応 2004/05/14
                    If intMRowIndex + 1 = mrsMEISAI.MaxMRows Then
                        ' The row just filled gets its number: row 0 becomes "1", MaxMRows goes
                        ' from 1 to 2, and the new last row is marked "*".
                        mrsMEISAI.RowHeaders(intMRowIndex, 0, 0).Caption = CStr(intMRowIndex + 1)
                        mrsMEISAI.MaxMRows += 1
                        mrsMEISAI.RowHeaders(mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"
                    End If

                    ' After Enter the cursor goes to the new price; after an arrow move it goes
                    ' where the arrow sends it.
                    If bln矢印key = False Then     '2004/08/03 Add 追加行が無理矢理カレントセルになるため
                        mrsMEISAI.ActiveCellKey = "UKINS_NEW"
                    End If
                End If

            Case "UKINS_NEW"
                ' CDec and CInt take the cell text as typed, and the value is stored for row + 1.
                subCell_UKINS_NEW(intMRowIndex, CDec(mrsMEISAI.ActiveCell.Text))

            Case "RIYU"
                subCell_RIYU(intMRowIndex, CInt(mrsMEISAI.ActiveCell.Text))

        End Select

        Return 0

    End Function

    ''' <summary>
    ''' Returns -1 when there is no duplicate; otherwise shows a message and returns the index of
    ''' the first other row holding the same JAN. A non-negative argument checks that one row, and
    ''' -1 checks every row. Example: checking row 2 when row 0 has the same code shows "3行目と 1行目…"
    ''' and returns 0.
    ''' </summary>
    Private Function fncCheck_RedundantJan(ByVal intCheckMRow As Integer) As Integer
        '
        '明細内に　JANの重複がないかのチェック
        '
        'OUTPUT : fncCheck_RedundantJan = -1 問題なし     0以上　チェックNG
        '
        Dim intI As Integer
        Dim intJ As Integer
        Dim intSt As Integer                    'スタート
        Dim intEd As Integer                    '終わり
        Dim lngJAN As Long                      'チェック用JAN
        Dim strErrMsg As String = ""

        intSt = intCheckMRow                    'intCheckMROW指定がある場合、一行のみチェック
        intEd = intCheckMRow
        If intCheckMRow < 0 Then                '全体チェック(-1)
            intSt = 0
            intEd = mrsMEISAI.MaxMRows - 1
        End If

        For intI = intSt To intEd               'チェック開始行

            lngJAN = CLng(mrsMEISAI(intI, "JAN").Value)

            For intJ = 0 To mrsMEISAI.MaxMRows - 1    'チェック先行

                ' Every other row is compared, including the trailing input row.
                If intI <> intJ Then                 ' V.1.02

                    'lngJANと等しい場合、エラーメッセージ
                    If lngJAN = CLng(mrsMEISAI(intJ, "JAN").Value) Then
                        '商品名称見出し対応 2004/03/05

                        strErrMsg = String.Format("{0}行目と {1}行目の" & mXml画面定義.XmlSYOHN & "コードが同じです", intI + 1, intJ + 1)
                        MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return intJ            'NG

                    End If
                End If
            Next
        Next

        Return -1       'OK

    End Function

    ''' <summary>
    ''' Validates a new JAN and fills the row from the masters, returning "" on success or the
    ''' message to show. It warns about a future change already reserved for the product, requires a
    ''' live product and its department, and derives the tax class. It then takes the most recent
    ''' earlier price change as the old price and writes both row arrays.
    ''' </summary>
    Private Function fncCell_JAN(ByVal intMRow As Integer) As String
        '----- 戻り値 : エラーメッセージ ("" は正常)
        Dim blnRet As Boolean
        Dim intZKBN, intTENPO As Integer
        Dim lngJAN As Long
        Dim strErrMsg As String = ""

        intTENPO = fncCheck_CInt(txtTenpo.Text)          '店舗
        lngJAN = CLng(mrsMEISAI.ActiveCell.Text)                                      'JAN取得


        ' Runs only when the apply date is today or later. It searches for changes to the same
        ' product in the same store from tomorrow up to 99999999.
        If fncCheck_CInt(txtSDate.Text) >= CInt(Format(Now, "yyyyMMdd")) Then
            '同一商品の売変データが存在する場合、警告メッセージを表示する
            With gobjBHNZAIHYO
                .subClear()
                .mstrPGMID = gstrPGMID
                .mintKaisya = gintIni会社

                .mudtListKey.intTENPO_F = fncCheck_CInt(txtTenpo.Text)    '店舗
                .mudtListKey.intTENPO_T = .mudtListKey.intTENPO_F    '店舗
                .mudtListKey.intSTRDATE_F = CInt(Format(Now.AddDays(1), "yyyyMMdd"))    '適用日
                .mudtListKey.intSTRDATE_T = 99999999
                .mudtListKey.lngJAN_F = lngJAN    '商品コード
                .mudtListKey.lngJAN_T = lngJAN    '商品コード

                blnRet = .FncList_Get()
                If blnRet = True Then
                    ' mudtM(1) is the first reserved change found. Answering No returns a
                    ' non-empty text, so the caller rejects the code.
                    If gobjBHNZAIHYO.mintM_Raed_Max <> 0 Then
                        strErrMsg = "同じ商品がすでに売価変更予約されています。" & vbCrLf
                        strErrMsg = strErrMsg & vbCrLf
                        strErrMsg = strErrMsg & "適用日：" & .mudtM(1).intSTRDATE & "   "
                        strErrMsg = strErrMsg & "伝票番号：" & .mudtM(1).intDENP & "   "
                        strErrMsg = strErrMsg & "商品コード：" & .mudtM(1).lngJAN & vbCrLf
                        strErrMsg = strErrMsg & vbCrLf
                        strErrMsg = strErrMsg & "この商品の売価変更予約を登録しますか？"
                        Dim dtRet As DialogResult
                        dtRet = MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dtRet = Windows.Forms.DialogResult.No Then
                            Return "商品登録中止"       'モード解除
                        End If
                    End If
                End If
            End With
        End If

        '商品情報の取得
        ReDim gobjSYOHN.mudtSYOHN(0)

        ' A product counts as found only if fnc商品_get succeeds and its mintDELDATE is 0.
        With gobjSYOHN
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = intTENPO
            .mudtSYOHN(0).mlngCD = lngJAN
        End With
        'Ver1.02
        If gobjSYOHN.fnc商品_get() And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
            '商品マスター取得OK
        Else
            '商品マスター取得エラー、削除処理中のデータを除く
            Return gstrMsg商品未登録
        End If

        '部門情報の取得
        gobjBumon.mudtBUMON = New clsBUMON.mclsBUMON.Data(0) {}
        gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
        gobjBumon.mudtBUMON(0).mintCD = gobjSYOHN.mudtSYOHN(0).mintBUMON

        If gobjBumon.fnc部門_get() = False Then                              '部門マスター取得エラー
            Return gstrMsg部門未登録
        End If
        ' Products in a department whose mintZKUBN equals DATA_SYOHN_KUBN_3 are rejected as
        ' ineligible.
        If gobjBumon.mudtBUMON(0).mintZKUBN = DATA_SYOHN_KUBN_3 Then
            Return gstrMsg対象外商品
        End If

        '税区分の取得

        If gobjSYOHN.mudtSYOHN(0).mintURITAX = 9 Then
            ' A product tax class of 9 defers to the department's; for example, product 9 with
            ' department 2 gives 2. Only the three TAX_KUBN classes pass the check below.
            intZKBN = gobjBumon.mudtBUMON(0).mintURITAX
        Else
            intZKBN = gobjSYOHN.mudtSYOHN(0).mintURITAX
        End If

        Select Case intZKBN
            Case TAX_KUBN_MUZEI         '0
            Case TAX_KUBN_UTIZEI        '1
            Case TAX_KUBN_SOTOZEI       '2
            Case Else
                '免税、内税、外税以外のデータが設定されている場合
                Return gstrMsg税区分不正
        End Select

        ' The resolved class is stored on the product record, which subSet_MeisaiArray copies into
        ' gudtIniValue.
        gobjSYOHN.mudtSYOHN(0).mintURITAX = intZKBN
        '前回売変データの取得
        With gobjBHNZAIHYO
            .subClear()
            .mstrPGMID = gstrPGMID
            .mintKaisya = gintIni会社

            .mintTENPO = fncCheck_CInt(txtTenpo.Text)
            .mintSTRDATE = fncCheck_CInt(txtSDate.Text)
            .mintDENP = fncCheck_CInt(txtDenp.Text)
            .mlngJAN = lngJAN

            blnRet = .Fnc直前売変データ検索()
            If blnRet = True Then
                ' When an earlier change exists, its prices replace the master prices and become
                ' the row's old price.
                If gobjBHNZAIHYO.mintM_Raed_Max <> 0 Then
                    '今回売変額の初期設定
                    gobjSYOHN.mudtSYOHN(0).mdecUKIN = .mudtM(1).decUKIN
                    gobjSYOHN.mudtSYOHN(0).mdecUKINS = .mudtM(1).decUKINS
                End If

            End If
        End With

        ' Writes gudtIniValue and gudtMeisai for row + 1; subDisp_MeisaiArray later copies them to
        ' the grid.
        Call subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

        Return ""

    End Function

    ''' <summary>
    ''' Takes the new tax-included unit price, derives the tax-excluded price from the row's tax
    ''' class, then recomputes the totals as price × quantity and the differences against the old
    ''' totals. Example: UKIN 900, KOSU 3 and OLD_UKEI 3000 give UKEI 2700 and SA_UKEI -300.
    ''' </summary>
    Private Sub subCell_UKINS_NEW(ByVal intMRow As Integer, ByVal decUKINN As Decimal)
        Dim strErrMsg As String
        Dim intMrowCnt As Integer

        intMrowCnt = intMRow + 1


        ' For classes 0 and 1, an unchanged price returns early and leaves the totals as they
        ' were.
        Select Case gudtIniValue(intMrowCnt).intURITAX
            Case TAX_KUBN_MUZEI, TAX_KUBN_UTIZEI    '"0"：免税、"1"：内税
                'V4.1.3.3
                If gudtMeisai(intMrowCnt).decUKINS = decUKINN Then
                    '前回値と同じ場合、金額計算は行わない(2004/01/27)
                    Exit Sub
                End If

                gudtMeisai(intMrowCnt).decUKINS = decUKINN            '新売単価をセットする
                gudtMeisai(intMrowCnt).decUKIN = fncGet税抜額(gudtMeisai(intMrowCnt).decUKINS, _
                                                                                            gint端数処理, _
                                                                                            gudtIniValue(intMRow + 1).intBUMON)

            Case TAX_KUBN_SOTOZEI                    '"2"：外税
                ' For class 2, the entered price is used for both fields.
                gudtMeisai(intMrowCnt).decUKINS = decUKINN            '外税の場合、税抜額と同じ
                gudtMeisai(intMrowCnt).decUKIN = decUKINN
            ' Any other class only shows a message; the totals below are still recomputed from the
            ' stored prices.
            Case Else
                strErrMsg = "税区分データが不正です。  TAXKUBN = " & gudtIniValue(intMRow + 1).intURITAX.ToString
                MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select

        '売上計 再設定
        gudtMeisai(intMrowCnt).decUKEI = fncRound(gudtMeisai(intMrowCnt).decUKIN * gudtMeisai(intMrowCnt).decKOSU, 0, gintRound売価)
        gudtMeisai(intMrowCnt).decUKEIS = fncRound(gudtMeisai(intMrowCnt).decUKINS * gudtMeisai(intMrowCnt).decKOSU, 0, gintRound売価)
        ' Differences are new minus old, so a price cut gives a negative value, which subTotal_Mrs
        ' shows in red.
        gudtMeisai(intMrowCnt).decSA_UKEI = gudtMeisai(intMrowCnt).decUKEI - gudtMeisai(intMrowCnt).decOLD_UKEI
        gudtMeisai(intMrowCnt).decSA_UKEIS = gudtMeisai(intMrowCnt).decUKEIS - gudtMeisai(intMrowCnt).decOLD_UKEIS


    End Sub

    Private Sub subCell_RIYU(ByVal intMRow As Integer, ByVal intRIYU As Integer)

        Dim intMrowCnt As Integer

        intMrowCnt = intMRow + 1

        gudtMeisai(intMrowCnt).intRIYU = intRIYU

    End Sub

    ''' <summary>
    ''' Fills row + 1 of both arrays for a newly entered product. gudtIniValue keeps the master
    ''' snapshot shown in the grid, and gudtMeisai the editable line. Old prices come from udtSYOHN;
    ''' new prices and all differences start at 0.
    ''' </summary>
    Private Sub subSet_MeisaiArray(ByVal intMRow As Integer, ByVal udtSYOHN As clsSYOHN.mclsSYOHN.Data)
        Dim decVyn As Decimal
        Dim intMrowCnt As Integer
        Dim strCOLOR As String              '----- カラー名称切り替え (2010.11.11)
        Dim strSIZE As String

        '値引率セット
        decVyn = CDec(Val(txt値引率.Text))

        'インデックス用
        intMrowCnt = intMRow + 1

        ' For gblnSenmonten the name is the product name, color and size joined by spaces. Color
        ' and size are taken either as stored text or looked up by number.
        If gblnSenmonten Then
            If gblnColorNameType Then
                strCOLOR = Trim(udtSYOHN.mstrCOLOR)
            Else
                strCOLOR = Trim(fncGetNM_MyTable(gdtbCOLOR, udtSYOHN.mintCOLONO))
            End If
            If gblnSizeNameType Then
                strSIZE = Trim(udtSYOHN.mstrSSIZE)
            Else
                strSIZE = Trim(fncGetNM_MyTable(gdtbSIZE, udtSYOHN.mintSIZENO))
            End If

            gudtIniValue(intMrowCnt).strJAN_NM = Trim(udtSYOHN.mstrNM) & " " & strCOLOR & " " & strSIZE
        Else
            gudtIniValue(intMrowCnt).strJAN_NM = udtSYOHN.mstrNM   '商品名
        End If

        gudtIniValue(intMrowCnt).strHINBAN = udtSYOHN.mstrHINBAN
        gudtIniValue(intMrowCnt).intBUMON = udtSYOHN.mintBUMON
        gudtIniValue(intMrowCnt).decKOSU = udtSYOHN.mdecZKOSU
        gudtIniValue(intMrowCnt).decDKIN = udtSYOHN.mdecDKIN
        gudtIniValue(intMrowCnt).decDKINS = udtSYOHN.mdecDKINS
        gudtIniValue(intMrowCnt).decUKIN = udtSYOHN.mdecUKIN
        gudtIniValue(intMrowCnt).decUKINS = udtSYOHN.mdecUKINS
        gudtIniValue(intMrowCnt).intURITAX = udtSYOHN.mintURITAX

        intMrowCnt = intMRow + 1
        ''新規行 商品コードをセット
        gudtMeisai(intMrowCnt).lngJAN = udtSYOHN.mlngCD
        gudtMeisai(intMrowCnt).decKOSU = udtSYOHN.mdecZKOSU
        gudtMeisai(intMrowCnt).decDKIN = udtSYOHN.mdecDKIN
        gudtMeisai(intMrowCnt).decDKINS = udtSYOHN.mdecDKINS
        gudtMeisai(intMrowCnt).decOLD_UKIN = udtSYOHN.mdecUKIN      '前回売変額
        gudtMeisai(intMrowCnt).decOLD_UKINS = udtSYOHN.mdecUKINS    '前回売変額（税込み）

        ' Old totals are price × stock quantity; for example, an old tax-included price of 1000
        ' and a quantity of 5 give OLD_UKEIS 5000.
        gudtMeisai(intMrowCnt).decOLD_UKEI = fncRound(gudtMeisai(intMrowCnt).decOLD_UKIN * gudtMeisai(intMrowCnt).decKOSU, 0, gintRound売価)
        gudtMeisai(intMrowCnt).decOLD_UKEIS = fncRound(gudtMeisai(intMrowCnt).decOLD_UKINS * gudtMeisai(intMrowCnt).decKOSU, 0, gintRound売価)

        gudtMeisai(intMrowCnt).decUKIN = 0
        gudtMeisai(intMrowCnt).decUKINS = 0
        gudtMeisai(intMrowCnt).decUKEI = 0
        gudtMeisai(intMrowCnt).decUKEIS = 0
        gudtMeisai(intMrowCnt).decSA_UKEI = 0
        gudtMeisai(intMrowCnt).decSA_UKEIS = 0


    End Sub

    ''' <summary>
    ''' Copies row + 1 of both arrays into grid row intMRow. The UKEI_NEW and UKEIS_NEW columns show
    ''' the differences, not the new totals.
    ''' </summary>
    Private Sub subDisp_MeisaiArray(ByVal intMRow As Integer)
        '----- 明細表示 (2013.01.11)
        Dim intMrowCnt As Integer

        intMrowCnt = intMRow + 1

        '商品情報
        mrsMEISAI(intMRow, "JAN_NM").Value = gudtIniValue(intMrowCnt).strJAN_NM    '商品名
        mrsMEISAI(intMRow, "BUMON").Value = gudtIniValue(intMrowCnt).intBUMON
        mrsMEISAI(intMRow, "HINBAN").Value = gudtIniValue(intMrowCnt).strHINBAN

        intMrowCnt = intMRow + 1
        ''明細データをセット
        mrsMEISAI(intMRow, "JAN").Value = gudtMeisai(intMrowCnt).lngJAN
        mrsMEISAI(intMRow, "RIYU").Value = gudtMeisai(intMrowCnt).intRIYU
        mrsMEISAI(intMRow, "DKIN").Value = gudtMeisai(intMrowCnt).decDKIN      '原価単価
        mrsMEISAI(intMRow, "DKINS").Value = gudtMeisai(intMrowCnt).decDKINS     '原価単価（税込み）
        mrsMEISAI(intMRow, "UKIN_OLD").Value = gudtMeisai(intMrowCnt).decOLD_UKIN      '前回売価単価
        mrsMEISAI(intMRow, "UKINS_OLD").Value = gudtMeisai(intMrowCnt).decOLD_UKINS     '前回売価単価（税込み）

        mrsMEISAI(intMRow, "UKIN_NEW").Value = gudtMeisai(intMrowCnt).decUKIN          '今回売価単価
        mrsMEISAI(intMRow, "UKINS_NEW").Value = gudtMeisai(intMrowCnt).decUKINS     '今回売価単価（税込み）
        mrsMEISAI(intMRow, "KOSU").Value = gudtMeisai(intMrowCnt).decKOSU          '個数
        mrsMEISAI(intMRow, "UKEI_NEW").Value = gudtMeisai(intMrowCnt).decSA_UKEI       '売変差額
        mrsMEISAI(intMRow, "UKEIS_NEW").Value = gudtMeisai(intMrowCnt).decSA_UKEIS    '売変差額（税込み）

    End Sub


    ''' <summary>
    ''' Displays a loaded slip: rows 1 to intReadMax of gudtMeisai go to grid rows 0 to intReadMax -
    ''' 1, followed by a trailing "*" input row. Each row's name and tax class are re-read from the
    ''' product and department masters.
    ''' </summary>
    Private Sub subDisp_MrsGrid(ByVal intReadMax As Integer)

        Dim bln商品なし As Boolean
        Dim intLoop As Integer
        Dim intMROW As Integer
        Dim intZKBN As Integer
        Dim strCOLOR As String          '----- カラー名称切り替え (2010.11.11)
        Dim strSIZE As String
        Dim strErrMsg As String = ""

        '商品情報の取得
        ReDim gobjSYOHN.mudtSYOHN(0)

        '部門情報の取得
        ReDim gobjBumon.mudtBUMON(0)

        ' One more than the data rows, for the input row; for example, 4 read rows give MaxMRows
        ' 5.
        mrsMEISAI.MaxMRows = intReadMax + 1     'キーカラム　Add 2004/08/04
        For intLoop = 1 To intReadMax

            intMROW = intLoop - 1               'row配列位置

            With gobjSYOHN
                .mudtSYOHN(0).mintKAISYA = gintIni会社
                .mudtSYOHN(0).mintTENPO = gudtMeisai(intLoop).intTENPO
                .mudtSYOHN(0).mlngCD = gudtMeisai(intLoop).lngJAN
            End With

            ' Missing or deleted products still get a row; their tax class becomes 1.
            If gobjSYOHN.fnc商品_get() And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                bln商品なし = False
            Else
                bln商品なし = True      '未登録・論理削除扱い
            End If

            If bln商品なし = False Then
                '部門情報の取得
                gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
                gobjBumon.mudtBUMON(0).mintCD = gobjSYOHN.mudtSYOHN(0).mintBUMON
                If gobjBumon.fnc部門_get() = False Then
                    ' Without a department, the class is taken as TAX_KUBN_UTIZEI, so products
                    ' that defer with 9 fall back to it.
                    gobjBumon.mudtBUMON(0).mintURITAX = TAX_KUBN_UTIZEI              '部門情報がない場合内税として処理
                End If

                If gobjSYOHN.mudtSYOHN(0).mintURITAX = 9 Then
                    intZKBN = gobjBumon.mudtBUMON(0).mintURITAX
                Else
                    intZKBN = gobjSYOHN.mudtSYOHN(0).mintURITAX
                End If

                Select Case intZKBN

                    Case TAX_KUBN_MUZEI         '0
                    Case TAX_KUBN_UTIZEI        '1
                    Case TAX_KUBN_SOTOZEI       '2
                    ' An unknown tax class is replaced by 1 instead of rejecting the row.
                    Case Else
                        intZKBN = 1
                End Select
            Else
                '指定の商品なし
                intZKBN = 1
            End If
            gobjSYOHN.mudtSYOHN(0).mintURITAX = intZKBN     'Add 2004/01/29

            '商品情報
            If gblnSenmonten Then
                If gblnColorNameType Then
                    strCOLOR = Trim(gobjSYOHN.mudtSYOHN(0).mstrCOLOR)
                Else
                    strCOLOR = Trim(fncGetNM_MyTable(gdtbCOLOR, gobjSYOHN.mudtSYOHN(0).mintCOLONO))
                End If
                If gblnSizeNameType Then
                    strSIZE = Trim(gobjSYOHN.mudtSYOHN(0).mstrSSIZE)
                Else
                    strSIZE = Trim(fncGetNM_MyTable(gdtbSIZE, gobjSYOHN.mudtSYOHN(0).mintSIZENO))
                End If

                gudtIniValue(intLoop).strJAN_NM = Trim(gobjSYOHN.mudtSYOHN(0).mstrNM) & " " & strCOLOR & " " & strSIZE
            Else
                gudtIniValue(intLoop).strJAN_NM = gobjSYOHN.mudtSYOHN(0).mstrNM   '商品名
            End If

            gudtIniValue(intLoop).strHINBAN = gobjSYOHN.mudtSYOHN(0).mstrHINBAN
            gudtIniValue(intLoop).intBUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON

            gudtIniValue(intLoop).intURITAX = gobjSYOHN.mudtSYOHN(0).mintURITAX      '記録変更　V2.00.9()
            '取得値変更V2.00.0 2004/11/11
            If gudtMeisai(intLoop).intTEKIYO_FLAG = 1 Then
                '適用値がセットされている場合、適用時の値を利用
                gudtIniValue(intLoop).decKOSU = gudtMeisai(intLoop).decKOSU
                ' Flag 1 keeps the quantity, cost and prices from the stored slip as the snapshot.
                gudtIniValue(intLoop).decDKIN = gudtMeisai(intLoop).decDKIN
                gudtIniValue(intLoop).decDKINS = gudtMeisai(intLoop).decDKINS
                gudtIniValue(intLoop).decUKIN = gudtMeisai(intLoop).decUKIN
                gudtIniValue(intLoop).decUKINS = gudtMeisai(intLoop).decUKINS
            Else
                '適用値がセットされていない場合、マスタから
                gudtIniValue(intLoop).decKOSU = gobjSYOHN.mudtSYOHN(0).mdecZKOSU
                gudtIniValue(intLoop).decDKIN = gobjSYOHN.mudtSYOHN(0).mdecDKIN
                gudtIniValue(intLoop).decDKINS = gobjSYOHN.mudtSYOHN(0).mdecDKINS
                gudtIniValue(intLoop).decUKIN = gobjSYOHN.mudtSYOHN(0).mdecUKIN
                gudtIniValue(intLoop).decUKINS = gobjSYOHN.mudtSYOHN(0).mdecUKINS
            End If

            ' With flag 0, quantity and cost come from the master, and the old and new totals are
            ' recomputed from the stored unit prices; the SA differences stay as loaded.
            If gudtMeisai(intLoop).intTEKIYO_FLAG = 0 Then
                '適用値がセットされていない場合、金額の再計算
                gudtMeisai(intLoop).decKOSU = gobjSYOHN.mudtSYOHN(0).mdecZKOSU
                gudtMeisai(intLoop).decDKIN = gobjSYOHN.mudtSYOHN(0).mdecDKIN
                gudtMeisai(intLoop).decDKINS = gobjSYOHN.mudtSYOHN(0).mdecDKINS
                gudtMeisai(intLoop).decOLD_UKEI = fncRound(gudtMeisai(intLoop).decOLD_UKIN * gudtMeisai(intLoop).decKOSU, 0, gintRound売価)
                gudtMeisai(intLoop).decOLD_UKEIS = fncRound(gudtMeisai(intLoop).decOLD_UKINS * gudtMeisai(intLoop).decKOSU, 0, gintRound売価)
                gudtMeisai(intLoop).decUKEI = fncRound(gudtMeisai(intLoop).decUKIN * gudtMeisai(intLoop).decKOSU, 0, gintRound売価)
                gudtMeisai(intLoop).decUKEIS = fncRound(gudtMeisai(intLoop).decUKINS * gudtMeisai(intLoop).decKOSU, 0, gintRound売価)
            End If

            '商品情報
            mrsMEISAI(intMROW, "JAN_NM").Value = gudtIniValue(intLoop).strJAN_NM    '商品名
            mrsMEISAI(intMROW, "BUMON").Value = gudtIniValue(intLoop).intBUMON
            mrsMEISAI(intMROW, "HINBAN").Value = gudtIniValue(intLoop).strHINBAN

            ''明細データをセット
            mrsMEISAI(intMROW, "JAN").Value = gudtMeisai(intLoop).lngJAN
            mrsMEISAI(intMROW, "RIYU").Value = gudtMeisai(intLoop).intRIYU
            mrsMEISAI(intMROW, "DKINS").Value = gudtMeisai(intLoop).decDKINS      '原価単価（税込み）
            mrsMEISAI(intMROW, "DKIN").Value = gudtMeisai(intLoop).decDKIN      '原価単価

            mrsMEISAI(intMROW, "UKINS_OLD").Value = gudtMeisai(intLoop).decOLD_UKINS      '前回売価単価（税込み）
            mrsMEISAI(intMROW, "UKIN_OLD").Value = gudtMeisai(intLoop).decOLD_UKIN      '前回売価単価
            mrsMEISAI(intMROW, "UKINS_NEW").Value = gudtMeisai(intLoop).decUKINS      '今回売価単価（税込み）
            mrsMEISAI(intMROW, "UKIN_NEW").Value = gudtMeisai(intLoop).decUKIN          '今回売価単価
            mrsMEISAI(intMROW, "KOSU").Value = gudtMeisai(intLoop).decKOSU          '個数

            mrsMEISAI(intMROW, "UKEIS_NEW").Value = gudtMeisai(intLoop).decSA_UKEIS      '売変差額（税込み）
            mrsMEISAI(intMROW, "UKEI_NEW").Value = gudtMeisai(intLoop).decSA_UKEI          '売変差額
            ' Row headers number the data rows from 1.
            mrsMEISAI.RowHeaders(intMROW, 0, 0).Caption = CStr(intMROW + 1)

        Next        'rowループ

        subTotal_Mrs()

        'カレントセルを新規行へ
        mrsMEISAI.RowHeaders(mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"    'キーカラム表示   Add 2004/08/04


        lblTUKEI.Refresh()

    End Sub

    ''' <summary>
    ''' Sums quantity and both differences over data rows 0 to MaxMRows - 2, skipping the input row
    ''' and any row whose intchkDelete is 1; for example, MaxMRows 3 sums gudtMeisai(1) and
    ''' gudtMeisai(2). Negative totals are shown in red.
    ''' </summary>
    Private Sub subTotal_Mrs()
        '----- 総合計額を調べる

        Dim intLoop As Integer
        Dim intMROW As Integer
        Dim decTKOSU As Decimal         '----- 数量(実効)
        Dim decTUKIN As Decimal         '----- 売変額
        Dim decTUKINS As Decimal        '----- 売変額(税込み)

        decTKOSU = 0                    '----- 数量(実効)
        decTUKIN = 0
        decTUKINS = 0


        For intLoop = 0 To mrsMEISAI.MaxMRows - 2

            intMROW = intLoop + 1           '----- 2015/02/28

            If gudtMeisai(intMROW).intchkDelete = 0 Then '----2015/02/28
                decTKOSU += gudtMeisai(intMROW).decKOSU
                decTUKINS += gudtMeisai(intMROW).decSA_UKEIS
                decTUKIN += gudtMeisai(intMROW).decSA_UKEI
            End If

        Next intLoop

        With Me
            ' The format always prints at least one digit, so an empty slip shows 0.
            .lblTkosu.Text = Format(decTKOSU, "##,###,###,##0")       '----- 数量(実効)
            .lblTUKEIS.Text = Format(decTUKINS, "##,###,###,##0")       '----- 売変額(税込み)
            .lblTUKEI.Text = Format(decTUKIN, "##,###,###,##0")

            If decTKOSU >= 0 Then
                .lblTkosu.ForeColor = System.Drawing.Color.Black
            Else
                .lblTkosu.ForeColor = System.Drawing.Color.Red
            End If

            If decTUKINS >= 0 Then
                .lblTUKEIS.ForeColor = System.Drawing.Color.Black
            Else
                .lblTUKEIS.ForeColor = System.Drawing.Color.Red
            End If

            If decTUKIN >= 0 Then
                .lblTUKEI.ForeColor = System.Drawing.Color.Black
            Else
                .lblTUKEI.ForeColor = System.Drawing.Color.Red
            End If
        End With

    End Sub

    Private Function fncMake仕入Data(ByVal enmMode As 処理Mode) As Integer

        '仕入売掛データ生成
        'INPUT:enmMode 処理MODE
        'OUTPUT:gobjSITZ.mudtM 仕入情報売掛明細配列
        '       gobjSITZ.mudtMB 仕入情報買掛明細配列
        '       gudtGoukei 総合計
        'RETURN:  0=Valid
        '       　-1=Invalid
        '------------------------------------------
        Dim intALLMR As Integer '編集表示グリッド行数

        Dim udtMと_udtMB As New List(Of clsSITZ.ClsSITZ.Data_M)       '----- フォーマット記録

        Dim intErrRow As Integer

        intErrRow = 0               '売掛有効行数
        intALLMR = 3                    '編集表示グリッド行数

        '-----合計等再計算処理
        subTotal_Mrs()

        gudtGoukei.decTKOSU = 0         '個数計
        gudtGoukei.intITAK = 0          '委託フラグ  2006/07/22 Add
        '入力項目モードにより再表示/2004/08/20
        If genmMode = 処理Mode.新規 Then
            gudtGoukei.decSKEI = 0          '請求額
            gudtGoukei.lngTEGATA = 0        '手形番号
            gudtGoukei.intTEDATE = 0        '支払日
            gudtGoukei.decTESURYO = 0       '手数料
            gudtGoukei.lngZAN = 0           '買掛残金
        End If

        '仕入売掛データ生成
        ReDim gobjSITZ.mudtM(gudtMeisai.Length)
        ReDim gobjSITZ.mudtMB(udtMと_udtMB.Count)

        udtMと_udtMB.CopyTo(gobjSITZ.mudtMB, 1)

        Return intErrRow

    End Function

    ''' <summary>
    ''' Sets each data row's new tax-included price to the old price less the discount. The discount
    ''' is old × rate / 100, rounded to whole units by gobj共通4Out5in using gint値引端数処理. Example: an
    ''' old price of 1980 at rate 10 gives a discount of 198 and a new price of 1782; an empty rate
    ''' reads as 0 and keeps the old price.
    ''' </summary>
    Private Sub Set値引額()
        Dim decWORK As Decimal
        Dim decUKINS As Decimal
        Dim decVAL値引額 As Decimal
        Dim strErrMsg As String = ""
        Dim intMrow As Integer

        '----- 作業用明細がある場合に実行
        If mrsMEISAI.MaxMRows <= 1 Then
            ' A row count of 1 or less means there is at most the input row, so there is nothing
            ' to discount.
            CntFP.mcntFPstrMsg = "登録データがありません。"
            CntFP.cntsubFP_Disp(5)
            Exit Sub
        End If

        strErrMsg = "全ての新売価を " & StrConv(txt値引率.Text, VbStrConv.Wide, 0) & "%引き に設定します。" & vbCrLf & _
                    "                    よろしいですか ？"

        If MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

        For intMrow = 0 To mrsMEISAI.MaxMRows - 2
            decUKINS = CDec(mrsMEISAI(intMrow, "UKINS_OLD").Value)      '前回売価単価（税込み）
            decWORK = decUKINS * CDec(Val(txt値引率.Text)) / 100

            With gobj共通4Out5in
                .mdecInData = decWORK
                .mintInType = gint値引端数処理
                .mintInKETA = 0
                .sub4Out5In()
            End With

            decVAL値引額 = decUKINS - gobj共通4Out5in.mdecOutData

            mrsMEISAI(intMrow, "UKINS_NEW").Value = decVAL値引額

            ' Each row then goes through the same path as typed input, so the tax-excluded price,
            ' totals and differences follow the row's tax class.
            Call subCell_UKINS_NEW(intMrow, decVAL値引額)
            Call subDisp_MeisaiArray(intMrow)

        Next intMrow

        subTotal_Mrs()

    End Sub
    ''' <summary>
    ''' Recorded for the double-click hit test.
    ''' </summary>
    Private Sub mrsMEISAI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mrsMEISAI.MouseDown
        mintMouseX = e.X
    End Sub

    ''' <summary>
    ''' True when a slip with the header keys exists. fncGetDenpCount leaves the loaded slip in
    ''' gobjBHNZAIHYO, which sub表示_伝票 reads, so the two must run in that order with no other read in
    ''' between.
    ''' </summary>
    Private Function fncGet_伝票() As Boolean
        Dim strErrMsg As String = ""
        fncGet_伝票 = False

        '伝票の存在チェック
        If fncGetDenpCount() = False Then
            strErrMsg = "この伝票はありません。"
            strErrMsg = strErrMsg & "　　　　　　　処理を中止します。"
            MessageBox.Show(strErrMsg, gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Function
        End If

        Return True
    End Function
    ''' <summary>
    ''' Shows the slip loaded into gobjBHNZAIHYO: rows are copied into gudtMeisai at their own
    ''' indices and displayed, and the header fields are filled and locked. Changes and deletions
    ''' are allowed only when the apply date is after today; otherwise the grid is read-only and F12
    ''' and F10 are off.
    ''' </summary>
    Private Sub sub表示_伝票()
        Dim strErrMsg As String = ""

        gintReadMax = gobjBHNZAIHYO.mintM_Raed_Max
        ' Leaves five spare elements beyond the read count, as the grid code expects.
        ReDim gudtMeisai(gintReadMax + 5)                ' 追加・複写モードで最終行の２行目から設定
        ReDim gudtIniValue(gintReadMax + 5)
        'ｸﾞﾘｯﾄﾞ表示 修正/2004/08/26
        gobjBHNZAIHYO.mudtM.CopyTo(gudtMeisai, 0)
        subDisp_MrsGrid(gobjBHNZAIHYO.mintM_Raed_Max)       '明細行数取得

        With Me
            .lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gobjBHNZAIHYO.mintTENPO)
            .txtSDate.Text = Format(gobjBHNZAIHYO.mintSTRDATE, "0000/00/00")
            .txtTanto.Text = gobjBHNZAIHYO.mlngTANTO.ToString
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gobjBHNZAIHYO.mlngTANTO)
            ' A staff code that is missing from the master is flagged in red.
            If .lblTantoNM.Text = "未登録" Then
                .lblTantoNM.BackColor = System.Drawing.Color.Red
            End If
        End With

        '合計等再計算処理
        subTotal_Mrs()

        '値変更不可に再設定
        With Me
            .txtTenpo.Enabled = False
            .cboTenpo.Enabled = False
            .txtSDate.Enabled = False
        End With

        sub処理区分Fkey設定(genmMode)

        If genmMode = 処理Mode.変更 Then
            ' Compared as yyyyMMdd integers, so a slip dated today counts as past and cannot be
            ' changed.
            If gobjBHNZAIHYO.mintSTRDATE > CInt(Format(Now(), "yyyyMMdd")) Then       '適用日が未来であれば変更OK
                '入力モードに設定
                mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.FirstCell)
                mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.LeftCell)

                lbn変更削除不可.Text = ""
                mrsMEISAI.Focus()

            Else                                          '適用日が当日または過去であれば変更NG
                '入力不可モードに設定
                mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
                lbn変更削除不可.Text = "※本日以前の伝票内容は変更できません。"

                'Fキーファンクション再設定/2004/08/30
                mblnFkeyUse(12) = False     '実行
                mblnFkeyUse(10) = False
                subFkey_Function()

                txtDenp.Focus()
            End If

        ElseIf genmMode = 処理Mode.削除 Then
            ' A future slip in 削除 mode is shown read-only, with focus on the F12 button.
            If gobjBHNZAIHYO.mintSTRDATE > CInt(Format(Now(), "yyyyMMdd")) Then       '適用日が未来であれば削除OK
                '入力不可モードに設定
                mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
                lbn変更削除不可.Text = "※伝票内容は変更できません。"

                CntFP.mcntFPstrMsg = " F12実行で、この伝票を削除します。"
                CntFP.cntsubFP_Disp(5)

                'Fキーファンクション再設定/2004/08/30
                mblnFkeyUse(10) = False
                subFkey_Function()

                'フォーカス削除実行ボタン 2004/10/19
                CntFP.cntsubFP_Focus(12)

            Else                                          '適用日が当日または過去であれば削除NG
                '入力不可モードに設定
                mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.ReadOnly
                lbn変更削除不可.Text = "※本日以前の伝票は削除できません。"

                'Fキーファンクション再設定/2004/08/30

                mblnFkeyUse(12) = False     '実行
                mblnFkeyUse(10) = False
                subFkey_Function()

                txtDenp.Focus()
            End If


        End If

    End Sub

    ''' <summary>
    ''' Passes the current store and date to the slip search dialog through gudt伝票検索. On Yes the
    ''' dialog has placed the chosen keys there, and the F11 handler copies them into the header.
    ''' </summary>
    Private Function fnc検索_FrmDENP_GET() As Boolean
        Dim blnRC As Boolean

        blnRC = True


        '検索店舗をセット
        gudt伝票検索.intTENPO = fncCheck_CInt(txtTenpo.Text)
        '検索適用日をセット        '----- キー入力欄の適用日が消失する問題の対応 (2014.07.30)
        gudt伝票検索.intSDATE = fncCheck_CInt(txtSDate.Text)

        Dim frmMT0525_検索 As New frmMT0525_検索
        frmMT0525_検索.ShowDialog()
        If frmMT0525_検索.DialogResult = Windows.Forms.DialogResult.Yes Then
            blnRC = True        'キーセット
        Else
            blnRC = False       'キャンセル
        End If
        frmMT0525_検索 = Nothing

        Return blnRC

    End Function

    ''' <summary>
    ''' Opens the shared master search dialog and returns the chosen code, or -1 on cancel. A
    ''' negative intMaster selects the master given by its absolute value and marks a staff pick for
    ''' the header. Store searches are limited to 0–999 and department searches to 0–9999.
    ''' </summary>
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer, _
                                        Optional ByVal lblNM As System.Windows.Forms.Label = Nothing _
                                                ) As Long
        'Master検索
        'レベル追加 2004/05/29
        Dim lngRC As Long = -1

        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0

            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            '検索マスターセット
            If intMaster < 0 Then
                ' For example, -MST_担当者 opens the MST_担当者 master.
                .mintInMaster = intMaster * -1
            Else
                .mintInMaster = intMaster
            End If

            .mintInKaisya = gintIni会社 '-- 2015.10.08

            Select Case .mintInMaster
                Case MST_店舗
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = mXml画面定義.XmlTENPO & ":"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 999
                Case MST_所属部門
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = mXml画面定義.XmlBUMON & ":"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 9999

            End Select

            ' The dialog is made taller when a search condition is shown.
            If .mblnInCond1_Flag = True Then
                .Height = 500
                If .mblnInCond2_Flag = True Then .Height = 525
            End If

        End With

        mblnChk_Cancel = True
        gFrmMs_Get.ShowDialog()
        mblnChk_Cancel = False

        With gFrmMs_Get

            If .mblnOutFlag = True Then

                Select Case intMaster

                    ' A staff code picked through F13 goes to header slot 8 and is rechecked with
                    ' the password prompt.
                    Case -MST_担当者
                        CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
                        subTANTO_Get(True)

                    Case MST_所属部門
                        '次コントロールへは移動しない

                    Case Else
                        '----- キー入力終了確認問題のバグ修正 (2010.9.24) Start -----
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                        '----- キー入力終了確認問題のバグ修正 (2010.9.24) End -----
                End Select

                lngRC = .mlngOutCD

                ' The name label is filled with trailing spaces removed.
                If lblNM Is Nothing = False Then
                    lblNM.Text = .mstrOutNM.TrimEnd
                End If

            End If
        End With

        Return lngRC

    End Function

    ''' <summary>
    ''' True only when FncData_Get succeeds and reads at least one row for the current store, date
    ''' and slip number. The data it reads stays in gobjBHNZAIHYO.
    ''' </summary>
    Private Function fncGetDenpCount() As Boolean

        '伝票の既存チェック
        ' 戻り値---　true 存在した　false 存在しない
        Dim blnRet As Boolean

        With gobjBHNZAIHYO
            .mintKaisya = gintIni会社
            .mintTENPO = fncCheck_CInt(txtTenpo.Text)
            .mintSTRDATE = fncCheck_CInt(txtSDate.Text)
            .mintDENP = fncCheck_CInt(txtDenp.Text)

        End With

        blnRet = gobjBHNZAIHYO.FncData_Get()

        If blnRet = True Then
            If gobjBHNZAIHYO.mintM_Raed_Max = 0 Then
                blnRet = False
            Else
                blnRet = True
            End If
        End If

        Return blnRet

    End Function

End Class

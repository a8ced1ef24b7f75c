' Search dialog that lets the user enter store, date and slip-number ranges, lists the matching
' records in a grid, and hands the chosen slip back through the shared gudt伝票検索 structure. On
' Shown it seeds the store and date ranges from gudt伝票検索, binds both store combo boxes to
' gdtbTENPO, connects the record object to the shared database objects and builds the grid's
' table. Searching (button or F10) rejects blank range boxes, then subSel_Data passes the ranges
' to the record object and copies each returned record into mdtbMain. Selecting (button or F12)
' writes the selected row back into gudt伝票検索 and closes with Yes, while going back (button or F1)
' closes with Cancel.
Option Strict Off
Option Explicit On

Public Class frmMT0525_検索
    ''' <summary>
    ''' The values match the function-key numbers F1, F10 and F12 that mfrm_KeyDown handles.
    ''' </summary>
    Private Const F戻る = 1
	Private Const F検索 = 10
	Private Const F選択 = 12

    '自クラス
    Private mobjBHNZAIHYO As clsBHNZAIHYO.ClsBHNZAIHYO

    ''' <summary>
    ''' Backing table of the result grid; its columns are added in mfrm_Shown, and each subSel_Data
    ''' call clears and refills its rows, so sb選択 treats an empty table as no result.
    ''' </summary>
    Private mdtbMain As New DataTable

    Private Sub mfrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        With Me
            '画面初期表示
            .txtTenpo_F.Text = gudt伝票検索.intTENPO.ToString
            .txtTenpo_T.Text = gudt伝票検索.intTENPO.ToString

            '--------　変更後　---------------------------------------
            .txtSDate_F.Text = Format(gudt伝票検索.intSDATE, "0000/00/00")
            .txtSDate_T.Text = Format(gudt伝票検索.intSDATE, "0000/00/00")
            '--------------------------------------------------------
            .txtDenp_F.Text = "1"
            .txtDenp_T.Text = "99999999"

            '店舗名称のコンボボックスインデックス作成
            .cboTenpo_F.DataSource = gdtbTENPO
            .cboTenpo_F.DisplayMember = "NM"
            .cboTenpo_T.DataSource = gdtbTENPO
            .cboTenpo_T.DisplayMember = "NM"

        End With

        ' The record object must hold the shared connection and common DB object before
        ' subSel_Data calls FncList_Get.
        mobjBHNZAIHYO = New clsBHNZAIHYO.ClsBHNZAIHYO
        mobjBHNZAIHYO.mcnnMate = gobjCommDB.mcnnMate
        mobjBHNZAIHYO.mobjcommDB = gobjCommDB

        ' These column names are the ones subSel_Data writes to, so renaming one here means
        ' changing it there as well.
        With mdtbMain
            .Clear()
            .Columns.Add("TENPO", GetType(Integer))
            .Columns.Add("TENPO_NM", GetType(String))
            .Columns.Add("SDATE", GetType(String))
            .Columns.Add("DENP", GetType(Integer))
            .Columns.Add("JAN", GetType(Long))
            .Columns.Add("RIYU", GetType(Integer))
            .Columns.Add("UKIN", GetType(Decimal))
            .Columns.Add("UKINS", GetType(Decimal))
        End With

        dgvSEL_DENP.DataSource = mdtbMain

    End Sub

    Private Sub frmMT0525検索_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mobjBHNZAIHYO = Nothing
    End Sub

    '機能：各コントロール上でのキー押下時の処理
    '　　：F1キー(戻る)F10キー(検索)F12キー(選択)の処理を行う
    '引数：sender　：発生したイベントのオブジェクト
    '　　：e       : キー情報
    '戻値：なし
    Private Sub mfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '処理選択
        Select Case e.KeyCode
            ' Each key acts only while its button is visible, so hiding a button also disables its
            ' shortcut.
            Case System.Windows.Forms.Keys.F1
                If cmd戻る.Visible = True Then
                    Call sb戻る()
                End If

            Case System.Windows.Forms.Keys.F10
                If cmd検索.Visible = True Then
                    Call sb検索()
                End If

            Case System.Windows.Forms.Keys.F12
                If cmd選択.Visible = True Then
                    Call sb選択()
                End If

        End Select
    End Sub

    '機能：データを選択する処理
    '引数：なし
    '戻値：なし
    Private Sub subSel_Data()
        Dim blnSts      As Boolean
        Dim rowEdit     As DataRow
        Dim intReadCnt          As Integer

        blnSts = True

        ' Old results are cleared first, so a failed or empty search leaves the grid empty instead
        ' of showing the previous list.
        mdtbMain.Clear()

        'データ検索
        With mobjBHNZAIHYO
            ' subClear runs before the company and range keys are set, and FncList_Get runs last.
            ' The store range is read from the text boxes, which the combo boxes only fill in.
            .subClear()
            .mintKaisya = gintIni会社
            '------------------------------------------------------------------------------------------
            .mudtListKey.intTENPO_F = fncCheck_CInt(txtTenpo_F.Text)
            .mudtListKey.intTENPO_T = fncCheck_CInt(txtTenpo_T.Text)
            '------------------------------------------------------------------------------------------
            .mudtListKey.intSTRDATE_F = fncCheck_CInt(txtSDate_F.Text)
            .mudtListKey.intSTRDATE_T = fncCheck_CInt(txtSDate_T.Text)
            .mudtListKey.intDENP_F = fncCheck_CInt(txtDenp_F.Text)
            .mudtListKey.intDENP_T = fncCheck_CInt(txtDenp_T.Text)
            '------------------------------------------------------------------------------------------
            'ソート順序設定⇒適用日、店舗、伝票、商品コード
            .mstrOrderBy = "S_DATE, TENPO, DENP, JAN"
            ' FncList_Get returns a status; the records it loads are then read from mudtM, indexed
            ' from 1 up to mintM_Raed_Max.
            blnSts = .FncList_Get
        End With

        'データがある？
        If blnSts = True And mobjBHNZAIHYO.mintM_Raed_Max <> 0 Then

            For intReadCnt = 1 To mobjBHNZAIHYO.mintM_Raed_Max

                With mobjBHNZAIHYO


                    rowEdit = mdtbMain.NewRow()

                    rowEdit("TENPO") = .mudtM(intReadCnt).intTENPO
                    ' The store name is looked up by code in gdtbTENPO, not taken from the record.
                    rowEdit("TENPO_NM") = fncGetNM_MyTable(gdtbTENPO, .mudtM(intReadCnt).intTENPO)
                    '----　変更後　---------------------
                    rowEdit("SDATE") = Format(.mudtM(intReadCnt).intSTRDATE, "0000/00/00")
                    '-----------------------------------
                    rowEdit("DENP") = .mudtM(intReadCnt).intDENP
                    rowEdit("JAN") = .mudtM(intReadCnt).lngJAN
                    rowEdit("RIYU") = .mudtM(intReadCnt).intRIYU
                    rowEdit("UKIN") = .mudtM(intReadCnt).decUKIN
                    rowEdit("UKINS") = .mudtM(intReadCnt).decUKINS

                    mdtbMain.Rows.Add(rowEdit)
                End With

            Next
        Else
            Call MessageBox.Show("対象データがありません。" _
                    , "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' Focus returns to the first range box whether or not anything was found.
        Call txtTenpo_F.Focus()

    End Sub

    '機能：データを更新する処理
    '引数：なし
    '戻値：なし
    Private Sub subOutData_Set()

    End Sub

    '機能：戻るボタンクリック時の処理
    '引数：sender　：発生したイベントのオブジェクト
    '　　：e       : イベント情報
    '戻値：なし
    Private Sub cmd戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd戻る.Click
        Call sb戻る()
    End Sub

    '機能：検索ボタンクリック時の処理
    '引数：sender　：発生したイベントのオブジェクト
    '　　：e       : イベント情報
    '戻値：なし
    Private Sub cmd検索_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd検索.Click
        Call sb検索()
    End Sub

    '機能：選択ボタンクリック時の処理
    '引数：sender　：発生したイベントのオブジェクト
    '　　：e       : イベント情報
    '戻値：なし
    Private Sub cmd選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd選択.Click
        Call sb選択()
    End Sub

    '機能：戻る処理
    '引数：なし
    '戻値：なし
    Private Sub sb戻る()
        'フォームを閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Cancel tells the caller that no slip was chosen, in contrast to Yes from sb選択.
        Me.Close()
    End Sub

    '機能：検索処理
    '引数：なし
    '戻値：なし
    Private Sub sb検索()
        '検索条件が指定されていない場合
        With Me
            ' Both branches give the same warning and refocus the first store box. Only blank text
            ' is rejected here; any other text goes to fncCheck_CInt unchanged.
            If .txtTenpo_F.Text = "" Or .txtTenpo_T.Text = "" Then
                Call MessageBox.Show("検索条件を指定して下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call .txtTenpo_F.Focus()
                Exit Sub
            ElseIf .txtSDate_F.Text = "" Or .txtSDate_T.Text = "" _
                Or .txtDenp_F.Text = "" Or .txtDenp_T.Text = "" Then
                Call MessageBox.Show("検索条件を指定して下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call .txtTenpo_F.Focus()
                Exit Sub
            End If
        End With

        Call subSel_Data()

    End Sub

    '機能：選択処理
    '引数：なし
    '戻値：なし
    Private Sub sb選択()
        'データがある？
        If mdtbMain.Rows.Count <= 0 Then
            ' An empty table, whether from no search yet or from a search with no hits, blocks
            ' selection.
            Call MessageBox.Show("対象データを選択して下さい。" _
                    , "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        '店舗コード
        gudt伝票検索.intTENPO = dgvSEL_DENP.SelectedRows(0).Cells("TenpoCD").Value.ToString
        '適用日
        gudt伝票検索.intSDATE = fncCheck_CInt(dgvSEL_DENP.SelectedRows(0).Cells("TekiyoDate").Value.ToString)
        '伝票番号
        gudt伝票検索.intDENP = dgvSEL_DENP.SelectedRows(0).Cells("DenpyoNo").Value.ToString

        'フォームを閉じる
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        ' DialogResult is set before Close so that the caller sees Yes and then reads the updated
        ' gudt伝票検索.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Widens the combo by 184 while its list is open so longer names fit. The closed handler
    ''' subtracts the same amount, so the two handlers must stay paired.
    ''' </summary>
    Private Sub cboTenpoF_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_F.DropDown
        '一覧部分のサイズ設定
        cboTenpo_F.Width += 184
    End Sub
    Private Sub cboTenpoF_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_F.DropDownClosed
        ' コンボボックスの選択文字列を先頭から２文字を表示
        cboTenpo_F.Width -= 184
        Call txtTenpo_T.Focus()
    End Sub
    Private Sub cboTenpoF_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTenpo_F.SelectionChangeCommitted
        ' Copies the CD column of the picked store row into the text box, which is what the search
        ' actually reads, then moves focus on.
        txtTenpo_F.Text = gdtbTENPO.Rows(cboTenpo_F.SelectedIndex)("CD").ToString
        Call txtTenpo_T.Focus()
    End Sub

    Private Sub cboTenpoT_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_T.DropDown
        '一覧部分のサイズ設定
        cboTenpo_T.Width += 184
    End Sub
    Private Sub cboTenpoT_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_T.DropDownClosed
        ' コンボボックスの選択文字列を先頭から２文字を表示
        cboTenpo_T.Width -= 184
        Call txtSDate_F.Focus()
    End Sub
    Private Sub cboTenpoT_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTenpo_T.SelectionChangeCommitted
        txtTenpo_T.Text = gdtbTENPO.Rows(cboTenpo_T.SelectedIndex)("CD").ToString
        Call txtSDate_F.Focus()
    End Sub

    ''' <summary>
    ''' Enter walks focus through the range boxes in order: store from, store to, date from, date
    ''' to, slip from, slip to, then the search button.
    ''' </summary>
    Private Sub txtTenpo_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo_F.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call txtTenpo_T.Focus()
        End If
    End Sub

    Private Sub txtTenpo_T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo_T.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call txtSDate_F.Focus()
        End If
    End Sub

    Private Sub txtSDate_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate_F.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call txtSDate_T.Focus()
        End If
    End Sub

    Private Sub txtSDate_T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate_T.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call txtDenp_F.Focus()
        End If
    End Sub

    Private Sub txtDenp_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenp_F.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call txtDenp_T.Focus()
        End If
    End Sub

    Private Sub txtDenp_T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenp_T.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call cmd検索.Focus()
        End If
    End Sub


End Class

''' <summary>
''' 項目設定画面: 画面定義の項目2～7 (gudt項目Data) を編集する。登録で gudt項目Data に反映し Yes で閉じる
''' </summary>
Public Class frmMT0525_設定

    ''' <summary>
    ''' Index order here is the column order built in Load, the cell index read back in sub登録 and
    ''' the index CellValidating uses for its message, so all three must change together; entries 1
    ''' to 5 are the numeric columns.
    ''' </summary>
    Private ReadOnly mstrCaption() As String = {"名称", "レベル", "初期クリア", "入力順", "タブ", "フォーカス", "クリア値", "備考１", "備考２"}

    Private Sub frmMT0525_設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        For Each strCaption As String In mstrCaption
            dgv項目.Columns.Add(strCaption, strCaption)
        Next
        dgv項目.Columns(7).Width = 200
        dgv項目.Columns(8).Width = 200

        ' Grid row r shows gudt項目Data(r + 2), so rows 0 to 5 hold items 2 to 7; sub登録 reads them
        ' back with the same offset.
        For i = 2 To 7
            With gudt項目Data(i)
                dgv項目.Rows.Add(.strName, .intLevel, .intInit, .intIndex, .intTabStop, .intFocus, .strNewSet, .strMemo1, .strMemo2)
            End With
        Next
    End Sub

    ''' <summary>数値の列は数値のみ。カンマは定義ファイルの区切りなので使えない</summary>
    Private Sub dgv項目_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles dgv項目.CellValidating
        Dim strValue As String = e.FormattedValue.ToString

        ' Columns 1 to 5 need one to four ASCII digits, so an empty cell or 12345 is refused, and
        ' a comma is refused in every column; Cancel keeps the user in the cell.
        If (e.ColumnIndex >= 1 And e.ColumnIndex <= 5 And Not System.Text.RegularExpressions.Regex.IsMatch(strValue, "^[0-9]{1,4}$")) _
            Or strValue.Contains(",") Then
            MessageBox.Show(mstrCaption(e.ColumnIndex) & " の入力が正しくありません", gstrMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub frmMT0525_設定_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                Me.DialogResult = DialogResult.Cancel
            Case Keys.F12
                sub登録()
        End Select
    End Sub

    Private Sub cmd登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd登録.Click
        sub登録()
    End Sub

    Private Sub sub登録()
        Dim i As Integer

        ' EndEdit commits the cell being edited, which runs CellValidating; if that cancels,
        ' nothing is copied and the form stays open.
        If Not dgv項目.EndEdit() Then Exit Sub

        For i = 2 To 7
            With dgv項目.Rows(i - 2)
                ' Appending "" turns the Nothing of an empty cell into an empty string.
                gudt項目Data(i).strName = .Cells(0).Value & ""
                ' Numeric cells hold either the Integer put there by Load or a digit string that
                ' passed validation, so CInt accepts both.
                gudt項目Data(i).intLevel = CInt(.Cells(1).Value)
                gudt項目Data(i).intInit = CInt(.Cells(2).Value)
                gudt項目Data(i).intIndex = CInt(.Cells(3).Value)
                gudt項目Data(i).intTabStop = CInt(.Cells(4).Value)
                gudt項目Data(i).intFocus = CInt(.Cells(5).Value)
                gudt項目Data(i).strNewSet = .Cells(6).Value & ""
                gudt項目Data(i).strMemo1 = .Cells(7).Value & ""
                gudt項目Data(i).strMemo2 = .Cells(8).Value & ""
            End With
        Next

        ' Yes rather than OK tells the caller the items were updated; F1 returns Cancel, and
        ' gudt項目Data keeps its old values because only this routine writes to it.
        Me.DialogResult = DialogResult.Yes
    End Sub

End Class

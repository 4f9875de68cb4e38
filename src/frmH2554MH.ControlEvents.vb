' Handles input for a header of key fields and a detail grid (mrsMeisai) of per-item 歩積み values.
' Header fields are filled from master lookups, combo boxes or a calendar, and
' fncCheck_HeddaKeyValue checks them together. Each grid cell is checked when the user leaves it.
' Grid row r is kept in the shared array gudtMeisai at index r + 1; validation writes there first,
' then calls subDisp_MeisaiArray with the row. Product and department codes are resolved through
' the shared gobjSYOHN and gobjBumon objects, and most handlers move focus forward after a
' successful pick, which fixes the order of entry.
Option Strict On

Imports GrapeCity.Win.MultiRow
Partial Public Class frmH2554MH
    Inherits System.Windows.Forms.Form

#Region "変数定義"

#End Region

#Region "部品のイベント処理"
    '--------------------------------------------------------------------------
    '　機能：ヘッダのコントロールのキーチェック
    '　引数：なし
    '　戻値：True:OK，False:NG
    '--------------------------------------------------------------------------
    Private Function fncCheck_HeddaKeyValue() As Boolean
        ' Index into mctrlKey by KeyCtrl value; after the loop it names the control that gets
        ' focus when a message is shown.
        Dim idx As Integer

        Dim msg As String   'エラーメッセージ
        msg = ""

        ' Checks header fields 店舗 to 伝票番号 in index order and reports only the first empty
        ' one; idx is left on it for the focus call.
        For idx = KeyCtrl.店舗 To KeyCtrl.伝票番号
            ' Only an empty string counts as missing here; a field holding spaces passes this
            ' test.
            If mctrlKey(idx).Text = "" Then
                Select Case idx
                    Case KeyCtrl.店舗  '店舗番号
                        msg = "店舗番号の入力がありません" : GoTo FuncEnd
                    Case KeyCtrl.対象期間開始
                        msg = "対象期間の入力がありません" : GoTo FuncEnd
                    Case KeyCtrl.対象期間終了
                        msg = "対象期間の入力がありません" : GoTo FuncEnd
                    Case KeyCtrl.担当者
                        msg = "担当者の入力がありません" : GoTo FuncEnd
                    Case KeyCtrl.処理日付
                        msg = "処理日の入力がありません" : GoTo FuncEnd
                    Case KeyCtrl.伝票番号
                        ' This case sets the message without GoTo, but the Exit For below still
                        ' reaches FuncEnd with msg set, so the result is the same as for the other
                        ' required fields.
                        msg = "伝票番号の入力がありません"
                    ' 店舗2 and 備考 may be empty: the scan goes on to the next field.
                    Case KeyCtrl.店舗2, KeyCtrl.備考
                        Continue For
                End Select
                Exit For
            End If
        Next

        ' Runs only when no field was reported empty. The staff number must be found in gdtbTANTO,
        ' with "未登録" treated as not found; idx is set to 担当者 so focus goes to the staff field.
        If msg = "" AndAlso "未登録" = fncGetNM_MyTable(gdtbTANTO, CInt(txtTanto.Text)) Then msg = "担当者番号の登録がありません" : idx = KeyCtrl.担当者

' Every path meets here. A non-empty msg shows one dialog, focuses mctrlKey(idx) and fails. With
' no message, the document number must still be non-zero. For example, "0" or "000" fails
' silently, while "12" passes.
FuncEnd:
        If msg <> "" Then
            MessageBox.Show(msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(idx).Focus() : Return False
        ElseIf msg = "" Then
            If CInt(mctrlKey(KeyCtrl.伝票番号).Text.Trim) = 0 Then
                Return False
            End If
        End If
        Return True
    End Function


    Private Sub HeddaControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate.GotFocus, txtDenp.GotFocus, txtTenpo.GotFocus, txtTanto.GotFocus, txtTDateE.GotFocus, txtTDateS.GotFocus, txtTenpo2.GotFocus
        If gblnFlgGuidMsg残す Then gblnFlgGuidMsg残す = False : Exit Sub    'キーチェックERROR時、ガイド行は表示しておく

        ' Each control handled here must have a numeric Tag, because it is used as the index into
        ' gudt項目Data that picks the guide text.
        Dim msgidx As Integer = CInt(CType(sender, System.Windows.Forms.Control).Tag)
        CntFP.mcntFPstrMsg = gudt項目Data(msgidx).strMemo1
        CntFP.cntsubFP_Disp(5)
    End Sub
    '--------------------------------------------------------------------------
    '　機能：ヘッダーの部品のコントロールイベント
    '--------------------------------------------------------------------------
    Private Sub txtTenpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo.KeyDown
        ' Home opens the master search. A code of 0 or more is written to the box. A negative
        ' result means nothing was picked, so the name label is rebuilt from the text already in
        ' the box using gdtbTENPO.
        If e.KeyCode = Keys.Home Then   'マスタ検索
            Dim intMasterNo As Integer = 3
            Dim lngCode As Long = fnc検索ByMasterGet(intMasterNo, Me.lblTenpoNM)
            If 0 <= lngCode Then
                Me.txtTenpo.Text = lngCode.ToString
            Else
                Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo.Text))
            End If
        End If
        ' Runs on every key press in this box, not only Home, unlike txtTanto_KeyDown, which
        ' refreshes only inside the Home branch.
        lblTenpoNM.Refresh()

    End Sub

    Private Sub txtTenpo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo.DoubleClick
        Dim intMasterNo As Integer = 3
        ' Only an enabled box opens the search. A pick moves focus on to the period start date; no
        ' pick rebuilds the name and keeps focus in the box.
        If txtTenpo.Enabled = True Then
            Dim lngCode As Long = fnc検索ByMasterGet(intMasterNo, Me.lblTenpoNM)
            If 0 <= lngCode Then
                Me.txtTenpo.Text = lngCode.ToString
                Me.txtTDateS.Focus()
            Else
                Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo.Text))
                Me.txtTenpo.Focus()
            End If
            lblTenpoNM.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as txtTenpo_KeyDown, but it fills the second store box and its own name label
    ''' lblTenpoNM2.
    ''' </summary>
    Private Sub txtTenpo2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo2.KeyDown
        If e.KeyCode = Keys.Home Then   'マスタ検索
            Dim intMasterNo As Integer = 3
            Dim lngCode As Long = fnc検索ByMasterGet(intMasterNo, Me.lblTenpoNM2)
            If 0 <= lngCode Then
                Me.txtTenpo2.Text = lngCode.ToString
            Else
                Me.lblTenpoNM2.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo2.Text))
            End If
        End If
        lblTenpoNM2.Refresh()

    End Sub

    Private Sub txtTenpo2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo2.DoubleClick
        Dim intMasterNo As Integer = 3
        ' After a pick this also jumps to txtTDateS, skipping the staff box that follows
        ' cboTenpo2.
        If txtTenpo2.Enabled = True Then
            Dim lngCode As Long = fnc検索ByMasterGet(intMasterNo, Me.lblTenpoNM2)
            If 0 <= lngCode Then
                Me.txtTenpo2.Text = lngCode.ToString
                Me.txtTDateS.Focus()
            Else
                Me.lblTenpoNM2.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo2.Text))
                Me.txtTenpo2.Focus()
            End If
            lblTenpoNM2.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Uses master number 14 with the staff name label and falls back to gdtbTANTO when nothing is
    ''' picked.
    ''' </summary>
    Private Sub txtTanto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanto.KeyDown
        If e.KeyCode = Keys.Home Then   'マスタ検索
            Dim intMasterNo As Integer = 14
            Dim lngCode As Long = fnc検索ByMasterGet(intMasterNo, Me.lblTantoNM)
            If 0 <= lngCode Then
                Me.txtTanto.Text = lngCode.ToString
            Else
                Me.lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(Me.txtTanto.Text))
            End If
            lblTantoNM.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Also handles clicks on the lblTantoCD label, so clicking the caption opens the same staff
    ''' search.
    ''' </summary>
    Private Sub txtTanto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTantoCD.Click, txtTanto.DoubleClick
        Dim intMasterNo As Integer = 14
        If txtTanto.Enabled = True Then
            Dim lngCode As Long = fnc検索ByMasterGet(intMasterNo, Me.lblTantoNM)
            If 0 <= lngCode Then
                Me.txtTanto.Text = lngCode.ToString
                Me.txtSDate.Focus()
            Else
                Me.lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(Me.txtTanto.Text))
                Me.txtTanto.Focus()
            End If
            lblTantoNM.Refresh()
        End If
    End Sub
    Private Sub cboTenpo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDown
        ' Widened by the name label's width while the list is open; DropDownClosed takes this
        ' width back once (Mono raises it twice on a pick, as SelectionChangeCommitted moves
        ' the focus).
        cboTenpo.Width += lblTenpoNM.Width
    End Sub

    Private Sub cboTenpo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDownClosed
        If cboTenpo.Width > lblTenpoNM.Width Then cboTenpo.Width -= lblTenpoNM.Width
        ' Together with the other close handlers, this gives the keyboard path cboTenpo →
        ' txtTenpo2, cboTenpo2 → txtTanto, and cboTanto → txtTDateS.
        Me.txtTenpo2.Focus()
    End Sub
    Private Sub cboTenpo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.SelectionChangeCommitted
        ' SelectedIndex is used as a row number in gdtbTENPO, so the combo items must be in the
        ' same order as the table rows. For example, picking item 2 copies row 2's CD into the box
        ' and row 2's NM into the label.
        txtTenpo.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("CD").ToString
        lblTenpoNM.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex).Item("NM").ToString
        Me.txtTenpo2.Focus()

    End Sub
    '------------------------------------------------------------------------------------------------
    Private Sub cboTenpo2_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo2.DropDown
        cboTenpo2.Width += lblTenpoNM2.Width
    End Sub

    Private Sub cboTenpo2_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo2.DropDownClosed
        If cboTenpo2.Width > lblTenpoNM2.Width Then cboTenpo2.Width -= lblTenpoNM2.Width
        Me.txtTanto.Focus()
    End Sub

    Private Sub cboTenpo2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo2.SelectionChangeCommitted
        ' Same index-to-row mapping as cboTenpo, applied to the second store box and label.
        txtTenpo2.Text = gdtbTENPO.Rows(cboTenpo2.SelectedIndex).Item("CD").ToString
        lblTenpoNM2.Text = gdtbTENPO.Rows(cboTenpo2.SelectedIndex).Item("NM").ToString
        Me.txtTanto.Focus()

    End Sub

    Private Sub cboTanto_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDown
        cboTanto.Width += lblTantoNM.Width
    End Sub

    Private Sub cboTanto_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDownClosed
        If cboTanto.Width > lblTantoNM.Width Then cboTanto.Width -= lblTantoNM.Width
        Me.txtTDateS.Focus()
    End Sub
    Private Sub cboTanto_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.SelectionChangeCommitted
        ' Fills the staff code and name from row SelectedIndex of gdtbTANTO, so the combo list and
        ' the table must stay in the same order.
        txtTanto.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("CD").ToString
        lblTantoNM.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("NM").ToString
        Me.txtTDateS.Focus()

    End Sub
    Private Sub txtSDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate.DoubleClick
        ' Focus moves on only when subShowCalendar returns True; otherwise it stays on the date
        ' box.
        If subShowCalendar(sender, Me) Then Me.txtDenp.Focus()
    End Sub
    '*** 20131015 ｶﾚﾝﾀﾞｰを表示できるようコントロールを追加
    Private Sub lblSDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSDate.Click
        ' Passes txtSDate explicitly because the sender here is the label, not the date box.
        If subShowCalendar(Me.txtSDate, Me) Then Me.txtDenp.Focus()
    End Sub
    Private Sub txtSDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) Then Me.txtDenp.Focus()
        End If
    End Sub
    Private Sub txtTDateS_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTDateS.DoubleClick
        ' The date boxes chain forward on a successful pick: txtTDateS → txtTDateE → txtBiko, and
        ' txtSDate → txtDenp.
        If subShowCalendar(sender, Me) Then Me.txtTDateE.Focus()
    End Sub
    Private Sub txtTDateS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTDateS.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) Then Me.txtTDateE.Focus()
        End If
    End Sub
    Private Sub txtTDateE_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTDateE.DoubleClick
        If subShowCalendar(sender, Me) Then Me.txtBiko.Focus()
    End Sub
    Private Sub txtTDateE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTDateE.KeyDown
        If e.KeyCode = Keys.Home Then
            If subShowCalendar(sender, Me) Then Me.txtBiko.Focus()
        End If
    End Sub

    Private Sub mrsMeisai_CellContentClick(ByVal sender As Object, ByVal e As CellEventArgs) Handles mrsMeisai.CellContentClick
        Const CONTROLNAME As String = "chkDelete"   'コントロール名の定数
        Dim RNo As Integer = e.RowIndex
        Select Case e.CellName
            Case CONTROLNAME
                ' Toggles the delete check by hand. A value of 0 becomes 1, and any other value,
                ' including a value above 1, becomes 0.
                If CInt(Me.mrsMeisai(RNo, CONTROLNAME).Value) = 0 Then
                    Me.mrsMeisai(RNo, CONTROLNAME).Value = 1
                Else
                    Me.mrsMeisai(RNo, CONTROLNAME).Value = 0
                End If
        End Select
    End Sub

    Private Sub mrsMeisai_CellEnter(ByVal sender As Object, ByVal e As CellEventArgs) Handles mrsMeisai.CellEnter
        ' Read before the row-limit check below, which may move the current row back one.
        Dim idx As Integer = Me.mrsMeisai.CurrentRow.Index

        ' RowIndex is zero-based, so with a limit of 50, rows 0 to 49 can be entered and entering
        ' row 50 shows the message and moves back one row.
        If gintMAX仕入伝票行 <= e.RowIndex Then
            Dim msg As String
            msg = "登録は最大 " & gintMAX仕入伝票行 & "行までです。  追加出来ません。"
            MessageBox.Show(msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            SelectionActions.MoveToPreviousRow.Execute(Me.mrsMeisai)
        End If

        Select Case Me.mrsMeisai.CurrentCell.Name  'カレントセルのコントロール名
            Case "KUBN"
                CntFP.mcntFPstrMsg = "区分を入力して下さい。 0:部門  1:商品"
            Case "CODE"
                ' Uses array slot idx + 1, which matches grid row idx. The guide text for the code
                ' cell depends on whether that row holds a department (0) or a product.
                If gudtMeisai(idx + 1).mintKUBN = 0 Then
                    CntFP.mcntFPstrMsg = "部門コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で部門検索"
                Else
                    CntFP.mcntFPstrMsg = "商品コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で商品検索"
                End If
            Case "BUDUMIP_N"
                CntFP.mcntFPstrMsg = "新しい％歩積み金額を入力してください"
            Case "BUDUMIE_N"
                CntFP.mcntFPstrMsg = "新しい円歩積み金額を入力してください"
            Case "chkDelete"
                If genmMode = 処理Mode.新規 Then
                    CntFP.mcntFPstrMsg = "この行を取り消す（登録しない）場合、チェックして下さい"
                Else
                    CntFP.mcntFPstrMsg = "この行を削除する場合、チェックして下さい"
                End If
        End Select
        CntFP.cntsubFP_Disp(5)

    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler. The arrow keys
    ''' fall into empty cases and are left to the grid.
    ''' </summary>
    Private Sub EditingControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        '明細のカレントセルがない場合、抜ける
        If Me.mrsMeisai.CurrentRow Is Nothing Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Left
            Case Keys.Right
            Case Keys.Up
            Case Keys.Down
            Case Keys.Home
                ' Setting e.Handled keeps the Home key from reaching the editing control once a
                ' value has been placed, and the row is then redisplayed from gudtMeisai.
                If 0 <= fncShowMaster(sender, False) Then e.Handled = True : subDisp_MeisaiArray(Me.mrsMeisai.CurrentRow.Index)
        End Select
    End Sub

    Private Sub EditingControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If 0 <= fncShowMaster(sender, True) Then subDisp_MeisaiArray(Me.mrsMeisai.CurrentRow.Index)
    End Sub

    '-----------------------------------------------------------------------
    '機能：マスター検索およびコントロール内へのデータセット
    '戻値：検索データ　0以上:検索値取得，-1:検索値なし
    '-----------------------------------------------------------------------
    Private Function fncShowMaster(ByRef sender As Object _
                                 , ByVal blnDoubleClick As Boolean _
                                  ) As Integer

        Const SYOHN_SELECTED As Integer = 0
        Dim row As Integer
        Dim intMasterNo As Integer
        Dim objSYOHN As frmSYOHN_SELECT.mFrmSYOHN_SELECT

        ' With no rows, the function leaves without setting a value, so it returns the Integer
        ' default 0.
        If mrsMeisai.RowCount <= 0 Then Exit Function   '該当行がない場合

        row = Me.mrsMeisai.CurrentRow.Index
        Dim intRet As Integer = -1

        Select Case Me.mrsMeisai.CurrentCell.Name
            Case "CODE"
                ' For a department row, the generic master search (number 5) runs below. For a
                ' product row, the product selection dialog opens in single-select mode for the
                ' company and the lowest store in range.
                If gudtMeisai(row + 1).mintKUBN = 0 Then
                    intMasterNo = 5
                Else
                    objSYOHN = New frmSYOHN_SELECT.mFrmSYOHN_SELECT
                    With objSYOHN
                        .CommDB = gobjCommDB
                        .mintInKaisya = gintIni会社
                        .mintInTENPO = gint範囲内最小店舗
                        .mblnMultiSelect = False
                        .mbln初期表示 = False
                        .mblnTaxMode = True
                        .mintSyohnTenpoLock = gintSyohnTenpoLock
                    End With
                    objSYOHN.ShowDialog()
                    Me.Refresh()
                    If objSYOHN.mblnOutFlag Then
                        ' The sender must be the grid's NumericUpDownEditingControl. The first
                        ' selected product's code becomes its value, and SYOHN_SELECTED (0) tells
                        ' the callers a value was placed.
                        CType(sender, GrapeCity.Win.MultiRow.NumericUpDownEditingControl).Value = objSYOHN.mudtOutSYOHN(0).lngCD
                        SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                        intRet = SYOHN_SELECTED
                    End If
                    Return intRet
                End If
                ' The Long result from the search is narrowed to Integer. A value of 0 or more is
                ' written as text into the editing control, and focus moves to the next cell.
                intRet = CInt(fnc検索ByMasterGet(intMasterNo, Nothing))
                If 0 <= intRet Then
                    CType(sender, Control).Text = intRet.ToString
                    SelectionActions.MoveToNextCell.Execute(mrsMeisai)
                End If
                Return intRet
            Case Else
                Return -1
        End Select

    End Function
    Private Sub mrsMeisai_CellValidating(ByVal sender As Object, ByVal e As CellValidatingEventArgs) Handles mrsMeisai.CellValidating
        ' The row is read before validation, because fncCheckSet_MrsValue may add a grid row.
        Dim idx As Integer = Me.mrsMeisai.CurrentRow.Index
        ' A result of 0 commits the edit and redraws the row from gudtMeisai. Any other result
        ' cancels, which keeps the user in the cell.
        Select Case Me.fncCheckSet_MrsValue(sender, e)
            Case 0 '成功
                Me.mrsMeisai.EndEdit()
                subDisp_MeisaiArray(idx)
            Case Else
                If Me.mblnChk_Cancel = False Then   'キャンセルボタン処理中は対象外
                    e.Cancel = True
                    Me.mrsMeisai.Focus()
                End If
        End Select
    End Sub

    Private Function fncCheckSet_MrsValue(ByVal sender As Object, ByVal e As CellValidatingEventArgs) As Integer
        Dim row As Integer = Me.mrsMeisai.CurrentRow.Index
        ' Val reads leading digits only, so "12a" gives 12 and an empty cell gives 0 in every case
        ' below.
        Dim strBefore As String = Trim(CType(e.FormattedValue, String))
        Dim strMsg As String = ""
        Dim intwork As Integer
        '*** 配列にデータが無い時は確保
        If Me.mrsMeisai.RowCount * gint範囲店舗数 >= gudtMeisai.Length Then
            ReDim Preserve gudtMeisai(Me.mrsMeisai.RowCount * gint範囲店舗数 + 5)
        End If

        Select Case Me.mrsMeisai.CurrentCell.Name  'カレントセルのコントロール名
            Case "KUBN"
                ' Must run before the assignment below, because fncCell_KUBN compares the new 区分
                ' with the stored one to decide whether to clear the row.
                fncCell_KUBN(row + 1, CInt(Val(strBefore)))

                gudtMeisai(row + 1).mintKUBN = CInt(Val(strBefore))
                Return 0
            Case "CODE"
                If gudtMeisai(row + 1).mintKUBN = 0 Then    '部門の場合
                    ' A code of 0 is accepted only on the last grid row, the blank entry row. For
                    ' example, with RowCount 5 a zero on row 4 passes, while a zero on row 2 keeps
                    ' the user in the cell.
                    If Val(strBefore) = 0 Then
                        If row = Me.mrsMeisai.RowCount - 1 Then
                            Return 0
                        End If
                        Return -1
                    End If

                    strMsg = fncCell_BUMON(row, CInt(Val(strBefore)))
                    If strMsg <> "" Then    'エラーでリターン
                        If Me.mblnChk_Cancel = False Then   'キャンセルボタン処理中は対象外
                            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        Return -1
                    End If
                Else    '商品の場合
                    If Val(strBefore) = 0 Then
                        If row = Me.mrsMeisai.RowCount - 1 Then
                            Return 0
                        End If
                        Return -1
                    End If

                    ' A negative result from the check-digit test rejects the code. The cancel
                    ' flag is passed along with it.
                    intwork = fncCheckJAN_Tool(strBefore, Me.mblnChk_Cancel)  'チェックデジットチェック
                    If intwork < 0 Then
                        Return -1
                    End If

                    ' Re-entering the stored code skips the reload, so the 歩積み values already
                    ' typed for this row are kept.
                    If gudtMeisai(row + 1).mlngJAN = CLng(Val(strBefore)) Then '前と同じコードの場合、処理しない
                        Return 0
                    End If

                    strMsg = fncCell_JAN(row, CLng(Val(strBefore)))
                    If strMsg = gstrMsg商品未登録 Then    'エラーでリターン
                        If Me.mblnChk_Cancel = False Then   'キャンセルボタン処理中は対象外
                            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        ' For gstrMsg歩積み設定 no second dialog is shown, because fncCell_JAN has
                        ' already asked its Yes/No question or skipped it during cancel.
                        Return -1
                    ElseIf strMsg = gstrMsg歩積み設定 Then
                        'フォーカスをCELLに戻し、エラーで戻る
                        Return -1
                    End If
                End If
                ' After a valid code on the last row, a new blank row is added while RowCount ≤
                ' gintMAX仕入伝票行. For example, with a limit of 50 and 50 rows, the 51st row is
                ' added, and mrsMeisai_CellEnter then blocks entry to it.
                If row + 1 = Me.mrsMeisai.RowCount AndAlso Me.mrsMeisai.RowCount <= gintMAX仕入伝票行 Then  'GREENの最終行で行追加
                    Me.mrsMeisai.RowCount += 1
                End If
                Return 0

            Case "BUDUMIP_N"
                ' The new percentage is stored first, because subCell_BUDUMIP_N reads it back from
                ' the array to work out the yen amount.
                gudtMeisai(row + 1).mdecBUDUMIP_N = CDec(Val(strBefore))
                subCell_BUDUMIP_N(row + 1, CDec(Val(strBefore)))
                Return 0
            Case "BUDUMIE_N"
                gudtMeisai(row + 1).mdecBUDUMIE_N = CDec(Val(strBefore))
                Return 0
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' Works on the array index itself (already row + 1). Changing the 区分 clears the code, name,
    ''' department and all old and new 歩積み values, so nothing from the other type is left behind.
    ''' The same value changes nothing.
    ''' </summary>
    Private Sub fncCell_KUBN(ByVal intMRow As Integer, ByVal intKUBN As Integer)
        With gudtMeisai(intMRow)
            If intKUBN <> .mintKUBN Then
                .mdecBUDUMIP_O = 0
                .mdecBUDUMIPKIN_O = 0
                .mdecBUDUMIE_O = 0
                .mdecBUDUMIP_N = 0
                .mdecBUDUMIPKIN_N = 0
                .mdecBUDUMIE_N = 0
                .mstrNM = ""
                .mintBUMON = 0
                .mlngJAN = 0

            End If
        End With

    End Sub


    Private Function fncCell_JAN(ByVal intMRow As Integer, ByVal lngJAN As Long) As String
        Dim intTenpo As Integer
        Dim intTenpo2 As Integer

        intTenpo = fncCheck_CInt(Me.txtTenpo.Text)
        intTenpo2 = fncCheck_CInt(Me.txtTenpo2.Text)

        ' Reuses the shared gobjSYOHN with a single search entry holding the company, both header
        ' store numbers and the code.
        ReDim gobjSYOHN.mudtSYOHN(0)

        With gobjSYOHN.mudtSYOHN(0)
            .mintKAISYA = gintIni会社
            .mintTENPO = intTenpo
            .mintTENPO2 = intTenpo2
            .mlngCD = lngJAN

        End With
        gobjSYOHN.mblnTENPO_HANI = True
        ' Both conditions are needed: the product must be found and must have a DELDATE of 0.
        ' Otherwise the row is left unchanged and the 未登録 message is returned.
        If gobjSYOHN.fnc商品_get() And gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then



        Else   '商品が未登録の場合は、処理しない
            Return gstrMsg商品未登録
        End If

        ' A product with BUDUMI_FLG 0 needs confirmation. Yes loads it, No keeps the user in the
        ' cell, and during cancel processing it is refused without asking.
        If gobjSYOHN.mudtSYOHN(0).mintBUDUMI_FLG = 0 Then
            If Me.mblnChk_Cancel = False Then   'キャンセルボタン処理中は対象外
                If MessageBox.Show(gstrMsg歩積み設定, "確認",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))
                    ' Must come after subSet_MeisaiArray, which copies the product's own flag (0)
                    ' into the row; this then sets the row's flag to 1.
                    gudtMeisai(intMRow + 1).mintBUDUMI_FLG = 1 'フラグをセット
                    Return ""
                Else
                    Return gstrMsg歩積み設定
                End If
            Else
                Return gstrMsg歩積み設定
            End If
        End If

        subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

        Return ""

    End Function

    Private Function fncCell_BUMON(ByVal intMRow As Integer, ByVal intCD As Integer) As String
        Dim intTenpo As Integer

        intTenpo = fncCheck_CInt(Me.txtTenpo.Text)
        ' Reuses the shared gobjBumon with a single search entry holding the company and the
        ' department code.
        ReDim gobjBumon.mudtBUMON(0)
        With gobjBumon.mudtBUMON(0)
            .mintKAISYA = gintIni会社
            .mintCD = intCD
        End With

        If gobjBumon.fnc部門_get() Then
        Else   '部門が未登録の場合は、処理しない
            Return gstrMsg部門未登録
        End If

        subSet_MeisaiArrayB(intMRow, gobjBumon.mudtBUMON(0))

        Return ""

    End Function
    Private Sub subCell_BUDUMIP_N(ByVal intMRow As Integer, ByVal decBUDUMIP As Decimal)
        Dim decWork As Decimal = 0
        With gudtMeisai(intMRow)

            ' Department rows (区分 0) get no yen amount from a percentage; only product rows are
            ' computed.
            If .mintKUBN = 0 Then Exit Sub

            decWork = fncGetパーセント歩積み額(.mdecSDKIN, gint歩積み端数処理, .mdecBUDUMIP_N)

            ' Stores only the increase over SDKIN. For example, if SDKIN is 1000 and the function
            ' returns 1050, the amount stored is 50.
            .mdecBUDUMIPKIN_N = decWork - .mdecSDKIN

        End With


    End Sub
    ''' <summary>
    ''' intMRow is the grid row and the array slot is intMRow + 1. The product's current 歩積み values
    ''' become the row's old (_O) values, and the new (_N) values start at zero.
    ''' </summary>
    Private Sub subSet_MeisaiArray(ByVal intMRow As Integer, ByVal udtSYOHN As clsSYOHN.mclsSYOHN.Data)
        With gudtMeisai(intMRow + 1)
            .mintKUBN = 1
            .mlngJAN = udtSYOHN.mlngCD
            .mintBUMON = udtSYOHN.mintBUMON
            .mstrNM = udtSYOHN.mstrNM
            .mdecBUDUMIP_O = udtSYOHN.mdecBUDUMI_P
            .mdecBUDUMIPKIN_O = udtSYOHN.mdecBUDUMI_PKIN
            .mdecBUDUMIE_O = udtSYOHN.mdecBUDUMI_KIN
            .mdecSDKIN = udtSYOHN.mdecSDKIN
            .mintBUDUMI_FLG = udtSYOHN.mintBUDUMI_FLG
            .mdecBUDUMIP_N = 0
            .mdecBUDUMIPKIN_N = 0
            .mdecBUDUMIE_N = 0
            ' Staff comes from glngIni担当者, not from the header staff box. The target period is
            ' read from the header date boxes.
            .mlngTANTO = glngIni担当者
            .mintJIKKOU = 0
            .mintTDATES = fncCheck_CInt(Me.txtTDateS.Text)
            .mintTDATEE = fncCheck_CInt(Me.txtTDateE.Text)

            ' Writes the code and the 区分 cells back into the grid so they match the array.
            Me.mrsMeisai.Item(intMRow, "CODE").Value = .mlngJAN
            Me.mrsMeisai.Item(intMRow, "KUBN").Value = 1
            Me.mrsMeisai.Item(intMRow, "KUBNNM").Value = "商品"

        End With
    End Sub

    ''' <summary>
    ''' Fills a department row. The JAN and the new (_N) values are not touched here; fncCell_KUBN
    ''' has already cleared them if the 区分 changed. Only the grid's CODE cell is written back.
    ''' </summary>
    Private Sub subSet_MeisaiArrayB(ByVal intMRow As Integer, ByVal udtBUMON As clsBUMON.mclsBUMON.Data)
        With gudtMeisai(intMRow + 1)
            .mintKUBN = 0
            .mintBUMON = udtBUMON.mintCD
            .mstrNM = udtBUMON.mstrNM
            .mdecBUDUMIP_O = udtBUMON.mdecBUDUMIP
            .mdecBUDUMIE_O = udtBUMON.mdecBUDUMIKIN
            .mlngTANTO = glngIni担当者
            .mintJIKKOU = 0
            .mintTDATES = fncCheck_CInt(Me.txtTDateS.Text)
            .mintTDATEE = fncCheck_CInt(Me.txtTDateE.Text)

            Me.mrsMeisai.Item(intMRow, "CODE").Value = .mintBUMON

        End With
    End Sub

#End Region

End Class

Namespace Global.frmMASTER_GET

    ''' <summary>
    ''' マスタ検索画面 (3:店舗 5:部門 8:仕入先 14:担当者　0は担当者)
    ''' </summary>
    Public Class mFrmMASTER_GET
        Inherits System.Windows.Forms.Form

#Region "入出力"
        ''' <summary>
        ''' Master type requested by the caller. It is read on every show, and 0 is mapped to 14.
        ''' </summary>
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        ''' <summary>
        ''' When a Cond flag is True, its name labels the row and its From and To values bound the
        ''' code column with an inclusive BETWEEN.
        ''' </summary>
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String = ""
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        ''' <summary>
        ''' Results: subSelect sets them, and they are reset to False, 0 and "" each time the form
        ''' becomes visible.
        ''' </summary>
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""
#End Region

#Region "変数定義"
        Private mobjCommDB As Global.H2554MH.clsCommDB.mclsCommDB
        Private mblnInit As Boolean        '初期表示中は再検索しない
        Private mintMaster As Integer      '表示中のマスタ種別

        Private pnlCond As New Panel
        Private lblCond1 As New Label
        Private lblKara1 As New Label
        Private WithEvents txtCond1From As New TextBox
        Private WithEvents txtCond1To As New TextBox
        Private lblCond2 As New Label
        Private lblKara2 As New Label
        Private WithEvents txtCond2From As New TextBox
        Private WithEvents txtCond2To As New TextBox
        Private lblFind As New Label
        Private WithEvents txtFind As New TextBox
        Private WithEvents dgvList As New DataGridView
        Private pnlButton As New Panel
        Private WithEvents btnOK As New Button
        Private WithEvents btnCancel As New Button
#End Region

        Public Sub New(ByVal objCommDB As Global.H2554MH.clsCommDB.mclsCommDB)
            mobjCommDB = objCommDB
            subInitControls()
        End Sub

#Region "画面部品作成"
        Private Sub subInitControls()
            Me.Text = "マスタ検索"
            Me.Font = New Font("MS UI Gothic", 11.0!)
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False : Me.MinimizeBox = False : Me.ShowInTaskbar = False
            Me.KeyPreview = True
            Me.Size = New Size(460, 500)

            '条件 (1行目:条件1 2行目:条件2 3行目:名称)
            pnlCond.Dock = DockStyle.Top
            ' Both condition rows are built here but positioned only in subLayoutCond, once the
            ' flags are known.
            subSetCond(lblCond1, lblKara1, txtCond1From, txtCond1To, "1")
            subSetCond(lblCond2, lblKara2, txtCond2From, txtCond2To, "2")
            lblFind.Name = "lblFind" : lblFind.Text = "名称:" : lblFind.AutoSize = True
            txtFind.Name = "txtFind" : txtFind.Width = 230 : txtFind.ImeMode = ImeMode.On
            pnlCond.Controls.AddRange(New Control() {lblCond1, txtCond1From, lblKara1, txtCond1To, lblCond2, txtCond2From, lblKara2, txtCond2To, lblFind, txtFind})

            '一覧
            With dgvList
                .Name = "dgvList"
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False : .AllowUserToDeleteRows = False : .AllowUserToResizeRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False
                .Columns.Add("colCD", "コード")
                .Columns.Add("colNM", "名称")
                .Columns("colCD").Width = 90
                .Columns("colCD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("colNM").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With

            'ボタン
            pnlButton.Dock = DockStyle.Bottom : pnlButton.Height = 44
            btnOK.Name = "btnOK" : btnOK.Text = "選択" : btnOK.Size = New Size(100, 32)
            btnCancel.Name = "btnCancel" : btnCancel.Text = "キャンセル" : btnCancel.Size = New Size(100, 32)
            btnOK.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            btnCancel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            pnlButton.Controls.AddRange(New Control() {btnOK, btnCancel})
            Me.CancelButton = btnCancel

            '順序: Fill を先頭にしてドッキング
            Me.Controls.AddRange(New Control() {dgvList, pnlButton, pnlCond})
            ' The panel has not been laid out yet, so its width is taken from the client area to
            ' place the buttons 110 and 220 px from the right edge. The right anchor keeps them
            ' there.
            pnlButton.Width = Me.ClientSize.Width
            btnCancel.Location = New Point(pnlButton.Width - 110, 6)
            btnOK.Location = New Point(pnlButton.Width - 220, 6)
        End Sub

        Private Sub subSetCond(ByVal lbl As Label, ByVal lblK As Label, ByVal txtF As TextBox, ByVal txtT As TextBox, ByVal strNo As String)
            lbl.Name = "lblCond" & strNo : lbl.AutoSize = True
            lblK.Name = "lblKara" & strNo : lblK.Text = "～" : lblK.AutoSize = True
            txtF.Name = "txtCond" & strNo & "From" : txtT.Name = "txtCond" & strNo & "To"
            txtF.Width = 90 : txtT.Width = 90
            txtF.TextAlign = HorizontalAlignment.Right : txtT.TextAlign = HorizontalAlignment.Right
            ' Code boxes are right-aligned with IME disabled, while the name box turns IME on.
            txtF.ImeMode = ImeMode.Disable : txtT.ImeMode = ImeMode.Disable
        End Sub

        '条件の有無で行を詰めて並べる
        Private Sub subLayoutCond()
            ' Rows start at y 8 and each visible row adds 30. With both conditions the name row
            ' lands at 68 and the panel is 100 high; with neither it lands at 8 and the panel is
            ' 40.
            Dim intY As Integer = 8
            For Each ctl As Control In New Control() {lblCond1, lblKara1, txtCond1From, txtCond1To}
                ctl.Visible = mblnInCond1_Flag
            Next
            For Each ctl As Control In New Control() {lblCond2, lblKara2, txtCond2From, txtCond2To}
                ctl.Visible = mblnInCond2_Flag
            Next
            If mblnInCond1_Flag Then subPlaceRow(lblCond1, lblKara1, txtCond1From, txtCond1To, intY) : intY += 30
            If mblnInCond2_Flag Then subPlaceRow(lblCond2, lblKara2, txtCond2From, txtCond2To, intY) : intY += 30
            subPlaceRow(lblFind, Nothing, txtFind, Nothing, intY) : intY += 30
            pnlCond.Height = intY + 2
        End Sub

        Private Sub subPlaceRow(ByVal lbl As Label, ByVal lblK As Label, ByVal txt1 As TextBox, ByVal txt2 As TextBox, ByVal intY As Integer)
            ' Labels sit 3 px below their boxes to line up the text. The name row passes Nothing
            ' for the second box and the tilde.
            lbl.Location = New Point(10, intY + 3)
            txt1.Location = New Point(100, intY)
            If lblK IsNot Nothing Then lblK.Location = New Point(195, intY + 3)
            If txt2 IsNot Nothing Then txt2.Location = New Point(220, intY)
        End Sub
#End Region

#Region "表示"
        '表示のたびに初期化 (同じインスタンスを使い回すため)
        Private Sub mFrmMASTER_GET_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
            ' Hiding the form also raises this event; only showing it runs the reset.
            If Not Me.Visible Then Exit Sub
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""
            mintMaster = If(mintInMaster = 0, 14, mintInMaster)    '0:担当者未登録時は担当者
            ' The titles cover the four types that subDispList can query. Any other type gets the
            ' generic title and an empty list.
            Select Case mintMaster
                Case 3 : Me.Text = "店舗検索"
                Case 5 : Me.Text = "部門検索"
                Case 8 : Me.Text = "仕入先検索"
                Case 14 : Me.Text = "担当者検索"
                Case Else : Me.Text = "マスタ検索"
            End Select
            ' mblnInit stops txtCond_TextChanged while the boxes are refilled, so the list is
            ' queried once, by subDispList below, instead of on every assignment.
            mblnInit = True
            lblCond1.Text = mstrInCond1_Name
            txtCond1From.Text = mlngInCond1_From.ToString
            txtCond1To.Text = mlngInCond1_To.ToString
            lblCond2.Text = mstrInCond2_Name
            txtCond2From.Text = mlngInCond2_From.ToString
            txtCond2To.Text = mlngInCond2_To.ToString
            txtFind.Text = ""
            mblnInit = False
            subLayoutCond()
            subDispList()
            ' Focus starts on the list, so Enter selects the current row straight away.
            Me.ActiveControl = dgvList
        End Sub

        '一覧表示
        Private Sub subDispList()
            Dim strTable As String = "", strCD As String = "", strNM As String = ""
            ' Any other type leaves strTable empty, which clears the list and returns without a
            ' query.
            Select Case mintMaster
                Case 3 : strTable = "m_tenpo" : strCD = "tenpocd" : strNM = "tenponm"
                Case 5 : strTable = "m_bumon" : strCD = "bumoncd" : strNM = "bumonnm"
                Case 8 : strTable = "m_siire" : strCD = "siirecd" : strNM = "siirenm"
                Case 14 : strTable = "m_tanto" : strCD = "tantocd" : strNM = "tantonm"
            End Select
            dgvList.Rows.Clear()
            If strTable = "" Then Exit Sub

            ' Table and column names come only from the fixed cases above; entered values go in
            ' through numbered parameters.
            Dim strSQL As String = "SELECT " & strCD & " AS cd, " & strNM & " AS nm FROM " & strTable & " WHERE kaisya = @p0"
            Dim lstPrm As New List(Of Object) From {mintInKaisya}
            If mblnInCond1_Flag Then
                ' Parameter numbers follow lstPrm.Count. With both conditions and a name, kaisya
                ' is @p0, condition 1 is @p1/@p2, condition 2 is @p3/@p4 and the name pattern is
                ' @p5. Both conditions filter the same code column and must both hold.
                strSQL &= " AND " & strCD & " BETWEEN @p" & lstPrm.Count & " AND @p" & (lstPrm.Count + 1)
                lstPrm.Add(fncCLng(txtCond1From.Text)) : lstPrm.Add(fncCLng(txtCond1To.Text))
            End If
            If mblnInCond2_Flag Then
                strSQL &= " AND " & strCD & " BETWEEN @p" & lstPrm.Count & " AND @p" & (lstPrm.Count + 1)
                lstPrm.Add(fncCLng(txtCond2From.Text)) : lstPrm.Add(fncCLng(txtCond2To.Text))
            End If
            If txtFind.Text.Trim <> "" Then
                strSQL &= " AND " & strNM & " LIKE @p" & lstPrm.Count
                ' Backslash, % and _ are escaped so typed characters match literally inside the
                ' %...% pattern. For example, 10% becomes %10\%%.
                lstPrm.Add("%" & txtFind.Text.Trim.Replace("\", "\\").Replace("%", "\%").Replace("_", "\_") & "%")
            End If
            strSQL &= " ORDER BY " & strCD

            ' On failure a message is shown, and the list keeps any rows added before the error.
            Try
                Dim dtb As DataTable = mobjCommDB.pfcGetDataTable(strSQL, lstPrm.ToArray())
                For Each dr As DataRow In dtb.Rows
                    dgvList.Rows.Add(CLng(dr("cd")), dr("nm").ToString)
                Next
            Catch ex As Exception
                MessageBox.Show("マスタの読込みに失敗しました" & vbCrLf & ex.Message, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Sub

        '数値化 (数字以外は0)
        Private Function fncCLng(ByVal strText As String) As Long
            Return Global.H2554MH.modMyTool.fncCheck_CLng(strText)
        End Function

        '条件変更で再検索
        Private Sub txtCond_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtCond1From.TextChanged, txtCond1To.TextChanged, txtCond2From.TextChanged, txtCond2To.TextChanged, txtFind.TextChanged
            ' Every keystroke in a condition or name box re-queries, except while mblnInit is set
            ' or the form is hidden.
            If mblnInit OrElse Not Me.Visible Then Exit Sub
            subDispList()
        End Sub
#End Region

#Region "選択・キャンセル"
        Private Sub subSelect()
            ' With no current row, as in an empty list, nothing is returned and the dialog stays
            ' open.
            If dgvList.CurrentRow Is Nothing Then Exit Sub
            mlngOutCD = CLng(dgvList.CurrentRow.Cells("colCD").Value)
            mstrOutNM = "" & CStr(dgvList.CurrentRow.Cells("colNM").Value)
            mblnOutFlag = True
            ' Setting DialogResult closes a modal dialog. mblnOutFlag True marks mlngOutCD and
            ' mstrOutNM as filled in.
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            ' RowIndex -1 is the header row, so double-clicking a header does not select.
            If e.RowIndex >= 0 Then subSelect()
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
            subSelect()
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
            mblnOutFlag = False
            Me.DialogResult = DialogResult.Cancel
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' Keys handled by fncKeyProc are consumed here, and all others go on to the default
            ' handling.
            If fncKeyProc(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        'Mono では一覧のキーが ProcessCmdKey に来ないため KeyPreview でも処理
        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            ' The same handling runs on the KeyDown path; Handled and SuppressKeyPress stop the
            ' key from going further.
            If fncKeyProc(e.KeyData) Then e.Handled = True : e.SuppressKeyPress = True
        End Sub

        'Enter:一覧では選択、入力欄では次へ　Esc:キャンセル
        Private Function fncKeyProc(ByVal keyData As Keys) As Boolean
            ' Only the bare Enter and Escape values match, so a modified key such as Shift+Enter
            ' falls through.
            Select Case keyData
                Case Keys.Enter
                    If Me.ActiveControl Is dgvList Then
                        subSelect()
                    ElseIf TypeOf Me.ActiveControl Is TextBox Then
                        ' Moves forward through tab stops, including nested controls, and wraps
                        ' from the last back to the first.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Else
                        ' On other controls, such as the buttons, returning False leaves Enter to
                        ' the default handling.
                        Return False
                    End If
                    Return True
                Case Keys.Escape
                    ' PerformClick runs btnCancel_Click, so Esc clears mblnOutFlag and returns
                    ' Cancel.
                    btnCancel.PerformClick()
                    Return True
            End Select
            Return False
        End Function
#End Region

    End Class

End Namespace

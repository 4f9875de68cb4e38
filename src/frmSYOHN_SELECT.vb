Namespace Global.frmSYOHN_SELECT

    ''' <summary>
    ''' 商品選択画面
    ''' </summary>
    Public Class mFrmSYOHN_SELECT
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Carries one chosen product; lngCD receives the value of the JAN column, so it is the
        ''' product's JAN as a Long.
        ''' </summary>
        Public Structure OutSYOHN
            Dim lngCD As Long
        End Structure

#Region "入出力"
        ''' <summary>
        ''' The caller sets CommDB, mintInKaisya, mintInTENPO, mblnMultiSelect and mbln初期表示 before
        ''' showing the form, because VisibleChanged and subDispList read them; after the dialog
        ''' closes, the caller reads mblnOutFlag and mudtOutSYOHN.
        ''' </summary>
        Public CommDB As Global.H2554MH.clsCommDB.mclsCommDB
        Public mintInKaisya As Integer
        Public mintInTENPO As Integer
        Public mblnMultiSelect As Boolean
        Public mbln初期表示 As Boolean
        Public mblnTaxMode As Boolean
        Public mintSyohnTenpoLock As Integer
        Public mblnOutFlag As Boolean
        ''' <summary>
        ''' Starts as a one-element array so element 0 can be read before any selection; subSelect
        ''' replaces it with exactly one element per chosen row.
        ''' </summary>
        Public mudtOutSYOHN() As OutSYOHN = New OutSYOHN(0) {}
#End Region

#Region "変数定義"
        ''' <summary>
        ''' The query asks for one row more than this, so a 1001st row signals that the list was cut
        ''' off.
        ''' </summary>
        Private Const C_MAX_ROW As Integer = 1000     '一覧の最大件数

        Private lblFind As New Label
        Private WithEvents txtFind As New TextBox
        Private WithEvents btnFind As New Button
        Private lblCount As New Label
        Private WithEvents dgvList As New DataGridView
        Private pnlTop As New Panel
        Private pnlButton As New Panel
        Private WithEvents btnOK As New Button
        Private WithEvents btnCancel As New Button
#End Region

        Public Sub New()
            subInitControls()
        End Sub

#Region "画面部品作成"
        Private Sub subInitControls()
            Me.Text = "商品選択"
            Me.Font = New Font("MS UI Gothic", 11.0!)
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.MaximizeBox = False : Me.MinimizeBox = False : Me.ShowInTaskbar = False
            ' KeyPreview lets Form_KeyDown see keys before the focused control does, which the
            ' Mono handling below relies on.
            Me.KeyPreview = True
            Me.Size = New Size(900, 520)

            '検索条件
            pnlTop.Dock = DockStyle.Top : pnlTop.Height = 40
            lblFind.Name = "lblFind" : lblFind.Text = "コード・名称:" : lblFind.AutoSize = True
            lblFind.Location = New Point(10, 11)
            txtFind.Name = "txtFind" : txtFind.Location = New Point(120, 8) : txtFind.Width = 260
            btnFind.Name = "btnFind" : btnFind.Text = "検索" : btnFind.Location = New Point(390, 6) : btnFind.Size = New Size(80, 28)
            lblCount.Name = "lblCount" : lblCount.AutoSize = True : lblCount.Location = New Point(490, 11)
            pnlTop.Controls.AddRange(New Control() {lblFind, txtFind, btnFind, lblCount})

            '一覧
            With dgvList
                .Name = "dgvList"
                .Dock = DockStyle.Fill
                .ReadOnly = True
                .AllowUserToAddRows = False : .AllowUserToDeleteRows = False : .AllowUserToResizeRows = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False
                subAddColumn("colJAN", "JAN", 130, True)
                subAddColumn("colNM", "商品名", 220, False)
                subAddColumn("colHINBAN", "品番", 90, False)
                subAddColumn("colCOLOR", "カラー", 70, False)
                subAddColumn("colSIZE", "サイズ", 70, False)
                subAddColumn("colSDKIN", "原価", 80, True)
                subAddColumn("colBUDUMIP", "％歩積み", 80, True)
                subAddColumn("colBUDUMIE", "円歩積み", 80, True)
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

            ' WinForms docks from the last-added control backwards, so pnlTop and pnlButton claim
            ' their edges first and dgvList, added first, fills what is left; adding the grid last
            ' would put it under the panels.
            Me.Controls.AddRange(New Control() {dgvList, pnlButton, pnlTop})
            ' The buttons are placed from the current client width, Cancel 110 and OK 220 pixels
            ' from the right edge, each 100 wide with a 10 pixel gap; their Right anchors keep
            ' that position when the form is resized.
            pnlButton.Width = Me.ClientSize.Width
            btnCancel.Location = New Point(pnlButton.Width - 110, 6)
            btnOK.Location = New Point(pnlButton.Width - 220, 6)
        End Sub

        Private Sub subAddColumn(ByVal strName As String, ByVal strHead As String, ByVal intWidth As Integer, ByVal blnRight As Boolean)
            Dim intCol As Integer = dgvList.Columns.Add(strName, strHead)
            dgvList.Columns(intCol).Width = intWidth
            ' Sorting is off, so rows stay in the jan order of the query, which is also the order
            ' subSelect returns when several rows are chosen.
            dgvList.Columns(intCol).SortMode = DataGridViewColumnSortMode.NotSortable
            If blnRight Then dgvList.Columns(intCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End Sub
#End Region

#Region "表示"
        ''' <summary>
        ''' VisibleChanged fires on both show and hide. Only a show resets the flag, the grid and
        ''' the count, so the same form instance can be shown again without stale rows or a stale
        ''' result.
        ''' </summary>
        Private Sub mFrmSYOHN_SELECT_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
            If Not Me.Visible Then Exit Sub
            mblnOutFlag = False
            dgvList.MultiSelect = mblnMultiSelect
            dgvList.Rows.Clear()
            lblCount.Text = ""
            If mbln初期表示 Then subDispList()     'True:全件表示 False:検索まで空
            Me.ActiveControl = txtFind
        End Sub

        '一覧表示 (コード・名称・品番の一部で検索)
        Private Sub subDispList()
            Dim strFind As String = txtFind.Text.Trim
            Dim strSQL As String = "SELECT jan, nm, hinban, color, ssize, sdkin, budumi_p, budumi_kin FROM m_syohn" &
                                   " WHERE kaisya = @p0 AND tenpo = @p1 AND deldate = 0"
            Dim lstPrm As New List(Of Object) From {mintInKaisya, mintInTENPO}
            If strFind <> "" Then
                strSQL &= " AND (CAST(jan AS varchar) LIKE @p2 OR nm ILIKE @p2 OR hinban ILIKE @p2)"
                ' The text becomes a contains pattern. Backslash is escaped first so the
                ' backslashes added for % and _ are not doubled, and the user's %, _ and \ then
                ' match literally: input 10%_A becomes %10\%\_A%. The same @p2 is tested against
                ' the JAN cast to text, the name and the part number, and case is ignored for the
                ' last two.
                lstPrm.Add("%" & strFind.Replace("\", "\\").Replace("%", "\%").Replace("_", "\_") & "%")
            End If
            ' LIMIT is C_MAX_ROW + 1, which is 1001 rows, so a result that is too large can be
            ' told apart from exactly 1000 rows.
            strSQL &= " ORDER BY jan LIMIT " & (C_MAX_ROW + 1).ToString

            dgvList.Rows.Clear()
            Try
                Dim dtb As DataTable = CommDB.pfcGetDataTable(strSQL, lstPrm.ToArray())
                ' At most C_MAX_ROW rows are shown, even when the extra row came back.
                For intI As Integer = 0 To Math.Min(dtb.Rows.Count, C_MAX_ROW) - 1
                    Dim dr As DataRow = dtb.Rows(intI)
                    ' The JAN goes into the grid as a Long, which subSelect reads back from
                    ' colJAN; cost and both allowance amounts are shown with two decimals.
                    dgvList.Rows.Add(CLng(dr("jan")), dr("nm").ToString, dr("hinban").ToString, dr("color").ToString, dr("ssize").ToString,
                                     CDec(dr("sdkin")).ToString("#,##0.00"), CDec(dr("budumi_p")).ToString("0.00"), CDec(dr("budumi_kin")).ToString("#,##0.00"))
                Next
                If dtb.Rows.Count > C_MAX_ROW Then
                    lblCount.Text = C_MAX_ROW.ToString & "件以上　条件を絞ってください"
                Else
                    lblCount.Text = dtb.Rows.Count.ToString & "件"
                End If
            Catch ex As Exception
                ' A failed query or conversion shows the error text and leaves in the grid any
                ' rows added before the failure; on this path the count label keeps its earlier
                ' text.
                MessageBox.Show("商品の読込みに失敗しました" & vbCrLf & ex.Message, "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' Focus moves to the list only when it has rows, so the next Enter selects through
            ' fncKeyProc; with no rows, focus stays where it was.
            If dgvList.Rows.Count > 0 Then dgvList.Focus()
        End Sub

        Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click
            subDispList()
        End Sub
#End Region

#Region "選択・キャンセル"
        Private Sub subSelect()
            ' With no current row, for example an empty list, nothing is returned and the dialog
            ' stays open.
            If dgvList.CurrentRow Is Nothing Then Exit Sub
            Dim lstRow As New List(Of DataGridViewRow)
            If mblnMultiSelect Then
                '複数選択は画面の並び順で返す
                For Each row As DataGridViewRow In dgvList.SelectedRows
                    lstRow.Add(row)
                Next
                ' SelectedRows need not come back in screen order, so the rows are sorted by
                ' Index: selecting rows 5, 2 and 8 returns the codes of rows 2, 5 and 8.
                lstRow.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            End If
            ' Single-select mode, or a multi-select grid with no selected rows, falls back to the
            ' current row, so at least one code is returned.
            If lstRow.Count = 0 Then lstRow.Add(dgvList.CurrentRow)

            ReDim mudtOutSYOHN(lstRow.Count - 1)
            For intI As Integer = 0 To lstRow.Count - 1
                mudtOutSYOHN(intI).lngCD = CLng(lstRow(intI).Cells("colJAN").Value)
            Next
            ' The flag is set before DialogResult, because setting DialogResult ends the modal
            ' dialog and the caller reads the flag right after.
            mblnOutFlag = True
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            ' RowIndex -1 is the column header, and double-clicking it must not select.
            If e.RowIndex >= 0 Then subSelect()
        End Sub

        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
            subSelect()
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
            ' Cancel leaves mudtOutSYOHN holding whatever an earlier selection put there, so only
            ' mblnOutFlag tells whether this showing chose anything.
            mblnOutFlag = False
            Me.DialogResult = DialogResult.Cancel
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' Enter is handled here and returns True ahead of the grid's own Enter handling, which
            ' would otherwise move the current row down one before the selection.
            If fncKeyProc(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        'Mono では一覧のキーが ProcessCmdKey に来ないため KeyPreview でも処理
        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            ' A key that ProcessCmdKey already handled is consumed and never arrives as KeyDown,
            ' so fncKeyProc does not run twice for it.
            If fncKeyProc(e.KeyData) Then e.Handled = True : e.SuppressKeyPress = True
        End Sub

        'Enter:検索欄では検索、一覧では選択　Esc:キャンセル
        Private Function fncKeyProc(ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Enter
                    If Me.ActiveControl Is txtFind Then
                        subDispList()
                    ElseIf Me.ActiveControl Is dgvList Then
                        subSelect()
                    Else
                        ' Enter on any other control, such as a button, returns False so normal
                        ' key processing continues.
                        Return False
                    End If
                    Return True
                Case Keys.Escape
                    ' Esc goes through btnCancel_Click, so the flag is cleared the same way as
                    ' with a mouse click.
                    btnCancel.PerformClick()
                    Return True
            End Select
            Return False
        End Function
#End Region

    End Class

End Namespace

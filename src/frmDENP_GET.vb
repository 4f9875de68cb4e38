Imports Npgsql

Namespace frmDENP_GET

    ''' <summary>
    ''' 伝票検索画面
    ''' 会社の歩積み変更伝票を1伝票1行(新しい順)で一覧し、選んだ伝票のキーを返す
    ''' </summary>
    Public Class mFrmDENP_GET
        Inherits System.Windows.Forms.Form

#Region "入出力"
        ''' <summary>
        ''' Must be set by the caller before the form is shown; fncGetDENP opens it when it is
        ''' Closed and leaves it open.
        ''' </summary>
        Public mcnnMate As Npgsql.NpgsqlConnection
        Public gintInMode As Integer
        Public gintInDenpNo As Integer
        Public gintInIKaisya As Integer
        Public gintIn区分 As Integer
        Public gintIn処理日付 As Integer
        Public gintIn店舗 As Integer
        Public glngIn担当者 As Long
        Public gintIn伝票番号 As Integer
        Public gintIn仕入先 As Integer
        Public gblnInEnableKAKUTEI As Boolean
        ''' <summary>
        ''' True only after subSelect picks a row; reset to False each time the form becomes
        ''' visible.
        ''' </summary>
        Public gblnOutFlag As Boolean
        Public gintOut店舗 As Integer
        Public gintOut店舗2 As Integer
        Public gintOut伝票番号 As Integer
        Public gintOut処理日付 As Integer
#End Region

#Region "コンスト"
        '伝票ごとに集計 (店舗範囲 = 最小店舗～店舗2)、担当者・備考は先頭行　条件は 0:指定なし
        Private Const C_SQL一覧 As String =
            "SELECT d.sdate, d.denp, d.tenpo, d.tenpo2, f.tanto, COALESCE(t.tantonm, '') AS tantonm, f.memo" &
            " FROM (SELECT kaisya, denp, MAX(sdate) AS sdate, MIN(tenpo) AS tenpo," &
            "        GREATEST(MAX(tenpo2), MAX(tenpo)) AS tenpo2, MIN(gyo) AS gyo" &
            "       FROM t_budumih WHERE kaisya = @p0 GROUP BY kaisya, denp) d" &
            " JOIN t_budumih f ON f.kaisya = d.kaisya AND f.denp = d.denp AND f.gyo = d.gyo" &
            " LEFT JOIN m_tanto t ON t.kaisya = f.kaisya AND t.tantocd = f.tanto" &
            " WHERE (@p1 = 0 OR d.sdate = @p1) AND (@p2 = 0 OR @p2 BETWEEN d.tenpo AND d.tenpo2)" &
            "   AND (@p3 = 0 OR f.tanto = @p3) AND (@p4 = 0 OR d.denp = @p4)" &
            " ORDER BY d.sdate DESC, d.denp DESC"
        '列 (名前,見出し,幅)
        Private ReadOnly mstrColumns() As String = {"SDATE,処理日付,90", "DENP,伝票番号,80", "TENPO,店舗,60",
            "TENPO2,店舗2,60", "TANTO,担当者,60", "TANTONM,担当者名,120", "MEMO,備考,230"}
#End Region

#Region "コントロール"
        ''' <summary>
        ''' WithEvents is needed for the Handles clauses below.
        ''' </summary>
        Private WithEvents dgvList As New DataGridView
        Private WithEvents btnOK As New Button
        Private WithEvents btnCancel As New Button
        Private lblMsg As New Label
#End Region

        Public Sub New()
            subInitializeComponent()
        End Sub

#Region "画面作成"
        Private Sub subInitializeComponent()
            Me.Text = "伝票検索"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ClientSize = New Size(740, 420)
            With dgvList
                .Name = "dgvList"
                .Location = New Point(10, 10)
                .Size = New Size(720, 360)
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .RowHeadersVisible = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                ' Each entry is split on commas into name, heading and width, so headings cannot
                ' contain a comma; the name is the key subSelect uses to read cells.
                For Each strCol As String In mstrColumns
                    Dim strItem() As String = strCol.Split(","c)
                    Dim intCol As Integer = .Columns.Add(strItem(0), strItem(1))
                    .Columns(intCol).Width = CInt(strItem(2))
                    .Columns(intCol).SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Numeric columns are right-aligned; only the staff name and memo text columns
                    ' keep the default alignment.
                    If strItem(0) <> "TANTONM" AndAlso strItem(0) <> "MEMO" Then
                        .Columns(intCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                Next
            End With
            lblMsg.Name = "lblMsg"
            lblMsg.Location = New Point(10, 384)
            lblMsg.AutoSize = True
            btnOK.Name = "btnOK"
            btnOK.Text = "OK"
            btnOK.Location = New Point(560, 380)
            btnCancel.Name = "btnCancel"
            btnCancel.Text = "キャンセル"
            btnCancel.Location = New Point(650, 380)
            Me.Controls.AddRange(New Control() {dgvList, lblMsg, btnOK, btnCancel})
            ' Esc clicks btnCancel through CancelButton.
            Me.CancelButton = btnCancel
        End Sub
#End Region

#Region "表示の度に初期化・検索"
        Private Sub mFrmDENP_GET_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            ' VisibleChanged fires on hide as well as on show; only showing resets the outputs and
            ' reruns the search, so a reused instance is refreshed every time.
            If Not Me.Visible Then Exit Sub
            gblnOutFlag = False
            gintOut店舗 = 0
            gintOut店舗2 = 0
            gintOut伝票番号 = 0
            gintOut処理日付 = 0
            ' Cleared first so rows from an earlier showing do not pile up.
            dgvList.Rows.Clear()
            Try
                For Each dr As DataRow In fncGetDENP().Rows
                    ' sdate is an eight-digit integer printed through the mask, e.g. 12345678
                    ' becomes "1234/56/78".
                    dgvList.Rows.Add(Format(CInt(dr("sdate")), "0000/00/00"), dr("denp"), dr("tenpo"), dr("tenpo2"),
                                     dr("tanto"), dr("tantonm").ToString, dr("memo").ToString)
                Next
            Catch ex As Exception
                ' Rows added before the failure stay in the grid, and the count label below
                ' reflects them.
                MessageBox.Show("伝票の検索に失敗しました" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            lblMsg.Text = If(dgvList.RowCount = 0, "該当する伝票がありません", dgvList.RowCount.ToString & " 件")
            ' Focus goes to the grid so Enter selects through ProcessCmdKey.
            dgvList.Focus()
        End Sub

        ''' <summary>
        ''' 条件に合う伝票の一覧 (新しい順)
        ''' </summary>
        Private Function fncGetDENP() As DataTable
            ' Only the Closed state triggers Open; any other state is used as it is.
            If mcnnMate.State = ConnectionState.Closed Then mcnnMate.Open()
            Dim dtb As New DataTable
            Using cmd As New NpgsqlCommand(C_SQL一覧, mcnnMate)
                cmd.Parameters.AddWithValue("p0", gintInIKaisya)
                cmd.Parameters.AddWithValue("p1", gintIn処理日付)
                ' The store matches when it lies in the slip's range, from the lowest tenpo to the
                ' greater of the highest tenpo2 and the highest tenpo. Example: rows with tenpo 3
                ' and 5 and tenpo2 4 give 3 to 5, so store 4 matches.
                cmd.Parameters.AddWithValue("p2", gintIn店舗)
                cmd.Parameters.AddWithValue("p3", glngIn担当者)
                cmd.Parameters.AddWithValue("p4", gintIn伝票番号)
                Using da As New NpgsqlDataAdapter(cmd)
                    ' One row per slip, newest first; staff and memo come from the slip's row with
                    ' the smallest gyo.
                    da.Fill(dtb)
                End Using
            End Using
            Return dtb
        End Function
#End Region

#Region "選択・キャンセル"
        ''' <summary>
        ''' 現在行の伝票を返して閉じる
        ''' </summary>
        Private Sub subSelect()
            ' With no current row nothing happens and the dialog stays open.
            If dgvList.CurrentRow Is Nothing Then Exit Sub
            With dgvList.CurrentRow.Cells
                ' The SDATE cell holds the slash-formatted text, not the raw integer, so it goes
                ' through fncCheck_CInt while the other cells hold raw database values.
                gintOut処理日付 = fncCheck_CInt(.Item("SDATE").Value.ToString)
                gintOut伝票番号 = CInt(.Item("DENP").Value)
                gintOut店舗 = CInt(.Item("TENPO").Value)
                gintOut店舗2 = CInt(.Item("TENPO2").Value)
            End With
            gblnOutFlag = True
            ' Setting DialogResult closes the modal dialog.
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
            subSelect()
        End Sub

        Private Sub dgvList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            ' A RowIndex of -1 is the column header, which is ignored.
            If e.RowIndex >= 0 Then subSelect()
        End Sub

        Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
            gblnOutFlag = False
            Me.DialogResult = DialogResult.Cancel
        End Sub

        '一覧上のEnterは選択 (次行へ移動させない)
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            ' Enter is caught before the grid sees it, so the current row is selected instead of
            ' moving to the next row; returning True consumes the key.
            If keyData = Keys.Enter AndAlso dgvList.ContainsFocus Then
                subSelect()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
#End Region

    End Class

End Namespace

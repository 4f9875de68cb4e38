''' <summary>
''' 品番検索画面
''' 店舗の商品から品番で探し、チェックした商品を返す (DialogResult.Yes)
''' 季節検索画面(frmKisetu)は一覧・列・ボタンをこの画面から継承する
''' </summary>
Public Class frmHinban
    Inherits System.Windows.Forms.Form

#Region "コンスト"
    '一覧の列 (名前,見出し,幅)　見出し無しは非表示　Disp_SelectJan が列名で読む
    Private ReadOnly mstrColumns() As String = {"TENPO,店舗,40", "CD,JAN,110", "NM,商品名,150", "BUMON,部門,45",
        "MAKER,,0", "COLOR,カラー,55", "SSIZE,サイズ,45", "URITAX,,0", "SIRTAX,,0", "ITAK,,0", "SETKUB,,0",
        "TEIKA,売価,65", "SIIRE,,0", "UKINS,,0", "UKIN,,0", "DKINS,,0", "DKIN,,0", "SDKIN,素原価,65",
        "BUDUMI_P,％歩積,55", "BUDUMI_PKIN,,0", "BUDUMI_KIN,円歩積,55", "BUDUMI_FLG,,0",
        "COLONO,,0", "SIZENO,,0", "KISETU,季節,40", "GENKA,,0", "PRES,,0", "ZKOSU,,0"}
    ''' <summary>
    ''' These columns stay text: they are left-aligned, get no number format, and a DBNull in them
    ''' becomes "" instead of 0.
    ''' </summary>
    Private ReadOnly mstrTextColumns() As String = {"NM", "COLOR", "SSIZE"}
#End Region

#Region "コントロール"
    ''' <summary>
    ''' Public, so the checked rows can be read from outside after Yes. Column 0 is the check box
    ''' and the data columns follow in mstrColumns order.
    ''' </summary>
    Public WithEvents dgvJanList As New DataGridView
    Public WithEvents txtHinban As New TextBox
    Protected WithEvents btnFind As New Button
    Protected WithEvents btnOK As New Button
    Protected WithEvents btnCancel As New Button
    Protected lblTitle As New Label
    Protected lblMsg As New Label
#End Region

#Region "変数"
    ''' <summary>
    ''' Start store parsed from the constructor argument. frmKisetu also uses it as the start of its
    ''' store range.
    ''' </summary>
    Protected mintTenpo As Integer
#End Region

    Public Sub New(ByVal strTenpo As String)
        mintTenpo = fncCheck_CInt(strTenpo)
        subInitializeComponent()
    End Sub

#Region "画面作成"
    Private Sub subInitializeComponent()
        Me.Text = "品番検索"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(800, 460)
        lblTitle.Text = "品番"
        lblTitle.Location = New Point(10, 14)
        lblTitle.AutoSize = True
        txtHinban.Name = "txtHinban"
        txtHinban.Location = New Point(60, 10)
        txtHinban.Width = 160
        txtHinban.MaxLength = 20
        btnFind.Name = "btnFind"
        btnFind.Text = "検索"
        btnFind.Location = New Point(230, 9)
        lblMsg.Name = "lblMsg"
        lblMsg.Location = New Point(320, 14)
        lblMsg.AutoSize = True
        With dgvJanList
            .Name = "dgvJanList"
            .Location = New Point(10, 40)
            .Size = New Size(780, 370)
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .RowHeadersVisible = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' The check-box column is added first, so data columns start at index 1, which matches
            ' the offset used in subSetJanList.
            .Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "chkSelect", .HeaderText = "選択", .Width = 40})
            For Each strCol As String In mstrColumns
                ' Each entry is "name,header,width". For example, "TEIKA,売価,65" gives a visible 65
                ' px column, while "MAKER,,0" is hidden and gets the 20 px minimum.
                Dim strItem() As String = strCol.Split(","c)
                Dim intCol As Integer = .Columns.Add(strItem(0), strItem(1))
                .Columns(intCol).ReadOnly = True
                .Columns(intCol).Width = Math.Max(CInt(strItem(2)), 20)
                .Columns(intCol).Visible = (strItem(1) <> "")
                .Columns(intCol).SortMode = DataGridViewColumnSortMode.NotSortable
                ' Numeric columns are right-aligned and formatted "#,0.##", so 1234.5 shows as
                ' 1,234.5. CD is right-aligned but left unformatted.
                If Array.IndexOf(mstrTextColumns, strItem(0)) < 0 Then
                    .Columns(intCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    If strItem(0) <> "CD" Then .Columns(intCol).DefaultCellStyle.Format = "#,0.##"
                End If
            Next
        End With
        btnOK.Name = "btnOK"
        btnOK.Text = "OK"
        btnOK.Location = New Point(620, 422)
        btnCancel.Name = "btnCancel"
        btnCancel.Text = "キャンセル"
        btnCancel.Location = New Point(710, 422)
        Me.Controls.AddRange(New Control() {lblTitle, txtHinban, btnFind, lblMsg, dgvJanList, btnOK, btnCancel})
        Me.CancelButton = btnCancel
    End Sub
#End Region

#Region "一覧"
    ''' <summary>
    ''' 一覧の列を m_syohn から読むSELECT句 ("CD" = jan)
    ''' </summary>
    Protected Function fncSelectColumns() As String
        ' Builds the select list from mstrColumns, e.g. tenpo AS "TENPO", jan AS "CD", nm AS "NM".
        ' Only CD maps to a column with a different name.
        Dim lstCol As New List(Of String)
        For Each strCol As String In mstrColumns
            Dim strName As String = strCol.Split(","c)(0)
            lstCol.Add(If(strName = "CD", "jan", strName.ToLower) & " AS """ & strName & """")
        Next
        Return String.Join(", ", lstCol)
    End Function

    ''' <summary>
    ''' 商品を一覧へ (チェック無し、DBNull は 0 か "")
    ''' </summary>
    Protected Sub subSetJanList(ByVal dtb As DataTable)
        dgvJanList.Rows.Clear()
        For Each dr As DataRow In dtb.Rows
            ' An upper bound of mstrColumns.Length gives one slot per data column plus slot 0 for
            ' the unchecked box.
            Dim objValue(mstrColumns.Length) As Object
            objValue(0) = False
            For intI As Integer = 1 To mstrColumns.Length
                Dim strName As String = mstrColumns(intI - 1).Split(","c)(0)
                ' Values are looked up by the alias names from fncSelectColumns, so any query
                ' passed in here must select all of them.
                objValue(intI) = dr(strName)
                If IsDBNull(objValue(intI)) Then objValue(intI) = If(Array.IndexOf(mstrTextColumns, strName) < 0, CObj(0), "")
            Next
            dgvJanList.Rows.Add(objValue)
        Next
        ' Shows the row count or a not-found message. An empty table still clears the grid.
        lblMsg.Text = If(dtb.Rows.Count = 0, "該当する商品がありません", dtb.Rows.Count.ToString & " 件")
    End Sub

    '品番検索　指定店舗に無ければ、それ以降で品番の在る最初の店舗
    Private Sub subFindHinban()
        ' Empty input returns without a query and leaves the current list in place.
        Dim strHinban As String = Trim(txtHinban.Text)
        If strHinban = "" Then Exit Sub
        ' The subquery picks the lowest store at or above mintTenpo that has this part number. For
        ' example, start store 5 with the part in stores 3, 7 and 9 lists only store 7's rows,
        ' sorted by JAN.
        Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(
            "SELECT " & fncSelectColumns() & " FROM m_syohn WHERE kaisya = @p0 AND hinban = @p2 AND deldate = 0" &
            " AND tenpo = (SELECT MIN(tenpo) FROM m_syohn WHERE kaisya = @p0 AND tenpo >= @p1 AND hinban = @p2 AND deldate = 0)" &
            " ORDER BY jan", gintIni会社, mintTenpo, strHinban)
        subSetJanList(dtb)
        If dtb.Rows.Count > 0 Then dgvJanList.Focus()
    End Sub

    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        subFindHinban()
    End Sub

    Private Sub txtHinban_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinban.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps Enter from reaching the text box once the search has run.
            e.SuppressKeyPress = True
            subFindHinban()
        End If
    End Sub

    'チェックは押した時点で確定させる
    Private Sub dgvJanList_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvJanList.CurrentCellDirtyStateChanged
        ' Committing as soon as the cell is dirty makes a check-box click take effect at once
        ' instead of when the cell loses focus.
        If dgvJanList.IsCurrentCellDirty Then dgvJanList.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub
#End Region

#Region "OK・キャンセル"
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' EndEdit commits any pending cell edit before the dialog closes with Yes.
        dgvJanList.EndEdit()
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
#End Region

End Class

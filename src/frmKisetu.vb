''' <summary>
''' 季節検索画面
''' 店舗範囲の商品から季節で探し、チェックした商品を返す (DialogResult.Yes)
''' 一覧・列・OK/キャンセルは品番検索画面(frmHinban)のものを使う
''' </summary>
Public Class frmKisetu
    Inherits frmHinban

#Region "コントロール"
    ''' <summary>
    ''' Sits at the hidden part-number box's position, and each change of selection runs the search.
    ''' </summary>
    Protected WithEvents cboKisetu As New ComboBox
#End Region

#Region "変数"
    Private mintTenpo2 As Integer
    Private mdtb季節 As DataTable
#End Region

    Public Sub New(ByVal strTenpo As String, ByVal strTenpo2 As String)
        MyBase.New(strTenpo)
        mintTenpo2 = fncCheck_CInt(strTenpo2)
        ' An end store of 0 becomes 99999, so an empty end field searches up to the last store.
        If mintTenpo2 = 0 Then mintTenpo2 = 99999      '終了店舗 未入力:最後まで
        subInitKisetu()
    End Sub

#Region "画面作成"
    '品番入力を季節コンボに差替える
    Private Sub subInitKisetu()
        Me.Text = "季節検索"
        lblTitle.Text = "季節"
        txtHinban.Visible = False
        btnFind.Visible = False
        cboKisetu.Name = "cboKisetu"
        ' DropDownList allows only listed seasons, so a selection is always a row of the season
        ' table.
        cboKisetu.DropDownStyle = ComboBoxStyle.DropDownList
        cboKisetu.Location = New Point(60, 10)
        cboKisetu.Width = 200
        Me.Controls.Add(cboKisetu)
        Me.ActiveControl = cboKisetu
        '季節 (その他名称 区分3)　コンボは表の行順
        subMF_Index_Get_その他名(mdtb季節, 3, cboKisetu)
    End Sub
#End Region

#Region "季節検索"
    ''' <summary>
    ''' 選んだ季節の商品を店舗範囲から JAN ごとに1行 (最小店舗の行)
    ''' </summary>
    Private Sub cboKisetu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboKisetu.SelectedIndexChanged
        If cboKisetu.SelectedIndex < 0 Then Exit Sub
        ' The combo is filled in table row order, so the selected index reads the season code from
        ' the same row of mdtb季節.
        Dim intKisetu As Integer = CInt(mdtb季節.Rows(cboKisetu.SelectedIndex)("CD"))
        ' DISTINCT ON (jan) with ORDER BY jan, tenpo keeps each JAN's lowest store within the
        ' inclusive range. For example, a JAN in stores 2 and 4 with range 1 to 5 appears once,
        ' from store 2.
        Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(
            "SELECT DISTINCT ON (jan) " & fncSelectColumns() & " FROM m_syohn" &
            " WHERE kaisya = @p0 AND tenpo BETWEEN @p1 AND @p2 AND kisetu = @p3 AND deldate = 0" &
            " ORDER BY jan, tenpo", gintIni会社, mintTenpo, mintTenpo2, intKisetu)
        subSetJanList(dtb)
    End Sub
#End Region

End Class

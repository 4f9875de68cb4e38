''' <summary>
''' マスタ(CD,NM)のDataTable保持と取得
''' </summary>
Module modH2554MH_Get

#Region "マスタテーブル"
    Public gdtbTENPO As DataTable
    Public gdtbTANTO As DataTable
    Public gdtbBUMON As DataTable
    Public gdtbMAKER As DataTable
    Public gdtbSIIRE As DataTable
    Public gdtb季節 As DataTable
    Public gdtbSIZE As DataTable
    Public gdtbColor As DataTable
#End Region

#Region "マスタ取得"
    Public Sub subMF_Index_Get_Tenpo(ByVal cbo As ComboBox)
        ' Each loader keeps the table in its module-level variable and fills the combo; the quoted
        ' aliases keep the column names CD and NM, which fncGetMaster and fncGetNM_MyTable read.
        gdtbTENPO = fncGetMaster("SELECT tenpocd AS ""CD"", tenponm AS ""NM"" FROM m_tenpo WHERE kaisya = @p0 ORDER BY tenpocd", cbo)
    End Sub

    Public Sub subMF_Index_Get_Tanto(ByVal cbo As ComboBox)
        gdtbTANTO = fncGetMaster("SELECT tantocd AS ""CD"", tantonm AS ""NM"" FROM m_tanto WHERE kaisya = @p0 ORDER BY tantocd", cbo)
    End Sub

    Public Sub subMF_Index_Get_Bumon(ByVal cbo As ComboBox)
        gdtbBUMON = fncGetMaster("SELECT bumoncd AS ""CD"", bumonnm AS ""NM"" FROM m_bumon WHERE kaisya = @p0 ORDER BY bumoncd", cbo)
    End Sub

    Public Sub subMF_Index_Get_Maker(ByVal cbo As ComboBox)
        gdtbMAKER = fncGetMaster("SELECT makercd AS ""CD"", makernm AS ""NM"" FROM m_maker WHERE kaisya = @p0 ORDER BY makercd", cbo)
    End Sub

    Public Sub subMF_Index_Get_Siire(ByVal cbo As ComboBox)
        gdtbSIIRE = fncGetMaster("SELECT siirecd AS ""CD"", siirenm AS ""NM"" FROM m_siire WHERE kaisya = @p0 ORDER BY siirecd", cbo)
    End Sub

    ''' <summary>
    ''' その他名称マスタ (区分 3:季節 6:サイズ 8:カラー)
    ''' </summary>
    Public Sub subMF_Index_Get_その他名(ByRef dtb As DataTable, ByVal intKbn As Integer, ByVal cbo As ComboBox)
        ' ByRef lets the caller choose which table variable, such as gdtb季節, gdtbSIZE or
        ' gdtbColor, receives the rows; intKbn is bound to @p1.
        dtb = fncGetMaster("SELECT cd AS ""CD"", nm AS ""NM"" FROM m_sonota WHERE kaisya = @p0 AND kbn = @p1 ORDER BY cd", cbo, intKbn)
    End Sub

    ''' <summary>
    ''' 会社のマスタを読み、コンボには同じ行順で「 コード 名称」を入れる
    ''' </summary>
    Private Function fncGetMaster(ByVal strSQL As String, ByVal cbo As ComboBox, ByVal ParamArray objPrm() As Object) As DataTable
        ' The company is always @p0, and any extra arguments follow as @p1 onward in the order
        ' given.
        Dim objAll As New List(Of Object) From {gintIni会社}
        objAll.AddRange(objPrm)
        Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(strSQL, objAll.ToArray())
        ' Passing Nothing for cbo only loads the table.
        If cbo IsNot Nothing Then
            cbo.Items.Clear()
            For Each dr As DataRow In dtb.Rows
                ' Items follow the table's row order, so a combo index is also the row index; CD
                ' 12 with NM 本店 becomes " 12 本店".
                cbo.Items.Add(" " & dr("CD").ToString & " " & dr("NM").ToString)
            Next
        End If
        Return dtb
    End Function
#End Region

#Region "名称取得"
    ''' <summary>
    ''' CD(数値・文字どちらでも)に一致する行のNM　無ければ "未登録"
    ''' </summary>
    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        ' Both sides are compared as numbers, so "00012", "12" and 12 all match CD 12, and a
        ' non-numeric code becomes 0; the first matching row wins.
        Dim lngCD As Long = fncCheck_CLng("" & objCD.ToString)
        If dtb IsNot Nothing Then
            For Each dr As DataRow In dtb.Rows
                If CLng(dr("CD")) = lngCD Then Return dr("NM").ToString
            Next
        End If
        Return "未登録"
    End Function
#End Region

End Module

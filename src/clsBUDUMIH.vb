Imports Npgsql

Namespace clsBUDUMIH

    ''' <summary>
    ''' 歩積み変更伝票 (t_budumih)　1行 = 1店舗の1明細
    ''' </summary>
    Public Class mclsBUDUMIH

#Region "構造体"
        Public Structure Data_M
            Dim mintKUBN As Integer         '0:部門 1:商品
            Dim mlngJAN As Long
            Dim mintBUMON As Integer
            Dim mstrNM As String
            Dim mdecBUDUMIP_O As Decimal
            Dim mdecBUDUMIPKIN_O As Decimal
            Dim mdecBUDUMIE_O As Decimal
            Dim mdecBUDUMIP_N As Decimal
            Dim mdecBUDUMIPKIN_N As Decimal
            Dim mdecBUDUMIE_N As Decimal
            Dim mdecSDKIN As Decimal
            Dim mintBUDUMI_FLG As Integer
            Dim mlngTANTO As Long
            Dim mintJIKKOU As Integer       '1:実行済
            Dim mintTDATES As Integer
            Dim mintTDATEE As Integer
            Dim mintGYO As Integer
            ''' <summary>
            ''' Loading sets this to 0; fncExec treats 1 as insert only, 3 as delete only, and any
            ''' other value as delete then reinsert.
            ''' </summary>
            Dim mintCheck As Integer        '1:新規行 2:変更 3:削除
            Dim mintTENPO As Integer
            Dim mintTENPO2 As Integer
            Dim mstrMEMO As String
        End Structure

        Public Structure KEY
            Dim mintKAISYA As Integer
            Dim mintSDATE As Integer
            Dim mintDENP As Integer
            Dim mintTENPO As Integer
        End Structure
#End Region

#Region "変数"
        Public mudtKEY As KEY
        ''' <summary>
        ''' Slot 0 is never filled; rows occupy 1..mintM_Max, which is how both the load and fncExec
        ''' index them.
        ''' </summary>
        Public mudtM() As Data_M = New Data_M(0) {}
        Public mintM_Max As Integer
        ''' <summary>
        ''' Set only by a successful FncBUDUMIH_DATA_Get, to the highest gyo among the loaded rows.
        ''' </summary>
        Public mintM_LastGyo As Integer
        Public mintTNMTNO As Integer
        Public mstrPGMID As String = ""
#End Region

#Region "伝票存在チェック"
        ''' <summary>
        ''' 会社・伝票番号の伝票が在れば True
        ''' </summary>
        Public Function FncBUDUMIH_DENP_Check() As Boolean
            ' COUNT(*) returns a 64-bit value, hence CLng; only kaisya and denp from mudtKEY are
            ' used, not the shop.
            Return CLng(gobjCommDB.pfcGetDataTable("SELECT COUNT(*) FROM t_budumih WHERE kaisya = @p0 AND denp = @p1",
                                                   mudtKEY.mintKAISYA, mudtKEY.mintDENP).Rows(0)(0)) > 0
        End Function
#End Region

#Region "伝票読込"
        ''' <summary>
        ''' 伝票の全行を行番号順に mudtM(1～) へ　1行目の店舗・店舗2が伝票の店舗範囲
        ''' </summary>
        Public Function FncBUDUMIH_DATA_Get() As Boolean
            Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(
                "SELECT * FROM t_budumih WHERE kaisya = @p0 AND denp = @p1 ORDER BY gyo", mudtKEY.mintKAISYA, mudtKEY.mintDENP)
            ' When no rows are found, mudtM and the counters keep their previous contents.
            If dtb.Rows.Count = 0 Then Return False
            ' ReDim without Preserve discards earlier rows, and an upper bound equal to the row
            ' count leaves slot 0 empty.
            ReDim mudtM(dtb.Rows.Count)
            mintM_LastGyo = 0
            For intI As Integer = 1 To dtb.Rows.Count
                Dim dr As DataRow = dtb.Rows(intI - 1)
                With mudtM(intI)
                    .mintGYO = CInt(dr("gyo"))
                    .mintTENPO = CInt(dr("tenpo"))
                    .mintTENPO2 = CInt(dr("tenpo2"))
                    .mintKUBN = CInt(dr("kubn"))
                    .mlngJAN = CLng(dr("jan"))
                    .mintBUMON = CInt(dr("bumon"))
                    ' The name has no column here and is left blank for the caller to fill.
                    .mstrNM = ""
                    .mdecBUDUMIP_O = CDec(dr("budumip_o"))
                    .mdecBUDUMIPKIN_O = CDec(dr("budumipkin_o"))
                    .mdecBUDUMIE_O = CDec(dr("budumie_o"))
                    .mdecBUDUMIP_N = CDec(dr("budumip_n"))
                    .mdecBUDUMIPKIN_N = CDec(dr("budumipkin_n"))
                    .mdecBUDUMIE_N = CDec(dr("budumie_n"))
                    .mdecSDKIN = CDec(dr("sdkin"))
                    .mintBUDUMI_FLG = CInt(dr("budumi_flg"))
                    .mlngTANTO = CLng(dr("tanto"))
                    .mintJIKKOU = CInt(dr("jikkou"))
                    .mintTDATES = CInt(dr("tdates"))
                    .mintTDATEE = CInt(dr("tdatee"))
                    .mstrMEMO = dr("memo").ToString
                    ' Loaded rows start unmarked, so an update deletes and rewrites each of them
                    ' unless it is marked 1 or 3.
                    .mintCheck = 0
                    If mintM_LastGyo < .mintGYO Then mintM_LastGyo = .mintGYO
                End With
            Next
            mintM_Max = dtb.Rows.Count
            ' sdate and the shop key come from the first row by gyo; mintSDATE goes into every row
            ' written by fncExec.
            mudtKEY.mintSDATE = CInt(dtb.Rows(0)("sdate"))
            mudtKEY.mintTENPO = mudtM(1).mintTENPO
            Return True
        End Function
#End Region

#Region "登録・変更・削除"
        ''' <summary>
        ''' mudtM(1～mintM_Max) を新規登録
        ''' </summary>
        Public Function FncBUDUMIH_Insert_DENP() As Boolean
            ' No deletes are issued on this path, but rows marked 3 are still skipped.
            Return fncExec(False)
        End Function

        ''' <summary>
        ''' 各行の mintCheck で 1:追加 2:更新 3:削除
        ''' </summary>
        Public Function FncBUDUMIH_UpDate_DENP() As Boolean
            Return fncExec(True)
        End Function

        Public Function FncBUDUMIH_Delete_Denp() As Boolean
            Dim tran As NpgsqlTransaction = Nothing
            Try
                tran = fncBegin()
                ' Zero deleted rows counts as failure and is rolled back, so deleting a slip that
                ' does not exist returns False.
                If gobjCommDB.pfcExecute("DELETE FROM t_budumih WHERE kaisya = @p0 AND denp = @p1", tran,
                                         mudtKEY.mintKAISYA, mudtKEY.mintDENP) = 0 Then
                    tran.Rollback()
                    Return False
                End If
                tran.Commit()
                Return True
            Catch ex As Exception
                ' Any exception, including a failed open in fncBegin, ends in False, and the
                ' exception itself is discarded.
                If tran IsNot Nothing Then tran.Rollback()
                Return False
            End Try
        End Function

        Private Function fncBegin() As NpgsqlTransaction
            ' The transaction is opened on the same shared connection that pfcExecute uses, so
            ' every command passed this tran runs inside it.
            If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then gobjCommDB.mcnnMate.Open()
            Return gobjCommDB.mcnnMate.BeginTransaction()
        End Function

        ''' <summary>
        ''' 1トランザクションで行を書込み、最後に伝票の店舗2(範囲の終了店舗)を揃える
        ''' </summary>
        Private Function fncExec(ByVal blnUpdate As Boolean) As Boolean
            Dim tran As NpgsqlTransaction = Nothing
            Try
                tran = fncBegin()
                For intI As Integer = 1 To mintM_Max
                    With mudtM(intI)
                        ' For example, rows marked 0, 2, 3 and 1 produce delete+insert,
                        ' delete+insert, delete only and insert only, matched by gyo.
                        If blnUpdate AndAlso .mintCheck <> 1 Then
                            gobjCommDB.pfcExecute("DELETE FROM t_budumih WHERE kaisya = @p0 AND denp = @p1 AND gyo = @p2", tran,
                                                  mudtKEY.mintKAISYA, mudtKEY.mintDENP, .mintGYO)
                        End If
                        If .mintCheck = 3 Then Continue For
                        ' tenpo2 is written as 0 here and set by the UPDATE after the loop.
                        gobjCommDB.pfcExecute("INSERT INTO t_budumih (kaisya, sdate, denp, gyo, tenpo, tenpo2, kubn, jan, bumon," &
                            " budumip_o, budumipkin_o, budumie_o, budumip_n, budumipkin_n, budumie_n, sdkin, budumi_flg," &
                            " tanto, jikkou, tdates, tdatee, memo, tnmtno, pgmid) VALUES" &
                            " (@p0, @p1, @p2, @p3, @p4, 0, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15," &
                            " @p16, @p17, @p18, @p19, @p20, @p21, @p22)", tran,
                            mudtKEY.mintKAISYA, mudtKEY.mintSDATE, mudtKEY.mintDENP, .mintGYO, .mintTENPO, .mintKUBN, .mlngJAN,
                            .mintBUMON, .mdecBUDUMIP_O, .mdecBUDUMIPKIN_O, .mdecBUDUMIE_O, .mdecBUDUMIP_N, .mdecBUDUMIPKIN_N,
                            .mdecBUDUMIE_N, .mdecSDKIN, .mintBUDUMI_FLG, .mlngTANTO, .mintJIKKOU, .mintTDATES, .mintTDATEE,
                            "" & .mstrMEMO, mintTNMTNO, mstrPGMID)
                    End With
                Next
                ' Gives every row of the slip the highest tenpo among them, so rows with tenpo 3
                ' and 7 both end with tenpo2 = 7; because it runs in the same transaction, it sees
                ' the rows just written.
                gobjCommDB.pfcExecute("UPDATE t_budumih SET tenpo2 = (SELECT MAX(tenpo) FROM t_budumih WHERE kaisya = @p0 AND denp = @p1)" &
                                      " WHERE kaisya = @p0 AND denp = @p1", tran, mudtKEY.mintKAISYA, mudtKEY.mintDENP)
                tran.Commit()
                Return True
            Catch ex As Exception
                ' A failure on any row rolls back all row writes and the tenpo2 update together.
                If tran IsNot Nothing Then tran.Rollback()
                Return False
            End Try
        End Function
#End Region

    End Class

End Namespace

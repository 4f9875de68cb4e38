Imports System.IO
Imports System.Xml.Serialization
Imports Npgsql

Namespace clsCommDB

    ''' <summary>
    ''' 共通設定ファイル (INI\共通初期設定.xml) の内容
    ''' </summary>
    Public Class cls初期設定
        ''' <summary>
        ''' When the XML lacks an element, XmlSerializer leaves these initial values in place.
        ''' </summary>
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "1"
        Public Xml端末 As String = "1"
        Public Xml担当者 As String = "0"
        Public Xml担当Level As String = "0"
        Public Xml処理店舗 As String = "99999"     '99999:指定なし
        Public Xml伝票変更Pass As String = "0"     '0:パスワード無し 1:有り
        Public Xml伝票削除Pass As String = "0"
        Public Xmlパスワード As String = ""        '伝票変更・削除のパスワード
        Public Xml実行chk As String = "1"          '1:実行前に確認する
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlSYS_TYPE As String = "0"         '1:ASPモード
        Public XmlPrintPath As String = "Print"    '印刷・PDF出力フォルダ
        Public XmlConnect As String = ""           'DB接続文字列
    End Class

    ''' <summary>
    ''' 共通DBクラス　設定ファイルとDB接続を持つ
    ''' </summary>
    Public Class mclsCommDB

#Region "定数"
        ''' <summary>
        ''' This is appended directly to StartupPath, which is why it starts with a backslash.
        ''' </summary>
        Private Const C_FILE_共通XML As String = "\INI\共通初期設定.xml"
#End Region

#Region "変数"
        Public mcnnMate As NpgsqlConnection
        Public gintSYS_TYPE As Integer
        Public Xml初期設定 As cls初期設定
        ''' <summary>
        ''' Holds the number from the last pfcGetBudumiHSEQ_999 call.
        ''' </summary>
        Public mintBudumiHSEQ_999 As Integer
        Private mstrFileXML As String
#End Region

        Public Sub New()
            mstrFileXML = System.Windows.Forms.Application.StartupPath & C_FILE_共通XML
            Try
                ' Encoding.Default is the system ANSI code page on .NET Framework; psb共通終了 writes
                ' the file back with the same encoding.
                Using sr As New StreamReader(mstrFileXML, System.Text.Encoding.Default)
                    Xml初期設定 = DirectCast(New XmlSerializer(GetType(cls初期設定)).Deserialize(sr), cls初期設定)
                End Using
            Catch ex As Exception
                '読めない場合は Nothing のまま (fncStartMain で終了)
                Xml初期設定 = Nothing
            End Try
            ' Without settings an empty connection is still created, so mcnnMate is never Nothing,
            ' and gintSYS_TYPE stays 0.
            If Xml初期設定 IsNot Nothing Then
                ' Val reads the leading number, so "1" gives 1 and non-numeric text gives 0.
                gintSYS_TYPE = CInt(Val(Xml初期設定.XmlSYS_TYPE))
                mcnnMate = New NpgsqlConnection(Xml初期設定.XmlConnect)
            Else
                mcnnMate = New NpgsqlConnection()
            End If
        End Sub

#Region "共通終了"
        ''' <summary>
        ''' 設定を共通設定ファイルへ書き戻す
        ''' </summary>
        Public Sub psb共通終了()
            If Xml初期設定 Is Nothing Then Exit Sub
            Using sw As New StreamWriter(mstrFileXML, False, System.Text.Encoding.Default)
                ' The whole file is overwritten (append is False) with the current object,
                ' including any values changed while the program ran.
                Call New XmlSerializer(GetType(cls初期設定)).Serialize(sw, Xml初期設定)
            End Using
        End Sub
#End Region

#Region "歩積み変更伝票番号採番"
        ''' <summary>
        ''' 次の伝票番号をシーケンスから取得し mintBudumiHSEQ_999 へ
        ''' </summary>
        Public Function pfcGetBudumiHSEQ_999() As Boolean
            ' nextval advances the sequence even if the number is never used; its 64-bit result is
            ' narrowed by CInt.
            mintBudumiHSEQ_999 = CInt(pfcGetDataTable("SELECT nextval('budumih_seq')").Rows(0)(0))
            Return True
        End Function
#End Region

#Region "SQL実行"
        ''' <summary>
        ''' SQLを実行し結果をDataTableで返す　値は @p0,@p1… で渡す
        ''' </summary>
        Public Function pfcGetDataTable(ByVal strSQL As String, ByVal ParamArray objPrm() As Object) As DataTable
            Dim dtb As New DataTable
            Using cmd As NpgsqlCommand = pfcMakeCommand(strSQL, Nothing, objPrm)
                Using da As New NpgsqlDataAdapter(cmd)
                    ' Fill leaves a connection that was already open still open, so the shared
                    ' connection stays open after each query.
                    da.Fill(dtb)
                End Using
            End Using
            Return dtb
        End Function

        ''' <summary>
        ''' 更新SQLの実行 (トランザクション内)
        ''' </summary>
        Public Function pfcExecute(ByVal strSQL As String, ByVal tran As NpgsqlTransaction, ByVal ParamArray objPrm() As Object) As Integer
            Using cmd As NpgsqlCommand = pfcMakeCommand(strSQL, tran, objPrm)
                ' Returns the number of affected rows, which FncBUDUMIH_Delete_Denp checks for
                ' zero.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Function pfcMakeCommand(ByVal strSQL As String, ByVal tran As NpgsqlTransaction, ByVal objPrm() As Object) As NpgsqlCommand
            If mcnnMate.State = ConnectionState.Closed Then mcnnMate.Open()
            Dim cmd As New NpgsqlCommand(strSQL, mcnnMate, tran)
            ' Names follow position, so the first value is @p0 and the second @p1; SQL may use one
            ' name twice, as the tenpo2 update does, and AddWithValue infers each type from the
            ' .NET value.
            For intI As Integer = 0 To objPrm.Length - 1
                cmd.Parameters.AddWithValue("p" & intI.ToString, objPrm(intI))
            Next
            Return cmd
        End Function
#End Region

    End Class

End Namespace

Namespace clsSYOHN

    ''' <summary>
    ''' 店別商品マスタ (m_syohn)
    ''' </summary>
    Public Class mclsSYOHN

        Public Structure Data
            Dim mintKAISYA As Integer
            Dim mintTENPO As Integer
            Dim mintTENPO2 As Integer       '範囲検索時の終了店舗
            Dim mlngCD As Long              'JAN
            Dim mlngSCD As Long
            Dim mstrNM As String
            Dim mstrKANA As String
            Dim mstrKIKAKU As String
            Dim mintBUMON As Integer
            Dim mintMAKER As Integer
            Dim mintCLASS As Integer
            Dim mintREPOT As Integer
            Dim mstrHINBAN As String
            Dim mstrCOLOR As String
            Dim mstrSSIZE As String
            Dim mintURITAX As Integer
            Dim mintSIRTAX As Integer
            Dim mintITAK As Integer
            Dim mintSETKUB As Integer
            Dim mintNKUBN1 As Integer
            Dim mintNKUBN2 As Integer
            Dim mintPBAISU As Integer
            Dim mintMIX As Integer
            Dim mintTANABAN As Integer
            Dim mlngTANTO As Long
            Dim mintSYUKYU As Integer
            Dim mdecDOSUU As Decimal
            Dim mdecYOURYOU As Decimal
            Dim mdecIRISUU As Decimal
            Dim mintTANI As Integer
            Dim mdecTEIKA As Decimal
            Dim mdecIDKIN As Decimal
            Dim mintSIIRE As Integer
            Dim mdecUKINS As Decimal
            Dim mdecUKIN As Decimal
            Dim mdecDKINS As Decimal
            Dim mdecDKIN As Decimal
            Dim mdecSDKIN As Decimal        '素原価
            Dim mdecBUDUMI_P As Decimal     '％歩積み
            Dim mdecBUDUMI_PKIN As Decimal  '％歩積み額
            Dim mdecBUDUMI_KIN As Decimal   '円歩積み
            Dim mintBUDUMI_FLG As Integer   '1:歩積み設定あり
            Dim mintCOLONO As Integer
            Dim mintSIZENO As Integer
            Dim mintKISETU As Integer
            Dim mintGENKA As Integer
            Dim mintPRES As Integer
            Dim mdecZKOSU As Decimal
            Dim mintDELDATE As Integer      '削除日 0:有効
        End Structure

        ''' <summary>
        ''' Only slot 0 is used; the caller sets kaisya, shop and JAN there, and the result
        ''' overwrites the same slot.
        ''' </summary>
        Public mudtSYOHN() As Data = New Data(0) {}
        ''' <summary>
        ''' When False, only the exact mintTENPO is searched.
        ''' </summary>
        Public mblnTENPO_HANI As Boolean    'True:mintTENPO～mintTENPO2のどれかの店舗で探す

        ''' <summary>
        ''' mudtSYOHN(0) の会社・店舗(範囲)・JANで読込　True:存在する
        ''' </summary>
        Public Function fnc商品_get() As Boolean
            ' Without range search, both bounds are the same shop, so BETWEEN matches only that
            ' one.
            Dim intTenpo2 As Integer = mudtSYOHN(0).mintTENPO
            If mblnTENPO_HANI Then intTenpo2 = mudtSYOHN(0).mintTENPO2
            ' ORDER BY tenpo LIMIT 1 picks the lowest shop in the range that carries this JAN;
            ' with range 1..10 and the item in shops 4 and 9, shop 4 is returned.
            Dim dtb As DataTable = gobjCommDB.pfcGetDataTable(
                "SELECT * FROM m_syohn WHERE kaisya = @p0 AND jan = @p1 AND tenpo BETWEEN @p2 AND @p3 ORDER BY tenpo LIMIT 1",
                mudtSYOHN(0).mintKAISYA, mudtSYOHN(0).mlngCD, mudtSYOHN(0).mintTENPO, intTenpo2)
            ' On a miss, slot 0 is left unchanged, including mintTENPO.
            If dtb.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dtb.Rows(0)
            With mudtSYOHN(0)
                ' This replaces the key's start shop with the shop found, so a repeated range
                ' lookup starts from there unless mintTENPO is reset.
                .mintTENPO = CInt(dr("tenpo"))
                ' mlngSCD is copied from the JAN, not read from a column.
                .mlngSCD = .mlngCD
                .mstrNM = dr("nm").ToString
                .mintBUMON = CInt(dr("bumon"))
                .mintMAKER = CInt(dr("maker"))
                .mstrHINBAN = dr("hinban").ToString
                .mstrCOLOR = dr("color").ToString
                .mstrSSIZE = dr("ssize").ToString
                .mintURITAX = CInt(dr("uritax"))
                .mintSIRTAX = CInt(dr("sirtax"))
                .mintITAK = CInt(dr("itak"))
                .mintSETKUB = CInt(dr("setkub"))
                .mdecTEIKA = CDec(dr("teika"))
                .mintSIIRE = CInt(dr("siire"))
                .mdecUKINS = CDec(dr("ukins"))
                .mdecUKIN = CDec(dr("ukin"))
                .mdecDKINS = CDec(dr("dkins"))
                .mdecDKIN = CDec(dr("dkin"))
                .mdecSDKIN = CDec(dr("sdkin"))
                .mdecBUDUMI_P = CDec(dr("budumi_p"))
                .mdecBUDUMI_PKIN = CDec(dr("budumi_pkin"))
                .mdecBUDUMI_KIN = CDec(dr("budumi_kin"))
                .mintBUDUMI_FLG = CInt(dr("budumi_flg"))
                .mintCOLONO = CInt(dr("colono"))
                .mintSIZENO = CInt(dr("sizeno"))
                .mintKISETU = CInt(dr("kisetu"))
                .mintGENKA = CInt(dr("genka"))
                .mintPRES = CInt(dr("pres"))
                .mdecZKOSU = CDec(dr("zkosu"))
                ' Fields not read here, such as mstrKANA, mstrKIKAKU and mintCLASS, keep whatever
                ' they held before.
                .mintDELDATE = CInt(dr("deldate"))
            End With
            Return True
        End Function

        Public Sub sub商品_Clear_All()
            mudtSYOHN = New Data(0) {}
        End Sub

    End Class

End Namespace

Namespace Global.clsSYOHN

    ''' <summary>
    ''' The product master SYOHN and its send records (SOSIN_SYOHN), which pass new and changed
    ''' products on to the stores.
    ''' </summary>
    Public Class mclsSYOHN
        Public Structure udtSYOHN
            Dim mintKAISYA As Integer
            Dim mintTENPO As Integer
            Dim mlngCD As Long
            Dim mlngSCD As Long
            Dim mstrNM As String
            Dim mintBUMON As Integer
            Dim mintURITAX As Integer
            Dim mintSIRTAX As Integer
            Dim mlngTANTO As Long
            Dim mdecUKIN As Decimal                     '売価（税抜）
            Dim mdecUKINS As Decimal                    '売価（税込）
            Dim mintTNMTNO As Integer
            Dim mstrPGMID As String
            Dim mintKINKYU As Integer
        End Structure
        Public mudtSYOHN(0) As udtSYOHN

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        'キー
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        Public mintSyohnTenpoLock As Integer

        ''' <summary>
        ''' The next in-store code after the highest one in SYOHN for the head: 13 digits, the two-digit
        ''' head, a ten-digit number and the check digit.
        ''' </summary>
        Public Function FncAuto_JAN_Get(intHead As Integer) As Long
            Dim lngFrom As Long = intHead * 100000000000L
            Dim cmd As Oracle.DataAccess.Client.OracleCommand = clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                "SELECT NVL(MAX(CD),0) FROM SYOHN WHERE CD BETWEEN :cdfrom AND :cdto",
                "cdfrom", lngFrom, "cdto", lngFrom + 99999999999L)
            Dim lngNo As Long = Math.Max(CLng(cmd.ExecuteScalar()), lngFrom) \ 10 + 1
            Return lngNo * 10 + cls共通.mClsＪＡＮ管理.fncチェックデジット(lngNo)
        End Function

        Public Sub sub商品_Clear_All()
            ReDim mudtSYOHN(0)
            mintKaisya = 0
            mintTenpo = 0
            mlngCd = 0
        End Sub

        ''' <summary>
        ''' Deletes the product of mintKaisya, mintTenpo and mlngCd.
        ''' </summary>
        Public Function fnc商品_削除() As Boolean
            Return mobjcommDB.fncNonQuery(clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                "DELETE FROM SYOHN WHERE KAISYA=:kaisya AND TENPO=:tenpo AND CD=:cd",
                "kaisya", mintKaisya, "tenpo", mintTenpo, "cd", mlngCd))
        End Function

        ''' <summary>
        ''' Inserts mudtSYOHN(0).
        ''' </summary>
        Public Function fnc商品_新規() As Boolean
            With mudtSYOHN(0)
                Return mobjcommDB.fncNonQuery(clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                    "INSERT INTO SYOHN (KAISYA, TENPO, CD, SCD, NM, BUMON, URITAX, SIRTAX, UKIN, UKINS, TANTO, TNMTNO, PGMID, KINKYU) " &
                    "VALUES (:kaisya, :tenpo, :cd, :scd, :nm, :bumon, :uritax, :sirtax, :ukin, :ukins, :tanto, :tnmtno, :pgmid, :kinkyu)",
                    "kaisya", .mintKAISYA, "tenpo", .mintTENPO, "cd", .mlngCD, "scd", .mlngSCD, "nm", .mstrNM,
                    "bumon", .mintBUMON, "uritax", .mintURITAX, "sirtax", .mintSIRTAX, "ukin", .mdecUKIN,
                    "ukins", .mdecUKINS, "tanto", .mlngTANTO, "tnmtno", .mintTNMTNO, "pgmid", .mstrPGMID,
                    "kinkyu", .mintKINKYU))
            End With
        End Function

        ''' <summary>
        ''' Writes the send record of mudtSYOHN(0); intKBN tells what happened to the product
        ''' (1: new).
        ''' </summary>
        Public Function Fnc送信商品ファイル処理(intKBN As Integer) As Boolean
            If mobjcommDB.pfcGetSysdate() = False Then Return False
            With mudtSYOHN(0)
                Return mobjcommDB.fncNonQuery(clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                    "INSERT INTO SOSIN_SYOHN (KAISYA, TENPO, CD, KBN, YMD) VALUES (:kaisya, :tenpo, :cd, :kbn, :ymd)",
                    "kaisya", .mintKAISYA, "tenpo", .mintTENPO, "cd", .mlngCD, "kbn", intKBN,
                    "ymd", mobjcommDB.mintSYSDATE))
            End With
        End Function
    End Class

End Namespace

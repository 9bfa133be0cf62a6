' Helpers for input screens: converting amounts between tax-exclusive and tax-inclusive, mapping
' codes to names, parsing formatted numeric strings, validating JAN codes, cutting strings to a
' Shift_JIS byte width and looking up names in a DataTable. Both tax functions follow the same
' path: the department record gives a tax number, the tax master gives two rates and a switch
' date, the database system date picks one rate, and the shared tax object does the arithmetic. On
' each call they overwrite gobjBumon.mudtBUMON, gobjTaxmf and gobj共通TAX fields, so callers should
' read nothing from those objects across calls.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Module modQuickTool
    Public Const C_NM_NG As String = "未登録"

    Public Function fncGet税込額(ByVal dec税抜額 As Decimal, ByVal int端数処理 As Integer, ByVal intBumon As Integer) As Decimal
        Dim bln税率取得 As Boolean
        Dim strBUF As String
        ' Tax number 1 is used when intBumon is 0 or negative, because the department lookup is
        ' then skipped.
        Dim int税率NO As Integer = 1
        Dim dec税率 As Decimal = 0  '2017A050

        bln税率取得 = True
        '税率NO検索
        If 0 < intBumon Then
            ReDim gobjBumon.mudtBUMON(0)
            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
            gobjBumon.mudtBUMON(0).mintCD = intBumon

            ' If the department is not found, the tax master is skipped, the warning below is
            ' shown and the rate stays 0.
            bln税率取得 = gobjBumon.fnc部門_get()
            If bln税率取得 = True Then
                int税率NO = gobjBumon.mudtBUMON(0).mintTAXNO
            End If
        End If


        If bln税率取得 = True Then
            '０ならば税率マスタチェック
            ReDim gobjTaxmf.mudtTAXMF(0)
            With gobjTaxmf

                .mintKAISYA = gintIni会社
                .mintCD = int税率NO

                bln税率取得 = .fncTAXMF_Check
                If bln税率取得 = True Then
                    'ＤＢからシステム日付を取得する
                    gobjCommDB.pfcGetSysdate()
                    ' A zero switch date always means the first rate; otherwise, with mintZDATE
                    ' 100, a system date of 99 selects mdecRITU1 and a system date of 100 or later
                    ' selects mdecRITU2.
                    If .mintZDATE = 0 Or .mintZDATE > gobjCommDB.mintSYSDATE Then
                        dec税率 = .mdecRITU1
                    Else
                        dec税率 = .mdecRITU2
                    End If
                End If
            End With
        End If

        ' The calculation still runs after the warning, so on failure the returned amount is
        ' computed at rate 0.
        If bln税率取得 = False Then
            strBUF = "税率の取得失敗。 税率 = 0"
            MessageBox.Show(strBUF, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        With gobj共通TAX
            .mdecTAXOutData = dec税抜額
            .mintInType = int端数処理
            .mintInKeta = 0
            ' CInt rounds the rate to a whole number, to even on .5, so 8.5 becomes 8.
            .mintTAX = CInt(dec税率)
            .subTAXIN()
        End With

        Return gobj共通TAX.mdecTAXInData

    End Function
    ''' <summary>
    ''' Mirrors fncGet税込額 step for step, but feeds the tax-inclusive amount to subTAXOut and returns
    ''' mdecTAXOutData.
    ''' </summary>
    Public Function fncGet税抜額(ByVal dec税込額 As Decimal, ByVal int端数処理 As Integer, ByVal intBumon As Integer) As Decimal
        Dim bln税率取得 As Boolean
        Dim strBUF As String
        Dim int税率NO As Integer = 1
        Dim dec税率 As Decimal = 0

        bln税率取得 = True
        '税率NO検索
        If 0 < intBumon Then
            ReDim gobjBumon.mudtBUMON(0)
            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
            gobjBumon.mudtBUMON(0).mintCD = intBumon

            bln税率取得 = gobjBumon.fnc部門_get()
            If bln税率取得 = True Then
                int税率NO = gobjBumon.mudtBUMON(0).mintTAXNO
            End If
        End If


        If bln税率取得 = True Then
            '０ならば税率マスタチェック
            ReDim gobjTaxmf.mudtTAXMF(0)
            With gobjTaxmf

                .mintKAISYA = gintIni会社
                .mintCD = int税率NO

                bln税率取得 = .fncTAXMF_Check
                If bln税率取得 = True Then
                    'ＤＢからシステム日付を取得する
                    gobjCommDB.pfcGetSysdate()
                    If .mintZDATE = 0 Or .mintZDATE > gobjCommDB.mintSYSDATE Then
                        dec税率 = .mdecRITU1
                    Else
                        dec税率 = .mdecRITU2
                    End If
                End If
            End With
        End If

        If bln税率取得 = False Then
            strBUF = "税率の取得失敗。 税率 = 0"
            MessageBox.Show(strBUF, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        With gobj共通TAX
            .mdecTAXInData = dec税込額
            .mintInType = int端数処理
            .mintInKeta = 0
            .mintTAX = CInt(dec税率)
            .subTAXOut()
        End With

        Return gobj共通TAX.mdecTAXOutData

    End Function

    '各種名称取得

    '消費税名称取得
    Public Function fncGetTaxName(ByVal intTax As Integer) As String
        Dim strBuf As String = ""

        ' Any code other than 0, 1 or 2 yields an empty string.
        Select Case intTax
            Case 0
                strBuf = "外税"
            Case 1
                strBuf = "内税"
            Case 2
                strBuf = "非課税"
        End Select

        Return strBuf

    End Function

    'データチェック関連
    Public Function fncCheckNothing(ByVal objValue As Object) As String
        Dim strReturn As String = ""

        ' Nothing becomes "0" so numeric conversion downstream yields zero; otherwise commas and
        ' backslashes are stripped, so "1,234" becomes "1234".
        If objValue Is Nothing Then
            Return "0"
        End If

        strReturn = Replace(objValue.ToString, ",", "")
        strReturn = Replace(strReturn, "\", "")

        Return strReturn
    End Function
    Public Function fncCheck_CInt(ByVal strValue As String) As Integer
        Dim strReturn As String

        ' Blank or whitespace input gives 0; after commas, slashes and colons are removed, "12:30"
        ' becomes 1230, and any other leftover text makes CInt throw.
        If Trim(strValue) = "" Then Return 0

        strReturn = Replace(strValue, ",", "")
        strReturn = Replace(strReturn, "/", "")
        strReturn = Replace(strReturn, ":", "")

        Return CInt(strReturn)

    End Function
    Public Function fncCheck_CLng(ByVal strValue As String) As Long
        Dim strReturn As String

        If Trim(strValue) = "" Then Return 0

        strReturn = Replace(strValue, ",", "")
        strReturn = Replace(strReturn, "/", "")
        strReturn = Replace(strReturn, ":", "")

        Return CLng(strReturn)

    End Function
    Public Function fncCheck_CDec(ByVal strValue As String) As Decimal
        Dim strReturn As String

        If Trim(strValue) = "" Then Return 0

        strReturn = Replace(strValue, ",", "")
        strReturn = Replace(strReturn, "/", "")
        strReturn = Replace(strReturn, ":", "")

        Return CDec(strReturn)

    End Function
    Public Function fncCheckJAN_Tool(ByVal strJanValue As String, ByVal blnChk_Cancel As Boolean) As Boolean
        Dim bln結果 As Boolean = False
        Dim strErr As String = ""

        ' OrElse keeps CLng from running on an empty string; a value of zero is reported as
        ' missing, and non-numeric text makes CLng throw.
        If strJanValue = "" OrElse CLng(strJanValue) = 0 Then
            strErr = "商品コードの入力がありません"
        Else
            gobj共通JAN.mlngInJAN = CLng(strJanValue)
            If gobj共通JAN.fncＪＡＮ_Chk() = True Then
                bln結果 = True
            Else
                strErr = "商品コードのチェックディジット エラー"
            End If
        End If

        ' With blnChk_Cancel True the message is suppressed but the result is still False.
        If strErr <> "" AndAlso blnChk_Cancel = False Then
            MessageBox.Show(strErr, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return bln結果

    End Function

    '文字列integerバイト数返し（切り出し）
    Public Function fncTrimByteSize(ByVal strSorce As String, ByVal intWidth As Integer) As String
        Dim i%, j%
        Dim strRet$ = strSorce

        ' Shortens the string one character at a time from full length until its Shift_JIS byte
        ' count fits; "アイウ" (6 bytes) with intWidth 5 returns "アイ" (4 bytes). Empty input is
        ' returned unchanged, and if even the first character is too wide the loop ends with that
        ' character.
        For i = strSorce.Length To 1 Step -1
            '文字列をローセット戻し
            strRet = strSorce.Substring(0, i)
            'バイト数エンコードを行ってbyte数を取得
            j = Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strRet)

            If j <= intWidth Then
                Exit For
            End If
        Next

        Return strRet


    End Function

    'データテーブル検索
    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        Dim dtr As DataRow
        Dim strRet As String = C_NM_NG

        ' A missing table returns an empty string, while a missing key returns C_NM_NG.
        If dtb Is Nothing Then
            Return ""
        End If

        ' Rows.Find needs a primary key on dtb and throws MissingPrimaryKeyException without one;
        ' the name is read from the "NM" column.
        dtr = dtb.Rows.Find(objCD)
        If Not dtr Is Nothing Then
            strRet = dtr("NM").ToString
        End If

        Return strRet
    End Function

End Module

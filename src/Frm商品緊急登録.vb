''' <summary>
''' A modal Windows Forms dialog for emergency product registration. The user enters a department, a
''' product name and a price, and execution then returns a product code through SyohnCd with
''' DialogResult.OK. Load reuses the connection set through CommDB or opens one. It then copies the
''' startup settings into globals, loads the company's departments into gdtbBUMON and reads a
''' screen-definition XML. That XML fills gudt項目, which drives field visibility, tab order and guide
''' messages. fnc実行 first looks for a live SYOHN row with the same company, store, department, name
''' and price. If none exists, it creates one with clsSYOHN under an auto-assigned JAN code. It
''' depends on Load having run first.
''' </summary>
Public Class Frm商品緊急登録


    ''' <summary>
    ''' Starts with a backslash so it can be appended directly to either the system directory or the
    ''' application path in subXml_画面定義_Read.
    ''' </summary>
    Private Const C_FILE_MyXML As String = "\INI\Frm商品緊急登録.xml"    '画面設定XMLファイル名称３

    ''' <summary>
    ''' When above zero, Load uses this in place of the store from the startup XML; zero keeps the
    ''' configured store.
    ''' </summary>
    Public gintInTenpo As Integer = 0
    ''' <summary>
    ''' When above zero, Load uses this in place of the configured person in charge, which is
    ''' written into the new product record.
    ''' </summary>
    Public glngInTanto As Long = 0
    ''' <summary>
    ''' Passed to the common DB object at startup, used as the source name in error logs and stored
    ''' as the program ID of each new product record.
    ''' </summary>
    Public gstrInPGMID As String = "Frm商品緊急登録"
    ''' <summary>
    ''' Rounding mode handed to fncGet税込額 and fncGet税抜額 when one price is derived from the other.
    ''' </summary>
    Public gintIn端数処理 As Integer = 0
    ''' <summary>
    ''' Copied into the KINKYU field of each product this form registers.
    ''' </summary>
    Public gintInKinkyu As Integer = 1
    ''' <summary>
    ''' When 1, both the duplicate lookup and the new record use store 0 instead of gintIni店舗, and
    ''' the value is also passed on to clsSYOHN.
    ''' </summary>
    Public gintInSyohnTenpoLock As Integer = 0
    ''' <summary>
    ''' Passed to FncAuto_JAN_Get when a new product code is generated.
    ''' </summary>
    Public gintJan_Head As Integer = 0

    ''' <summary>
    ''' Department table keyed by integer CD with NM, URITAX and SIRTAX columns; it serves as the
    ''' combo's data source and as the lookup for validation and registration.
    ''' </summary>
    Private gdtbBUMON As DataTable = Nothing

    ''' <summary>
    ''' The search dialog is kept and reused, so fnc検索ByMasterGet resets all of its input conditions
    ''' before each call; Load creates it only when the caller has not supplied one.
    ''' </summary>
    Public gFrmMs_Get As frmMASTER_GET.mfrmMASTER_GET

    ''' <summary>
    ''' Wraps the shared global gobjCommDB; a caller that sets it before the form loads makes Load
    ''' skip its own start-up and connection steps.
    ''' </summary>
    Public Property CommDB As clsCommDB.mclsCommDB
        Get
            Return gobjCommDB
        End Get
        Set(value As clsCommDB.mclsCommDB)
            gobjCommDB = value
        End Set
    End Property

    Private _syohnCd As Long
    ''' <summary>
    ''' Holds the code of the matched or newly created product; it is assigned only on the paths
    ''' where fnc実行 returns True, so callers should read it only after DialogResult.OK.
    ''' </summary>
    Public Property SyohnCd As Long
        Get
            Return _syohnCd
        End Get
        Private Set(value As Long)
            _syohnCd = value
        End Set
    End Property

    ''' <summary>
    ''' Shape of the screen-definition XML; Xml部門, Xml商品名 and Xml売価 are each comma-separated lists
    ''' of at least nine fields that sub各項目定義変換処理 expands.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String                       '1:
        Dim XmlTitle As String
        Dim Xml部門 As String
        Dim Xml商品名 As String
        Dim Xml売価 As String
    End Structure
    Private mXml画面定義 As XmlData                 'XML用ステラクチャー

    ''' <summary>
    ''' Set to True only while the Up key moves focus backward, and cleared again straight after
    ''' that move.
    ''' </summary>
    Private mblnFlgUpKey As Boolean = False
    ' *********************************************************************
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        With Me
            .MaximizeBox = False                                                                            '最大化ボタン
            .MinimizeBox = False                                                                            '最小化ボタン
            ' With the control box hidden, the form closes only through F1, the exit button, a
            ' successful execute or an error path.
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterParent                                  ' 中央　１  最上部　２
            ' Lets the form's KeyDown see F1, F3, F12 and the arrow keys before the focused text
            ' box does.
            .KeyPreview = True                                                               ' False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        End With
    End Sub

    ' *********************************************************************
    Private Sub Frm商品緊急登録_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        gstrAPL_PATH = Application.StartupPath

        ' An injected CommDB means its connection is reused; otherwise common start-up and DB open
        ' are done here, and failure of either closes the form before any further setup.
        If CommDB Is Nothing Then
            gobjCommDB = New clsCommDB.mclsCommDB
            gobjCommDB.mstrPATH = gstrAPL_PATH
            gobjCommDB.mstrPGMID = gstrInPGMID
            If gobjCommDB.pfc共通開始(Nothing) = False Then
                MsgBox("プログラム開始できませんでした。強制終了いたします。")
                Me.Close()
                Exit Sub
            End If
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                Me.Close()
                Exit Sub
            End If
        End If
        ' The search dialog shares this form's connection and common object, so its lookups run on
        ' the same session.
        If gFrmMs_Get Is Nothing Then
            gFrmMs_Get = New frmMASTER_GET.mfrmMASTER_GET
            gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
            gFrmMs_Get.mobjCmn = gobjCommDB
        End If

        ' The shared department, tax and store objects get the same connection and common object
        ' as this form.
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate '商品マスターメンテナンスに引き継ぐ
        gobjTaxmf.mcnnMate = gobjCommDB.mcnnMate
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate

        gobjBumon.mobjcommDB = gobjCommDB '商品マスターメンテナンスに引き継ぐ
        gobjTaxmf.mobjcommDB = gobjCommDB
        gobjTenpo.mobjcommDB = gobjCommDB

        ' Later code reads these globals, chiefly the company, store, person in charge,
        ' execution-confirmation flag and terminal number.
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        If 0 < gintInTenpo Then
            '品揃え経由で会社でXmlと異なる場合は呼び出し元に会わせる
            gintIni店舗 = gintInTenpo
        End If

        If 0 < glngInTanto Then
            '自動化コントロールから呼んだ場合
            glngIni担当者 = glngInTanto
        End If

        ' Departments are loaded before the XML read because a failed XML read closes the form.
        subSetMasterDataTable()
        ' *********************************************************************
        '  処理開始
        subXml_画面定義_Read()
    End Sub

    Private Sub Frm商品緊急登録_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Clears everything, including store and name, then shows the store in use and the
        ' department guide message that the XML read placed in gudt項目.
        subClearValue(True)
        txtTenpo.Text = gintIni店舗.ToString()
        lblMessage.Text = gudt項目(KeyCtrl.部門).strMemo1
        txtBumon.SelectAll()
        txtBumon.Focus()
    End Sub


    Private Sub Frm商品緊急登録_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 closes without setting a result; F3 clears everything except store and name; F12 acts
        ' like the execute button.
        Select Case e.KeyCode
            Case Keys.F1
                Me.Close()

            Case Keys.F3
                subClearValue(False)
                txtBumon.Focus()

            Case Keys.F12
                If fnc実行() Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If

            ' Up moves focus backward except from txtBumon and Down moves it forward except from
            ' txtUkin, so the arrows stop at those two fields.
            Case Keys.Up
                If Me.ActiveControl IsNot txtBumon Then
                    mblnFlgUpKey = True
                    Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                End If

                mblnFlgUpKey = False

            Case Keys.Down
                If Me.ActiveControl IsNot txtUkin Then
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If

        End Select
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Cancel tells the caller that no product code was produced.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn中止_Click(sender As Object, e As EventArgs) Handles btn中止.Click
        subClearValue(False)
        txtBumon.Focus()
    End Sub

    Private Sub btn実行_Click(sender As Object, e As EventArgs) Handles btn実行.Click
        If fnc実行() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' CD becomes the selected value and NM the shown text; the URITAX column is read later from
    ''' the selected DataRowView.
    ''' </summary>
    Private Sub subSetMasterDataTable()
        gdtbBUMON = GetBumonMF()
        cboBumon.DataSource = gdtbBUMON
        cboBumon.DisplayMember = "NM"          '表示項目を設定
        cboBumon.ValueMember = "CD"              '値項目を設定
    End Sub

    Private Sub subClearValue(blnAll As Boolean)
        With Me
            ' True also resets store and product name; the F3 and 中止 paths pass False so those two
            ' stay filled for the next entry.
            If blnAll = True Then
                .txtTenpo.Text = "0"
                .txtNM.Text = ""
            End If
            .txtBumon.Text = "0"
            .txtUkin.Text = "0"
            .lblBumonNM.Text = ""

            .lblMessage.Text = ""
            ' Passing -1 blanks the tax label and colours it red.
            subDispTAX(-1, lblTax)
        End With

    End Sub


    Private Sub subDispTAX(intTAX As Integer, lbl As System.Windows.Forms.Label)
        Dim strDispTAX As String = ""
        Dim pColor As Color

        ' Maps the sales-tax code: 0 is tax-excluded (salmon), 1 is tax-included (yellow-green), 2
        ' is tax-exempt (cyan), and any other value, such as -1, is blank on red.
        Select Case intTAX
            Case 0
                strDispTAX = "税 抜"
                pColor = Color.Salmon
            Case 1
                strDispTAX = "税 込"
                pColor = Color.GreenYellow
            Case 2
                strDispTAX = "非課税"
                pColor = Color.Cyan
            Case Else
                strDispTAX = ""
                pColor = Color.Red
        End Select

        With lbl
            .Text = strDispTAX
            .BackColor = pColor
            .Visible = True
            ' Repaints at once so the change shows without waiting for the message loop.
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Returns the departments of the configured company ordered by CD, with NULL names turned into
    ''' a space and NULL tax codes into 0.
    ''' </summary>
    Private Function GetBumonMF() As DataTable

        Dim retDT As DataTable = New DataTable
        Dim objDR As Oracle.DataAccess.Client.OracleDataReader = Nothing

        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder
        strSQL.Append("SELECT ")
        strSQL.Append("    CD, ")
        strSQL.Append("    NVL(NM        ,' ' ) AS NM, ")
        strSQL.Append("    NVL(URITAX    ,0   ) AS URITAX, ")
        strSQL.Append("    NVL(SIRTAX    ,0   ) AS SIRTAX ")
        strSQL.Append("FROM ")
        strSQL.Append("    BUMON ")
        strSQL.Append("WHERE ")
        strSQL.Append("    KAISYA=:kaisya ")
        strSQL.Append("ORDER BY ")
        strSQL.Append("    CD ")

        With retDT
            ' Predefining CD as an Integer primary key makes Rows.Find(bumon) work with an integer
            ' department; the tax columns are added from the reader's schema during Load.
            .PrimaryKey = New DataColumn() {.Columns.Add("CD", GetType(Integer))}
            .Columns.Add("NM", GetType(String))
        End With

        Try

            Dim cmd As Oracle.DataAccess.Client.OracleCommand = New Oracle.DataAccess.Client.OracleCommand(strSQL.ToString)
            cmd.Connection = gobjCommDB.mcnnMate
            ' Parameters are matched by their :name in the SQL instead of by position.
            cmd.BindByName = True
            cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("kaisya", gintIni会社))

            Try
                objDR = cmd.ExecuteReader()
            Catch oraExcept As Oracle.DataAccess.Client.OracleException
                Dim logSql As System.Text.StringBuilder = New System.Text.StringBuilder()
                logSql.Append(cmd.CommandText)
                For Each p As Oracle.DataAccess.Client.OracleParameter In cmd.Parameters
                    logSql.AppendFormat("{0}={1}", p.ParameterName, p.Value)
                Next
                gobjCommDB.psbログ出力ERR(gstrInPGMID, logSql.ToString(), Nothing)
                Return retDT
            End Try


            retDT.Load(objDR, LoadOption.OverwriteChanges)

        Finally
            ' Runs on every exit, including the early Return, so the reader is always closed once
            ' opened.
            If objDR IsNot Nothing Then
                objDR.Close()
            End If
        End Try

        Return retDT

    End Function

    ''' <summary>
    ''' Returns the CD of a non-deleted product with the same company, store, department, exact name
    ''' and price, or Nothing. When uriTax is 1 the price is compared with UKINS, otherwise with
    ''' UKIN. This matches the column fnc実行 stores the entered price in, so with uriTax 1 and 1080
    ''' entered, a row with UKINS=1080 is a match.
    ''' </summary>
    Private Function CheckSyohn(name As String, bumon As Integer, ukin As Decimal, uriTax As Integer) As Nullable(Of Long)

        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim sid As Nullable(Of Long) = Nothing

        strSQL.Append("SELECT ")
        strSQL.Append("    CD ")
        strSQL.Append("FROM ")
        strSQL.Append("    SYOHN ")
        strSQL.Append("WHERE ")
        strSQL.Append("    KAISYA=:kaisya ")
        strSQL.Append("AND TENPO=:tenpo ")
        strSQL.Append("AND BUMON=:bumon ")
        strSQL.Append("AND NM=:nm ")
        If uriTax = 1 Then
            strSQL.Append("AND UKINS=:ukin ")
        Else
            strSQL.Append("AND UKIN=:ukin ")
        End If
        ' DELDATE=0 limits the match to records that are not deleted.
        strSQL.Append("AND DELDATE=0 ")

        Dim objDR As Oracle.DataAccess.Client.OracleDataReader = Nothing
        Try

            Dim cmd As Oracle.DataAccess.Client.OracleCommand = New Oracle.DataAccess.Client.OracleCommand(strSQL.ToString)
            cmd.Connection = gobjCommDB.mcnnMate
            cmd.BindByName = True
            cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("kaisya", gintIni会社))
            ' Uses the same store choice as the new record, so a locked registration is found
            ' again on the next attempt.
            If Me.gintInSyohnTenpoLock = 1 Then
                ' SIREには店0のデータはない事が分かっているから.
                cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("tenpo", 0))
            Else
                cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("tenpo", gintIni店舗))
            End If
            cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("bumon", bumon))
            cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("nm", name))
            cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("ukin", ukin))

            Try
                objDR = cmd.ExecuteReader()
            Catch oraExcept As Oracle.DataAccess.Client.OracleException
                Dim logSql As System.Text.StringBuilder = New System.Text.StringBuilder()
                logSql.Append(cmd.CommandText)
                For Each p As Oracle.DataAccess.Client.OracleParameter In cmd.Parameters
                    logSql.AppendFormat("{0}={1}", p.ParameterName, p.Value)
                Next
                gobjCommDB.psbログ出力ERR(gstrInPGMID, logSql.ToString(), Nothing)
                ' A query error yields Nothing, which fnc実行 treats as "not found" and goes on to
                ' register a new product.
                Return sid
            End Try

            ' Only the first row is used; with several matches and no ORDER BY, which code is
            ' returned is not fixed.
            If objDR.Read() Then
                sid = CLng(objDR.Item("CD"))
            End If
        Finally
            If objDR IsNot Nothing Then
                objDR.Close()
            End If
        End Try

        Return sid
    End Function

    ''' <summary>
    ''' Steps: validate the department, reuse a matching product if one exists, optionally confirm,
    ''' then build and insert a new record and process the send file. It returns True only when
    ''' SyohnCd holds a usable code.
    ''' </summary>
    Private Function fnc実行() As Boolean
        Dim lngNewCode As Long

        ' The department caption without its * and : marks, used as the field name in the error
        ' message.
        Dim strBumonCD削除 As String = Trim(Me.lblBumonCD.Text).Replace("*", "").Replace(":", "")
        Dim strErrMsg As String = ""
        fnc実行 = False

        Dim bumon As Integer = fncCheck_CInt(txtBumon.Text)
        Dim name As String = txtNM.Text
        Dim price As Decimal = fncCheck_CDec(txtUkin.Text)
        ' An unknown department stops here, before any lookup or write.
        Dim dr As DataRow = gdtbBUMON.Rows.Find(bumon)
        If dr Is Nothing Then
            strErrMsg = strBumonCD削除 & "が未登録です。 " & strBumonCD削除 & "を設定し、価格を確認して下さい。"
            MessageBox.Show(strErrMsg, "確認",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Dim uriTax As Integer = dr.Item("URITAX")
        Dim siretax As Integer = dr.Item("SIRTAX")

        Dim id As Nullable(Of Long) = CheckSyohn(name, bumon, price, uriTax)
        ' An existing match is reused at once, with no confirmation and no insert.
        If id.HasValue Then
            SyohnCd = id.Value
            Return True
        End If


        '実行チェック
        If gblnIni実行chk Then
            strErrMsg = "商品マスターに新規登録します。よろしいですか？　"
            Dim dlgRtn As System.Windows.Forms.DialogResult =
                MessageBox.Show(strErrMsg, "確認",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If dlgRtn = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If

        lblMessage.Text = "商品マスターに登録中・・・"
        lblMessage.Refresh()

        ' A fresh clsSYOHN is built per registration and shares this form's connection.
        Dim cMSyohn As New clsSYOHN.mclsSYOHN()
        cMSyohn.mcnnMate = gobjCommDB.mcnnMate
        cMSyohn.mobjcommDB = gobjCommDB

        'Auto JANｺｰﾄﾞの割り当て
        lngNewCode = cMSyohn.FncAuto_JAN_Get(gintJan_Head)

        cMSyohn.sub商品_Clear_All()
        With cMSyohn
            .mintKaisya = gintIni会社
            ' A lock value of 1 forces store 0, matching the store CheckSyohn searched.
            If Me.gintInSyohnTenpoLock = 1 Then
                ' SIREには店0のデータはない事が分かっているから.
                .mintTenpo = 0
            Else
                .mintTenpo = gintIni店舗
            End If
            .mlngCd = lngNewCode
            .mintSyohnTenpoLock = gintInSyohnTenpoLock
        End With

        With cMSyohn.mudtSYOHN(0)
            .mintKAISYA = gintIni会社
            .mintTENPO = cMSyohn.mintTenpo
            .mlngCD = cMSyohn.mlngCd
            .mlngSCD = .mlngCD

            .mstrNM = name
            .mintBUMON = bumon
            .mintURITAX = uriTax
            .mintSIRTAX = siretax
            .mlngTANTO = glngIni担当者
            ' The entered price is tax-excluded when URITAX is 0, so the tax-included price is
            ' derived. It is tax-included when URITAX is 1, so the tax-excluded price is derived.
            ' For any other code both fields get the entered price, so with URITAX 2 and 500
            ' entered, UKIN=UKINS=500.
            Select Case uriTax
                Case 0
                    .mdecUKIN = price
                    .mdecUKINS = fncGet税込額(.mdecUKIN, Me.gintIn端数処理, .mintBUMON)

                Case 1
                    .mdecUKINS = price
                    .mdecUKIN = fncGet税抜額(.mdecUKINS, Me.gintIn端数処理, .mintBUMON)

                Case Else
                    .mdecUKIN = price
                    .mdecUKINS = .mdecUKIN

            End Select

            '汎用項目
            .mintTNMTNO = gintIni端末

            .mstrPGMID = Me.gstrInPGMID
            .mintKINKYU = Me.gintInKinkyu
        End With

        ' Called with the same header values before the insert; its return value is not checked.
        cMSyohn.fnc商品_削除()

        ' Success needs both the insert and send-file processing with argument 1 to return True;
        ' only then is SyohnCd set and the message cleared.
        If cMSyohn.fnc商品_新規() Then
            If cMSyohn.Fnc送信商品ファイル処理(1) = True Then
                SyohnCd = lngNewCode
                lblMessage.Text = ""
                lblMessage.Refresh()

                Return True
            End If
        End If

        ' Any failure keeps the dialog open with the error left in the message label.
        strErrMsg = "登録処理に失敗しました。"
        MessageBox.Show(strErrMsg, "確認",
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)

        lblMessage.Text = strErrMsg
        lblMessage.Refresh()

        Return False
    End Function

    Private Sub txtUkin_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUkin.KeyDown
        ' Enter in the price field only moves focus to the execute button; it does not register by
        ' itself.
        If e.KeyCode = Keys.Enter Then
            btn実行.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Uses the system directory's file when the system type is 1 and it exists, else the
    ''' application path, and reads it in the system default encoding. Any failure, such as a
    ''' missing file, bad XML, too few fields or a non-numeric field, shows a message and closes the
    ''' form.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim XmlSerial As System.Xml.Serialization.XmlSerializer         'XMLファイル
        Dim objReader As System.IO.StreamReader = Nothing
        Dim strXmlFileName As String = ""

        With gobjCommDB
            If .gintSYS_TYPE = 1 Then
                strXmlFileName = .mstrSYSTEM_DIR & C_FILE_MyXML
                If System.IO.File.Exists(strXmlFileName) <> True Then
                    strXmlFileName = gstrAPL_PATH & C_FILE_MyXML
                End If
            Else
                strXmlFileName = gstrAPL_PATH & C_FILE_MyXML
            End If
        End With

        'XmlSerializerオブジェクトを作成
        'オブジェクトの型を指定する
        XmlSerial = New System.Xml.Serialization.XmlSerializer(GetType(XmlData))
        Try
            'ファイルを開く
            objReader = New System.IO.StreamReader(strXmlFileName, System.Text.Encoding.Default)
            'ファイルからXMLファイル.をデシリアライズする
            Me.mXml画面定義 = CType(XmlSerial.Deserialize(objReader), XmlData)

            objReader.Close()

            subXml_to_項目Data()    'XMLデータを項目データに展開

            sub画面項目セット処理()

        Catch ex As Exception
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
            Dim strErrMsg As String = "運用設定情報の取得エラー" & vbCrLf & "プログラムを終了します"
            MessageBox.Show(strErrMsg, "確認",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
        End Try

    End Sub

    Private Sub subXml_to_項目Data()
        Dim strData As String()

        ' The window title is the XML title followed by the product version.
        Me.Text = mXml画面定義.XmlTitle & "  Ver " & Me.ProductVersion

        strData = Split(mXml画面定義.Xml部門, ",")
        sub各項目定義変換処理(strData, KeyCtrl.部門)

        strData = Split(mXml画面定義.Xml商品名, ",")
        sub各項目定義変換処理(strData, KeyCtrl.商品名)

        strData = Split(mXml画面定義.Xml売価, ",")
        sub各項目定義変換処理(strData, KeyCtrl.売価)

    End Sub

    ''' <summary>
    ''' Expects at least nine comma-separated fields in order: name, level, initial value, tab
    ''' index, tab stop, initial focus, new-set item, guide message and report name. Fewer fields or
    ''' a non-numeric number field raises an error that the XML read catches.
    ''' </summary>
    Private Sub sub各項目定義変換処理(strData() As String, intI As Integer)
        With gudt項目(intI)
            .strName = strData(0)                       'strName:項目名
            .intLevel = CInt(strData(1))                'intlevel:使用可能レベル
            .intInit = CInt(strData(2))                 'intinit:デフォルト値
            .intIndex = CInt(strData(3))                'intIndex:項目表示順
            .intTabStop = CInt(strData(4))              'intTabStop:タブ可否（1/0可/否）
            .intFocus = CInt(strData(5))                'intFocu:初期フォーカス（1:初期フォーカス位置）
            .strNewSet = Trim(strData(6))               'strNewSet:新規登録時に値をセットする項目(C_CanセットUkin/Kmk/Bmn...)
            .strMemo1 = RTrim(Trim(strData(7)))         'strMemo1:ガイドメッセージ
            .strMemo2 = RTrim(strData(8))               'strMemo2:帳票に出力する項目名称(金額+')
        End With
    End Sub

    ''' <summary>
    ''' Everything is hidden first and shown again only when the level is above zero; a level of
    ''' zero or less leaves the label, input and comment hidden.
    ''' </summary>
    Private Sub subSet画面項目属性(intI As Integer, lbl項目名 As Label, NnsTxt As Control, Optional lblコメント As Label = Nothing)
        If lbl項目名 IsNot Nothing Then
            lbl項目名.Visible = False
        End If

        NnsTxt.Visible = False

        If lblコメント IsNot Nothing Then
            lblコメント.Visible = False
        End If

        With gudt項目(intI)
            If 0 < .intLevel Then
                If lbl項目名 IsNot Nothing Then
                    lbl項目名.Visible = True
                End If
                NnsTxt.Visible = True

                If lbl項目名 IsNot Nothing Then
                    lbl項目名.Text = Trim(.strName)
                End If
                NnsTxt.TabIndex = .intIndex
                ' Any non-zero tab-stop value in the definition enables tabbing into the control.
                NnsTxt.TabStop = .intTabStop <> 0

                If lblコメント IsNot Nothing Then
                    lblコメント.Visible = True
                End If
            End If

        End With
    End Sub

    Private Sub sub画面項目セット処理()
        With Me
            ' Only the department gets a comment label, which is the name display next to its
            ' code.
            subSet画面項目属性(KeyCtrl.部門, .lblBumonCD, .txtBumon, .lblBumonNM)

            subSet画面項目属性(KeyCtrl.商品名, .lblNM, .txtNM)
            subSet画面項目属性(KeyCtrl.売価, .lblUkin, .txtUkin)

        End With
    End Sub

    Private Sub HeddaControl_GotFocus(sender As Object, e As EventArgs) Handles txtUkin.GotFocus, txtBumon.GotFocus, txtNM.GotFocus

        Dim intIndex As Integer

        ' Control.Tag must hold the field's gudt項目 index; an index of zero or less leaves the
        ' message as it is.
        intIndex = CInt(CType(sender, Control).Tag)

        If 0 < intIndex Then
            lblMessage.Text = gudt項目(intIndex).strMemo1

        End If

    End Sub

    Private Sub txtBumon_Validated(sender As Object, e As EventArgs) Handles txtBumon.Validated
        ' Shows the found department's name and tax type; an unknown code shows C_NM_NG with the
        ' blank red tax label.
        Dim bumon As Integer = fncCheck_CInt(txtBumon.Text)
        If gdtbBUMON Is Nothing Then Return

        Dim r As DataRow = gdtbBUMON.Rows.Find(bumon)
        If r IsNot Nothing Then
            lblBumonNM.Text = r.Item("NM").ToString
            subDispTAX(r.Item("URITAX"), lblTax)
        Else
            lblBumonNM.Text = C_NM_NG
            subDispTAX(-1, lblTax)
        End If
        lblBumonNM.Refresh()
    End Sub

    Private Sub txtBumon_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBumon.KeyDown
        Select Case e.KeyCode
            ' Home opens the department search (master 5); a result of -1 means nothing was
            ' chosen, so the text is left unchanged.
            Case Keys.Home
                Dim master As Integer = 5      'home
                Dim retCD As Long
                retCD = fnc検索ByMasterGet(master, lblBumonNM) '呼出関数
                If 0 <= retCD Then
                    txtBumon.Text = retCD.ToString
                End If
        End Select
    End Sub

    Private Sub txtBumon_DoubleClick(sender As Object, e As EventArgs) Handles txtBumon.DoubleClick, lblBumonCD.Click
        Dim master As Integer = 5      ' 部門
        Dim retCD As Long

        ' Runs only while the field is enabled; a chosen department moves focus on to the name,
        ' otherwise focus returns to the code.
        If txtBumon.Enabled Then

            retCD = fnc検索ByMasterGet(master, lblBumonNM) '呼出関数
            If 0 <= retCD Then
                txtBumon.Text = retCD.ToString
                txtNM.Focus()
            Else
                txtBumon.Focus()
            End If
        End If
    End Sub


    Private Sub cboBumon_DropDown(sender As Object, e As EventArgs) Handles cboBumon.DropDown
        '一覧部品をさらに拡張する
        cboBumon.Width += lblBumonNM.Width
    End Sub

    Private Sub cboBumon_DropDownClosed(sender As Object, e As EventArgs) Handles cboBumon.DropDownClosed
        '一覧部品をすっきりって言うのもなんなんだけど　^^;
        ' Mono raises DropDownClosed a second time when the selection moves the focus.
        If lblBumonNM.Width < cboBumon.Width Then cboBumon.Width -= lblBumonNM.Width
        txtNM.Focus()
    End Sub


    Private Sub cboBumon_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboBumon.SelectionChangeCommitted
        ' Fires only for a user's choice, and fills the code, name and tax label straight from the
        ' selected row.
        Dim dr As DataRowView = CType(cboBumon.SelectedItem, DataRowView)
        txtBumon.Text = cboBumon.SelectedValue.ToString
        '名称部品に名称を表示する。
        lblBumonNM.Text = dr("NM").ToString
        subDispTAX(dr.Item("URITAX"), lblTax)
        txtNM.Focus()
    End Sub

    ' *********************************************************************
    Private Function fnc検索ByMasterGet(intMaster As Integer, Optional lblNM As System.Windows.Forms.Control = Nothing) As Long
        ' Returns -1 unless the dialog reports a selection, in which case it returns the chosen
        ' code.
        Dim lng検索CD As Long = -1

        With gFrmMs_Get
            ' パラメータ初期化
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            ' 呼出元の入力フィールド属性(左詰/右詰)　マイナス入力に設定
            If intMaster < 0 Then
                .mintInMaster = intMaster * (-1)
            Else
                .mintInMaster = intMaster
            End If

            'パラメータ設定
            .mintInKaisya = gintIni会社

            'マスターに渡すパラメータを設定
            Select Case .mintInMaster
                Case 3
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "店舗:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 999

                Case 5
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "部門:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 9999

                Case 8
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "仕入先:"
                    .mlngInCond1_From = 1
                    .mlngInCond1_To = 999999

                Case 9
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "メーカー:"
                    .mlngInCond1_From = 1
                    .mlngInCond1_To = 999999

            End Select
            ' The dialog is 500 high with one condition and 525 with two.
            If .mblnInCond1_Flag = True Then
                .Height = 500

                If .mblnInCond2_Flag = True Then
                    .Height = 525
                End If
            End If
        End With
        With gFrmMs_Get
            .ShowDialog()
            If .mblnOutFlag = True Then
                ' On a selection, focus moves to the next control unless intMaster is -14.
                Select Case intMaster
                    Case -14
                    Case Else
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select
                lng検索CD = .mlngOutCD

                If lblNM IsNot Nothing Then
                    ' The returned name is trimmed on the right before being shown.
                    lblNM.Text = RTrim(.mstrOutNM)
                End If
            End If
        End With
        Return lng検索CD
    End Function

End Class

Namespace Global.clsCommDB

    ''' <summary>
    ''' Start-up shared by the back-office programs: the settings XML, the database connection, the
    ''' database's date and the error log.
    ''' </summary>
    Public Class mclsCommDB
        ''' <summary>
        ''' Appended to mstrPATH, like the screen XML's name.
        ''' </summary>
        Private Const C_FILE_IniXML As String = "\INI\初期設定.xml"     '初期設定XMLファイル名称

        Public Structure XmlIniData
            Dim Xml会社 As Integer
            Dim Xml店舗 As Integer
            Dim Xml名称 As String
            Dim Xml端末 As Integer
            Dim Xml端末名称 As String
            Dim Xml担当者 As Long
            Dim Xml複数起動 As Integer
            Dim Xmlオラクル As String                    'データベースの接続文字列
            Dim XmlCSV_READ_PATH As String
            Dim XmlCSV_READ_PATHLast As String
            Dim XmlCSV_READ_Last As Integer
            Dim XmlCSV_WRITE_PATH As String
            Dim XmlCSV_WRITE_PATHLast As String
            Dim XmlCSV_WRITE_Last As Integer
            Dim XmlEXCEL_PATH As String
            Dim XmlPDF_PATH As String
            Dim XmlLOG_PATH As String                   '空ならばmstrPATHにログを書く
            Dim XmlLOG As String
            Dim Xml端末Level As Integer
            Dim Xml担当Level As Integer
            Dim XmlメンテMode As Integer
            Dim Xml実行チェック As Boolean
            Dim XmlSuperPassWord As Integer
            Dim XmlPrintNo As Integer
            Dim Xml検索 As Integer
            Dim Xml処理店舗 As Integer
        End Structure
        Public Xml初期設定 As XmlIniData

        Public mstrPATH As String = ""
        Public mstrPGMID As String = ""
        ''' <summary>
        ''' With 1 a program looks for its screen XML in mstrSYSTEM_DIR first.
        ''' </summary>
        Public gintSYS_TYPE As Integer = 0
        Public mstrSYSTEM_DIR As String = ""

        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mintSYSDATE As Integer                    'yyyymmdd

        ''' <summary>
        ''' Reads the settings XML under mstrPATH into Xml初期設定; False when it can't.
        ''' </summary>
        Public Function pfc共通開始(objOwner As Object) As Boolean
            Dim XmlSerial As New System.Xml.Serialization.XmlSerializer(GetType(XmlIniData))
            Try
                Using objReader As New System.IO.StreamReader(mstrPATH & C_FILE_IniXML, System.Text.Encoding.Default)
                    Xml初期設定 = CType(XmlSerial.Deserialize(objReader), XmlIniData)
                End Using
                Return True
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, mstrPATH & C_FILE_IniXML, ex)
                Return False
            End Try
        End Function

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate = New Oracle.DataAccess.Client.OracleConnection(Xml初期設定.Xmlオラクル)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                psbログ出力ERR(mstrPGMID, "データベース接続エラー", ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Reads the database's date into mintSYSDATE.
        ''' </summary>
        Public Function pfcGetSysdate() As Boolean
            Dim cmd As Oracle.DataAccess.Client.OracleCommand = fncCommand(mcnnMate, "SELECT TO_CHAR(CURRENT_DATE,'YYYYMMDD') AS YMD FROM DUAL")
            Try
                mintSYSDATE = CInt(cmd.ExecuteScalar())
                Return True
            Catch ex As Oracle.DataAccess.Client.OracleException
                psbログ出力ERR(mstrPGMID, cmd.CommandText, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Appends a dated line to strPGMID.log in the log folder.
        ''' </summary>
        Public Sub psbログ出力ERR(strPGMID As String, strMsg As String, ex As Exception)
            Dim strDir As String = If(String.IsNullOrEmpty(Xml初期設定.XmlLOG_PATH), mstrPATH, Xml初期設定.XmlLOG_PATH)
            Dim strLine As String = Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & strPGMID & " " & strMsg
            If ex IsNot Nothing Then
                strLine &= " " & ex.Message
            End If
            System.IO.Directory.CreateDirectory(strDir)
            System.IO.File.AppendAllText(strDir & "\" & strPGMID & ".log", strLine & vbCrLf)
        End Sub

        ''' <summary>
        ''' A command on cnn that binds by name; objParams holds pairs of name and value.
        ''' </summary>
        Friend Shared Function fncCommand(cnn As Oracle.DataAccess.Client.OracleConnection, strSQL As String, ParamArray objParams() As Object) As Oracle.DataAccess.Client.OracleCommand
            Dim cmd As New Oracle.DataAccess.Client.OracleCommand(strSQL)
            cmd.Connection = cnn
            cmd.BindByName = True
            For i As Integer = 0 To objParams.Length - 1 Step 2
                cmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter(CStr(objParams(i)), objParams(i + 1)))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Runs an INSERT, UPDATE or DELETE; a database error is logged and gives False.
        ''' </summary>
        Friend Function fncNonQuery(cmd As Oracle.DataAccess.Client.OracleCommand) As Boolean
            Try
                cmd.ExecuteNonQuery()
                Return True
            Catch ex As Oracle.DataAccess.Client.OracleException
                psbログ出力ERR(mstrPGMID, cmd.CommandText, ex)
                Return False
            End Try
        End Function
    End Class

End Namespace

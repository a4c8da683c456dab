Imports System.IO
Imports System.Xml.Serialization
Imports System.Data.OracleClient

Namespace clsCommDB

    ''' <summary>
    ''' 初期設定ファイル(INI\初期設定.xml)の内容。全項目を文字列で保持する。
    ''' </summary>
    Public Class Xml初期設定Data
        ''' <summary>
        ''' These initializers act as defaults. XmlSerializer only sets fields whose elements appear
        ''' in the file, so a file lacking an element keeps these values. Every value is a string
        ''' and is converted where used, as with CInt(Xml会社) in fncGetSEQ.
        ''' </summary>
        Public Xml会社 As String = "1"
        Public Xml店舗 As String = "1"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "1"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "0"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = "1"
        Public Xmlプリンター As String = ""
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "0"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "1"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "99999"
        Public Xml週開始曜日 As String = "0"
        Public Xml合計検証 As String = "0"
        Public Xml複数実行 As String = "0"
        Public Xml履歴実行 As String = "0"
        Public XmlMATE As String = "0"
        Public Xml発仕分配 As String = "0"
        Public Xml伝票変更Pass As String = "0"
        Public Xml伝票削除Pass As String = "0"
        Public Xml下代表示 As String = "1"
    End Class

    ''' <summary>
    ''' 共通クラス：初期設定の読書き、データベース接続、システム日付、採番、ログ出力。
    ''' </summary>
    Public Class mclsCommDB
        ''' <summary>
        ''' This is appended to mstrPATH, so mstrPATH must be set before pfc共通開始 or psb共通終了 is
        ''' called.
        ''' </summary>
        Private Const C_FILE_INI As String = "\INI\初期設定.xml"

        Public mcnnMate As New OracleConnection
        Public Xml初期設定 As New Xml初期設定Data
        Public mstrPATH As String = ""
        Public mstrPGMID As String = ""
        Public gintSYS_TYPE As Integer = 0
        ''' <summary>
        ''' Filled by pfcGetSysdate as eight-digit yyyyMMdd. The next field holds HHmmss.
        ''' </summary>
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer
        Public mintIdotzSEQ_999 As Integer
        Public mintPrintSEQ_999 As Integer

        '概要：初期設定ファイルの読込
        Public Function pfc共通開始(ByVal objForm As Object) As Boolean
            ' Any failure, such as a missing file or bad XML, returns False. The previous Xml初期設定
            ' is kept because the assignment never runs.
            Try
                Dim serializer As New XmlSerializer(GetType(Xml初期設定Data))
                Using fs As New FileStream(mstrPATH & C_FILE_INI, FileMode.Open, FileAccess.Read)
                    Xml初期設定 = CType(serializer.Deserialize(fs), Xml初期設定Data)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        '概要：初期設定ファイルへの書戻し
        Public Sub psb共通終了()
            Dim serializer As New XmlSerializer(GetType(Xml初期設定Data))
            ' FileMode.Create truncates, so the file holds exactly the current settings. Unlike
            ' the read, exceptions here reach the caller.
            Using fs As New FileStream(mstrPATH & C_FILE_INI, FileMode.Create, FileAccess.Write)
                serializer.Serialize(fs, Xml初期設定)
            End Using
        End Sub

        '概要：オラクル・パス(ユーザー/パスワード@ホスト:ポート/データベース)で接続する
        Public Function pfcDBOpen() As Boolean
            ' Strips spaces, quotes and asterisks from both ends, then splits at the last '@', so
            ' an '@' inside the password stays in the user part. Example: 'u/p@host/db' gives user
            ' 'u', password 'p' and data source 'host/db'.
            Dim strPath As String = Xml初期設定.Xmlオラクル.Trim.Trim("'"c, "*"c)
            Dim intAt As Integer = strPath.LastIndexOf("@"c)
            ' Without an '@', intAt is -1. Max gives an empty user part, and Substring(0) makes
            ' the whole string the data source.
            Dim strUser() As String = strPath.Substring(0, Math.Max(intAt, 0)).Split("/"c)
            Try
                mcnnMate.ConnectionString = "User Id=" & strUser(0) & _
                    ";Password=" & If(strUser.Length > 1, strUser(1), "") & _
                    ";Data Source=" & strPath.Substring(intAt + 1)
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                ' Only the text after '@' is logged, so neither the user nor the password reaches
                ' the log.
                psbログ出力ERR(mstrPGMID, "DBOpen " & strPath.Substring(intAt + 1), ex)
                Return False
            End Try
        End Function

        '概要：システム日付(yyyymmdd)と時刻(hhmmss)の取得
        Public Sub pfcGetSysdate()
            ' Both values come from one read of Now, so the date and time agree even around
            ' midnight.
            Dim dtmNow As DateTime = Now
            mintSYSDATE = CInt(dtmNow.ToString("yyyyMMdd"))
            mintSYSDATE_Time = CInt(dtmNow.ToString("HHmmss"))
        End Sub

        '概要：移動伝票番号の採番
        Public Function pfcGetIdotzSEQ_999() As Boolean
            mintIdotzSEQ_999 = fncGetSEQ("IDOTZ")
            ' fncGetSEQ returns 0 only on failure, so a value above 0 means a number was taken.
            Return mintIdotzSEQ_999 > 0
        End Function

        '概要：文書管理連番(印字)の採番
        Public Function pfcGetPrintSEQ_999() As Boolean
            mintPrintSEQ_999 = fncGetSEQ("PRINT")
            Return mintPrintSEQ_999 > 0
        End Function

        ''' <summary>
        ''' Takes the next number of a counter (1 to 99999999, then 1 again); 0 on failure.
        ''' </summary>
        Private Function fncGetSEQ(ByVal strKey As String) As Integer
            ' Incrementing in an UPDATE before reading locks the row until commit, so another
            ' session waits instead of reading the same number. Examples: 41 becomes 42, and
            ' 99999999 wraps to 1.
            Dim strSQL As String = " UPDATE SAIBAN SET SEQ = CASE WHEN SEQ >= 99999999 THEN 1 ELSE SEQ + 1 END" & _
                                   " WHERE KAISYA = :KAISYA AND SBKEY = :SBKEY"
            Dim tran As OracleTransaction = mcnnMate.BeginTransaction()
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate, tran)
                cmd.Parameters.AddWithValue("KAISYA", CInt(Xml初期設定.Xml会社))
                cmd.Parameters.AddWithValue("SBKEY", strKey)
                ' When no row exists yet for this company and key, the counter starts at 1.
                If cmd.ExecuteNonQuery() = 0 Then
                    cmd.CommandText = " INSERT INTO SAIBAN (KAISYA, SBKEY, SEQ) VALUES (:KAISYA, :SBKEY, 1)"
                    cmd.ExecuteNonQuery()
                End If
                cmd.CommandText = " SELECT SEQ FROM SAIBAN WHERE KAISYA = :KAISYA AND SBKEY = :SBKEY"
                ' Read inside the same transaction, so it returns this session's new value.
                Dim intSEQ As Integer = CInt(cmd.ExecuteScalar())
                tran.Commit()
                Return intSEQ
            Catch ex As Exception
                ' The rollback leaves the counter unchanged, and the caller receives 0.
                tran.Rollback()
                psbログ出力ERR(mstrPGMID, strSQL, ex)
                Return 0
            End Try
        End Function

        '概要：ログファイル出力(ログ出力が 0 の時は出力しない)
        Public Sub psbログ出力(ByVal strMsg As String)
            ' Only '0' turns logging off. Any other value, including blank, writes the log.
            If Xml初期設定.XmlLOG = "0" Then Exit Sub
            Dim strDir As String = Xml初期設定.XmlLOG_PATH
            If strDir = "" Then strDir = mstrPATH & "\LOG"
            ' CreateDirectory does nothing if the folder already exists.
            Directory.CreateDirectory(strDir)
            ' One file per day and program, named yyyyMMdd_PGMID.log. Each line is the timestamp,
            ' a comma, and the message.
            File.AppendAllText(strDir & "\" & Format(Now, "yyyyMMdd") & "_" & mstrPGMID & ".log", _
                               Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strMsg & vbCrLf)
        End Sub

        '概要：エラーログ出力
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal ex As Exception)
            ' The line layout is timestamp,PGMID,ERROR,SQL,message. When ex is Nothing, the
            ' message part is left out.
            psbログ出力(strPGMID & ",ERROR," & strSQL.Trim & If(ex Is Nothing, "", "," & ex.Message))
        End Sub

    End Class

End Namespace

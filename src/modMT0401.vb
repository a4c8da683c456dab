' Holds the settings, shared helper objects, screen colours and labels used across the MT0401
' program, and loads them in two steps. fncStartMain records the startup folder, starts the common
' DB object and copies its initial settings into the gintIni/gstrIni globals. fncInitDB then opens
' the database if it is closed, hands that one connection and common object to every helper, and
' reads system and name-master rows into more globals. fncInitDB keys those reads by the company
' code that fncStartMain fills in, so running it first would leave that code at 0. fncCheck_Bara
' uses the loaded globals to confirm that each component of a set product exists in the product
' master.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.OracleClient

Module modMT0401
    ''' <summary>
    ''' Company code from the startup settings; every master lookup in this module and in
    ''' modMyMF_IndexGet (system, name, set, product, store, person and department) is keyed by it.
    ''' </summary>
    Public gintIni会社 As Integer                           '会社
    Public gintIni店舗 As Integer                           '店舗
    Public gstrIni名称 As String                            '店舗名
    Public gintIni端末 As Integer                           '端末
    Public gstrIni端末名称 As String                        '端末名称
    ''' <summary>
    ''' Held as Long, the same width as the Int64 CD key of the person-in-charge table built in
    ''' modMyMF_IndexGet.
    ''' </summary>
    Public glngIni担当者 As Long                            '初期担当者
    Public gintIni複数起動 As Integer                       '0:終了時再起動しない 1:終了時再起動
    Public gstrIniオラクル As String                        'オラクル・パス（'で表現:ﾁｪｯｸ有り　*で表現:ﾁｪｯｸ無し）
    Public gstrIniCSV_READ_PATH As String                   'ファイル優先で読込ディレクトリパス
    Public gstrIniCSV_READ_PATHLast As String               '最終読込ディレクトリパス
    Public gintIniCSV_READ_Last As Integer                  '0:指定パス優先　1:前回パス優先

    Public gstrIniCSV_WRITE_PATH As String                  'ファイル優先で書出ディレクトリパス
    Public gstrIniCSV_WRITE_PATHLast As String              '最終書出ディレクトリパス
    Public gintIniCSV_WRITE_Last As Integer                 '0:指定パス優先　1:前回パス優先
    Public gstrIniEXCEL_PATH As String                      'EXCELﾌｧｲﾙ保管Path
    Public gstrIniPDF_PATH As String                        'PDFﾌｧｲﾙ生成Path
    Public gstrIniLOG_PATH As String                        'ﾛｸﾞﾌｧｲﾙ生成Path
    Public gstrIniLOG As String                             'ログファイル出力
    Public gstrIniプリンター As String = ""                 'プリンター名称
    Public gintIni端末Level As Integer                      '端末権限
    Public gintIni担当Level As Integer                      '担当権限
    Public gintIniメンテMode As Integer                     'メンテナンスモード
    Public gblnIni実行chk As Boolean                        '強制実行時確認FLG
    Public gintIniSuperPassWord As Integer                  'メンテナンス用パスワード
    Public gintIniPrintNo As Integer                        'プリント台数
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni週開始曜日 As Integer
    Public gintIni合計検証 As Integer
    Public gintIni複数実行 As Integer
    Public gintIni履歴実行 As Integer
    Public gintIniMATE As Integer
    Public gintIni発仕分配 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gintIni下代表示 As Integer
    ''' <summary>
    ''' Set from Application.StartupPath at the start of fncStartMain and handed to the common DB
    ''' object as its path.
    ''' </summary>
    Public gstrAPL_PATH As String                   'EXE起動の場合のPATH


    'パネルキー制御
    Public Enum KeyCtrl
        伝票印刷 = 2
        出荷店舗 = 3
        入荷店舗 = 4
        担当者 = 5
        備考 = 6
        処理日付 = 7
        伝票日付 = 8
        伝票番号 = 9
    End Enum

    Public gstrName As String = "NNS_MATE"
    Public gstrVER As String = ""
    ''' <summary>
    ''' Passed to the common DB object as its program ID before the common start runs.
    ''' </summary>
    Public gstrPGMID As String = "MT0401"
    Public Enum 処理Mode
        新規 = 0
        変更 = 1
        削除 = 2
    End Enum
    Public Const C_MAX_項目 As Integer = 9
    Public Const C_MAX_Fkey As Integer = 24
    Public Const C_SIZE_INIT As Integer = 5
    Public Const C_本部店舗 As Integer = 99999
    Public Structure 項目
        Dim strName As String       '項目日本語名称
        Dim intLevel As Integer     '項目レベル   0:可変 1:不変
        Dim intInit As Integer      '項目デフォルト   0:無し 1:有り
        Dim intIndex As Integer     '定義
        Dim intTabStop As Integer   '定義
        Dim intFocus As Integer     '定義
        Dim strNewSet As String     '処理名前 ==> 新規変更削除用
        Dim strMemo1 As String      'その他   INIT値か否か
        Dim strMemo2 As String      'その他   INIT値か否か
    End Structure
    ''' <summary>
    ''' Has 10 elements, indexes 0 to 9; C_MAX_項目 equals the largest KeyCtrl value, 9.
    ''' </summary>
    Public gudt項目Data(C_MAX_項目) As 項目
    'STATIC 共通 (ここから) --------------------------------------------------------------
    Public genmMode As 処理Mode = 処理Mode.新規 '実行モード
    Public gblnFlgGuidMsg残す As Boolean = False '処理完了時の案内メッセージを残す
    ''' <summary>
    ''' Filled in fncInitDB from name-master SUB 40 and copied to gobjSYOHN; in fncCheck_Bara a
    ''' value of 1 makes the set-master lookup use store 0 instead of the given store.
    ''' </summary>
    Public gintSyohnTenpoLock As Integer = 0                    '商品マスタ検索店舗ロック 0:本部店舗検索 1:店舗=本部検索 2:店舗>本部
    Public gbln数量小数桁 As Boolean = False                    '数量小数点桁数
    ''' <summary>
    ''' Both rounding modes stay 0 unless name-master SUB 303 exists, in which case VALUE1 feeds the
    ''' cost mode and VALUE2 the selling-price mode.
    ''' </summary>
    Public gintRound原価 As Integer = 0                         '原価Round  (0：四捨五入　1：切り上げ　-1：切り捨て)
    Public gintRound売価 As Integer = 0                         '売価Round  (0：四捨五入　1：切り上げ　-1：切り捨て)
    ''' <summary>
    ''' fncInitDB resets this to 100 and replaces it only with a positive line count from the system
    ''' master.
    ''' </summary>
    Public gintMAX伝票行 As Integer = 100                       '伝票行数
    Public gbln伝票番号入力 As Boolean = False                  '伝票番号の入力の可否
    '日付入力時に日数を入力した場合に年月日のいずれの日付にするか
    Public gintS_DateMode As Integer = 0
    '出入庫：履歴データ反映 (0:反映　1:未反映)
    Public gint出庫入庫Mode As Integer = 0
    ''' <summary>
    ''' fncInitDB starts gint出庫入庫Mode at 出庫処理Mode (0) and overwrites it with VALUE1 of name-master
    ''' SUB 159 when that row exists.
    ''' </summary>
    Public Enum 入出庫Mode
        出庫処理Mode = 0
        入庫処理Mode = 1
        移動処理Mode = 2
    End Enum
    '在庫連動
    Public gblnUseZAIKO As Boolean = False
    '項目表示順序
    Public gintDispSort_03 As Integer = 0
    ''' <summary>
    ''' These display-order values are read one per name-master row, SUB 101 to 114, in fncInitDB; a
    ''' value of 1 in _03, _14 or _05 makes modMyMF_IndexGet sort the store, person or department
    ''' table by name.
    ''' </summary>
    Public gintDispSort_07 As Integer = 0
    Public gintDispSort_06 As Integer = 0
    Public gintDispSort_05 As Integer = 0
    Public gintDispSort_08 As Integer = 0
    Public gintDispSort_09 As Integer = 0
    Public gintDispSort_14 As Integer = 0
    Public gintDispSort_22 As Integer = 0
    Public gintDispSort_23 As Integer = 0
    Public gintDispSort_1308 As Integer = 0
    Public gintDispSort_1306 As Integer = 0
    Public gintDispSort_1303 As Integer = 0
    Public gintDispSort_10 As Integer = 0
    Public gintDispSort_04 As Integer = 0

    ''' <summary>
    ''' Start date and time are taken once from the common DB object's system date in fncInitDB.
    ''' </summary>
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    Public Structure MasterInfo
        Public decDKIN As Decimal           '伝票金額
        Public decDKINS As Decimal          '標準打除額
        Public decDKINN As Decimal          '内消費税額
        Public decUKIN As Decimal           '売上額
        Public decUKINS As Decimal          '売上標準額
        Public decUKINN As Decimal          '内消費税額
    End Structure
    Public gudtMeisai() As clsIDOT.ClsIDOT.Data_M
    Public gudtIniValue() As MasterInfo        '基本中味
    Public gintReadMax As Integer
    Public gint端数処理 As Integer
    ''' <summary>
    ''' Starts as Nothing, and fncStartMain sets its members directly without creating it, so it has
    ''' to be assigned before fncStartMain runs.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB = Nothing '共通(他で使用する)

    '共通クラスのload
    Public gobjTanto As New clsTANTO.mclsTANTO
    ''' <summary>
    ''' These helpers exist from module load, but they hold no connection until fncInitDB gives them
    ''' the shared one.
    ''' </summary>
    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobjSYOHN As New clsSYOHN.mclsSYOHN
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjSETMF As New clsSETMF.mclsSETMF
    Public gobjTaxmf As New clsTAXMF.mclsTAXMF
    Public gobjSystem As New clsSYSTM.mclsSYSTM
    Public gobjIDOTZ As New clsIDOT.ClsIDOT

    'MS00のｸﾗｽ
    Public gFrmMs_Get As New frmMASTER_GET.mfrmMASTER_GET  'Ver3.02

    'パスワード用クラス
    Public gobjPassWord As New cls共通.mFrmPassWord

    'OLD共通仮処理クラス
    Public gobj共通TAX As New cls共通.mclsTAX

    'ＪＡＮ処理クラス(旧ＪＡＮは使用しない)
    Public gobj共通JAN As New cls共通.mClsＪＡＮ管理

    '伝票取出ｸﾗｽ
    Public mobjDENP_Get As New frmDENP_GET.mFrmDENP_GET

    '４アウト５イン(在庫連動処理)
    Public gobj共通4Out5in As New cls共通.mcls4Out5in

    Public gdtbPrint As DataTable = Nothing                     'プリンター判定後処理

    'ステータスバー表示
    '色指定
    Public gcolFフリー As System.Drawing.Color = Color.Black                      'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Forecolor  
    ''' <summary>
    ''' Each processing mode has a matching foreground colour here, a background colour in the gcolB
    ''' set and a bracketed label in the gstr set; the free mode's label is an empty string.
    ''' </summary>
    Public gcolF新規 As System.Drawing.Color = Color.FromArgb(40, 255, 40)        'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Forecolor  
    Public gcolF変更 As System.Drawing.Color = Color.FromArgb(255, 130, 0)        'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Forecolor  
    Public gcolF削除 As System.Drawing.Color = Color.FromArgb(255, 0, 130)        'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Forecolor  
    Public gcolF印字 As System.Drawing.Color = Color.FromArgb(0, 130, 255)        'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Forecolor  
    Public gcolBフリー As System.Drawing.Color = Color.FromArgb(235, 235, 235)    'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Backcolor  
    Public gcolB新規 As System.Drawing.Color = Color.FromArgb(190, 255, 190)      'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Backcolor  
    Public gcolB変更 As System.Drawing.Color = Color.FromArgb(255, 255, 190)      'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Backcolor  
    Public gcolB削除 As System.Drawing.Color = Color.FromArgb(255, 190, 255)      'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Backcolor  
    Public gcolB印字 As System.Drawing.Color = Color.FromArgb(190, 255, 255)      'Name = "lblStatusMode lblF_New lblF_Update lblF_Delete"   Backcolor  
    Public gstrフリー処理 As String = ""
    Public gstr新規処理 As String = "[ 新規処理 ]"
    Public gstr変更処理 As String = "[ 変更処理 ]"
    Public gstr削除処理 As String = "[ 削除処理 ]"
    Public gstr印字処理 As String = "[ 印字処理 ]"

  
    '概要：初期設定情報の取得
    Public Function fncStartMain() As Boolean
        ' Returns False only when the common start fails, after showing a message; otherwise it
        ' returns True once every setting has been copied.
        Dim strMsg As String = ""

        '1.AP_PATH退避
        gstrAPL_PATH = Application.StartupPath()

        '2.共通クラスの初期化(初期設定情報クラス作成)
        gobjCommDB.mstrPATH = gstrAPL_PATH
        ' Both values are assigned before pfc共通開始 is called, so the common object already holds
        ' them when it starts.
        gobjCommDB.mstrPGMID = gstrPGMID

        ' On failure the method stops here, and none of the gintIni/gstrIni settings are filled.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            strMsg = "プログラム開始できませんでした。強制終了いたします。"
            MessageBox.Show(strMsg, "確認", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            Return False
        End If
        ' CInt, CLng and CBool raise an exception when a setting cannot be converted, so a
        ' malformed numeric setting ends this method with an error rather than a False result.
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintIni複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni合計検証 = CInt(gobjCommDB.Xml初期設定.Xml合計検証)
        gintIni複数実行 = CInt(gobjCommDB.Xml初期設定.Xml複数実行)
        gintIni履歴実行 = CInt(gobjCommDB.Xml初期設定.Xml履歴実行)
        gintIniMATE = CInt(gobjCommDB.Xml初期設定.XmlMATE)
        gintIni発仕分配 = CInt(gobjCommDB.Xml初期設定.Xml発仕分配)
        gintIni伝票変更Pass = CInt(gobjCommDB.Xml初期設定.Xml伝票変更Pass)
        gintIni伝票削除Pass = CInt(gobjCommDB.Xml初期設定.Xml伝票削除Pass)
        gintIni下代表示 = CInt(gobjCommDB.Xml初期設定.Xml下代表示)

        ' Reached only after every setting has been copied without a conversion error.
        Return True
    End Function

    ' 初期化
    Public Function fncInitDB() As String
        ' データベース未接続の場合は接続する
        If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then
            ' Returns an empty string on success and a message string otherwise, leaving display
            ' to the caller; the connection is opened only when it is Closed, and any other state
            ' is used as it stands.
            If gobjCommDB.pfcDBOpen = False Then
                Const C_MSG As String = "データベースに接続できませんでした。強制終了いたします。"
                Return C_MSG
            End If
        End If

        ' Every helper receives the same connection object, so all later lookups, including the
        ' system and name reads below, share one session.
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjSETMF.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxmf.mcnnMate = gobjCommDB.mcnnMate
        gobjSystem.mcnnMate = gobjCommDB.mcnnMate  'Ver3.05 追加
        gobjIDOTZ.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate          'Ver3.02 追加
        mobjDENP_Get.mcnnMate = gobjCommDB.mcnnMate

        ' The common object is shared the same way; the master-retrieval form and the
        ' slip-retrieval object take it through differently named members.
        gobjTanto.mobjcommDB = gobjCommDB
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjSYOHN.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjSETMF.mobjcommDB = gobjCommDB
        gobjTaxmf.mobjcommDB = gobjCommDB
        gobjSystem.mobjcommDB = gobjCommDB 'Ver3.05 追加
        gobjIDOTZ.mobjcommDB = gobjCommDB
        gFrmMs_Get.mobjCmn = gobjCommDB                    'Ver3.02 追加
        mobjDENP_Get.gobjCommDB = gobjCommDB

        ' pfcGetSysdate fills mintSYSDATE and mintSYSDATE_Time on the common object, and those two
        ' values are copied at once as the start time.
        Call gobjCommDB.pfcGetSysdate()     '起動日時の保存
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        ' システムマスター情報の取得
        Dim objSYSTM As clsSYSTM.mclsSYSTM = gobjSystem
        ' This message is returned only when the system-master read fails; the name-master reads
        ' below never make the method fail.
        Dim strMsg As String = "システムマスター情報の取得に失敗しました。強制終了します。"

        ' The system record is cleared and only the company key is set in element 0 before the
        ' read, and the results come back in that same element.
        objSYSTM.subシステム_Clear_All()
        With objSYSTM
            .mudtSYSTM(0).mintKAISYA = gintIni会社
            If .fncシステム_get Then
                gint端数処理 = .mudtSYSTM(0).mintHASU
                ' If the master's line count is 0 the default of 100 stays; a value of 150
                ' replaces it with 150.
                gintMAX伝票行 = 100
                If 0 < .mudtSYSTM(0).mintIDDENGYO Then
                    gintMAX伝票行 = .mudtSYSTM(0).mintIDDENGYO
                End If
            Else
                Return strMsg
            End If
        End With

        'データマスター情報の取得
        Dim clsNAME As clsSNAME.mclsSNAME
        clsNAME = New clsSNAME.mclsSNAME
        ' A fresh name-master object is built on each call and given the same connection and
        ' common object as the shared helpers.
        clsNAME.mcnnMate = gobjCommDB.mcnnMate                                                          'Ver2.4.4
        clsNAME.mobjcommDB = gobjCommDB
        With clsNAME
            '商品マスタ検索店舗ロック
            .mudtSNAME(0).mintKAISYA = gintIni会社
            ' Every name-master read uses MAIN 999 and a different SUB; each setting is reset to
            ' its default before its read and overwritten only when the row is found.
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40
            gintSyohnTenpoLock = 0
            If .fncその他名_get() = True Then
                ' VALUE1 is a Decimal assigned to an Integer, so VB rounds it to the nearest whole
                ' number, with halves going to the even number (2.5 gives 2).
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
            '2014/04/08
            gobjSYOHN.mintSyohnTenpoLock = gintSyohnTenpoLock

            '数量小数点桁数
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 34
            gbln数量小数桁 = False
            If .fncその他名_get() = True Then
                ' Any positive VALUE1, for example 2, turns decimal quantities on; 0 or a missing
                ' row leaves them off.
                If 0 < .mudtSNAME(0).mdecVALUE1 Then gbln数量小数桁 = True
            End If

            '原価・売価Round
            gintRound原価 = 0
            gintRound売価 = 0
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 303
            If .fncその他名_get() = True Then
                gintRound原価 = .mudtSNAME(0).mdecVALUE1
                gintRound売価 = .mudtSNAME(0).mdecVALUE2
            End If


            '伝票番号の有無
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 91
            gbln伝票番号入力 = False
            ' Slip-number input is enabled whenever SUB 91 exists, whatever values the row holds.
            If .fncその他名_get() = True Then gbln伝票番号入力 = True

            ' 日付の入力
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 68
            gintS_DateMode = 0
            If .fncその他名_get() = True Then gintS_DateMode = .mudtSNAME(0).mdecVALUE1

            ' 入出庫実績修正Mode
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 159
            gint出庫入庫Mode = 入出庫Mode.出庫処理Mode
            If .fncその他名_get() = True Then gint出庫入庫Mode = .mudtSNAME(0).mdecVALUE1

            '在庫連動
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 178
            gblnUseZAIKO = False
            ' And evaluates both sides, so VALUE1 is converted even when the read fails; stock
            ' linkage is on only when the row exists and VALUE1 converts to more than 0.
            If .fncその他名_get = True And CInt(.mudtSNAME(0).mdecVALUE1) > 0 Then
                gblnUseZAIKO = True
            End If

            '2015/01/31
            gintDispSort_03 = 0
            gintDispSort_07 = 0
            gintDispSort_06 = 0
            gintDispSort_05 = 0
            gintDispSort_08 = 0
            gintDispSort_09 = 0
            gintDispSort_14 = 0
            gintDispSort_22 = 0
            gintDispSort_23 = 0
            gintDispSort_1308 = 0
            gintDispSort_1306 = 0
            gintDispSort_1303 = 0
            gintDispSort_10 = 0
            gintDispSort_04 = 0

            '項目表示順序
            With clsNAME
                ' The inner With names the same object, so company and MAIN are set once and each
                ' following read only changes SUB.
                .mudtSNAME(0).mintKAISYA = gintIni会社
                .mudtSNAME(0).mintMAIN = 999

                .mudtSNAME(0).mlngSUB = 101
                If .fncその他名_get Then
                    gintDispSort_03 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 102
                If .fncその他名_get Then
                    gintDispSort_07 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 103
                If .fncその他名_get Then
                    gintDispSort_06 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 104
                If .fncその他名_get Then
                    gintDispSort_05 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 105
                If .fncその他名_get Then
                    gintDispSort_08 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 106
                If .fncその他名_get Then
                    gintDispSort_09 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 107
                If .fncその他名_get Then
                    gintDispSort_14 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 108
                If .fncその他名_get Then
                    gintDispSort_22 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 109
                If .fncその他名_get Then
                    gintDispSort_23 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 110
                If .fncその他名_get Then
                    gintDispSort_1308 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 111
                If .fncその他名_get Then
                    gintDispSort_1306 = .mudtSNAME(0).mdecVALUE1
                End If
                .mudtSNAME(0).mlngSUB = 112
                If .fncその他名_get Then
                    gintDispSort_1303 = .mudtSNAME(0).mdecVALUE1
                End If

                .mudtSNAME(0).mlngSUB = 113
                If .fncその他名_get Then
                    gintDispSort_10 = .mudtSNAME(0).mdecVALUE1
                End If

                .mudtSNAME(0).mlngSUB = 114
                If .fncその他名_get Then
                    gintDispSort_04 = .mudtSNAME(0).mdecVALUE1
                End If

            End With

            With gFrmMs_Get
                If CInt(Replace(.ProductVersion, ".", "")) >= 2000 Then
                    'マスター項目表示ｿｰﾄ設定
                    .intDispSort_03 = gintDispSort_03
                    .intDispSort_07 = gintDispSort_07
                    .intDispSort_06 = gintDispSort_06
                    .intDispSort_05 = gintDispSort_05
                    .intDispSort_08 = gintDispSort_08
                    .intDispSort_09 = gintDispSort_09
                    .intDispSort_14 = gintDispSort_14
                    .intDispSort_22 = gintDispSort_22
                    .intDispSort_23 = gintDispSort_23
                    .intDispSort_1308 = gintDispSort_1308
                    .intDispSort_1306 = gintDispSort_1306
                    .intDispSort_1303 = gintDispSort_1303
                    .intDispSort_10 = gintDispSort_10
                    .intDispSort_04 = gintDispSort_04
                End If
            End With
        End With

        ' An empty string tells the caller that start-up finished.
        Return ""  '正常終了
    End Function

    ''' <summary>
    ''' Returns an empty string when the set exists and every component is in the product master,
    ''' otherwise the message for the first problem found.
    ''' </summary>
    Public Function fncCheck_Bara(ByVal intTenpo As Integer, ByVal lngJAN As Long) As String
        Dim lngloop As Integer = 0
        Dim intMax As Integer

        ' セット商品マスター情報の取得
        With gobjSETMF
            .mintKaisya = gintIni会社
            .mintTenpo = intTenpo
            .mlngCd = lngJAN
            ' With store lock 1 the set master is searched under store 0, while the product check
            ' below still uses the given store.
            If gintSyohnTenpoLock = 1 Then
                .mintTenpo = 0
            End If
        End With

        ' fncGetAll returns the number of set components; 0 or less means the code has no
        ' components.
        intMax = gobjSETMF.fncGetAll()
        If intMax <= 0 Then Return "セットマスターにバラ商品の登録がありません。"
        ' The components are read from mudtSETMF starting at index 1, up to the returned count.
        For lngloop = 1 To intMax
            ' 商品マスター情報の取得
            With gobjSYOHN
                .mintKaisya = gintIni会社
                ' gobjSYOHN applies its own copy of the store lock, which fncInitDB set.
                .mintTenpo = intTenpo
                .mlngCd = gobjSETMF.mudtSETMF(lngloop).mlngJAN
            End With

            ' データの存在をCHECK
            If gobjSYOHN.fncSyohn_Check() = False Then
                Return "商品マスターに該当バラ商品の登録がありません。"
            End If
        Next
        Return ""
    End Function

End Module

' Commits, prints and sets up a slip (伝票) entry form. A new, change or delete run checks the
' detail sheet and header and may ask for confirmation. It then prepares set-item movement data,
' loads the shared gobjIDOTZ object with terminal, user, company and row bounds, and calls that
' object's insert, update or delete routine. Printing builds an Oracle outer-join query over IDOTZ
' and its name tables, fills the shared gdtbPrint table through gobjIDOTZ, renders rptMT0401 in
' landscape and shows it in frmViewMT0401; a separate routine moves the print flag. Setup
' deserializes the screen-definition XML into mXml画面定義, parses each key control's comma-separated
' settings into gudt項目Data, and configures the head panel, function keys and multi-row sheet.
Imports MT0401.cls共通処理
Imports MT0401.cls共通処理.CommonTool
Imports System.Xml           'XMLの読込/書込に必要
Imports System.Xml.Serialization 'XMLの読込/書込に必要
Imports System.IO           'XMLの読込に必要
Imports System.Text         'XMLの読込/書込に必要
Imports GrapeCity.Win.MultiRow  'マルチロウに必要
Imports GrapeCity.Win.ElTabelle
Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    '　機能：新規／変更／削除の実行処理
    '  引数：[IN ]enmMode.....処理モード
    '  戻値：Boolean型.....True/False(成功/失敗)
    '-------------------------------------------------------------------------------
    Private Function fnc実行処理(ByVal enmMode As modMT0401.処理Mode) As Boolean
        Dim blnReturn As Boolean
        Dim strMsg As String = ""
        Dim stHead As String = ""
        Dim dlgResult As System.Windows.Forms.DialogResult

        mblnDoubleAction = True

        'データチェック
        If mrsMEISAI.MaxMRows = 1 Then
            strMsg = "データが完全に入力されていません。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        ' Deletes skip the header key check, so a displayed slip can be removed without
        ' revalidating its header fields.
        If enmMode <> modMT0401.処理Mode.削除 Then
            If fncCheck_HeddaKeyValue() = False Then
                Return False
            End If
        End If

        ' AndAlso means the duplicate-slip count query runs only in new mode; a count above zero
        ' means the slip already exists.
        If enmMode = modMT0401.処理Mode.新規 AndAlso 0 < fncGetDenpCount(True) Then
            strMsg = "既にこの伝票はあります。 新規登録処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Confirmation is asked only when gblnIni実行chk is set. When it is off, stHead stays empty
        ' and the status text below reads only " 実行中・・・".
        If gblnIni実行chk Then
            Select Case enmMode
                Case modMT0401.処理Mode.新規
                    stHead = "　新規登録処理　"
                Case modMT0401.処理Mode.変更
                    stHead = "　変更登録処理　"
                Case modMT0401.処理Mode.削除
                    stHead = "　削除処理　"
            End Select
            strMsg = stHead & "を実行してもいよろしいですか？　"

            dlgResult = MessageBox.Show(strMsg, _
                              "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Answering No returns before the cursor or panel are touched, so there is nothing to
            ' restore.
            If dlgResult = System.Windows.Forms.DialogResult.No Then Return False
        End If

        '---マウスポインタを砂時計に
        Me.Cursor = Cursors.WaitCursor
        'ファンクションキー表示
        CntFP.mcntFPstrMsg = stHead & " 実行中・・・"
        ' Refresh repaints the panel at once, so the running message shows before the database
        ' work below blocks the UI thread.
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()
        'セット商品を更新実行するか確認
        If 0 > fncMake移動Data(genmMode) Then
            strMsg = "セット" & mXml画面定義.XmlSYOHN & "の該当バラ" & mXml画面定義.XmlSYOHN & "の登録がありません。 処理を中止します。"
            MessageBox.Show(strMsg, "確認", _
                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            '---マウスポインタをもとに戻す
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
            Me.Cursor = Cursors.Default
            Return False
        End If
        ' gobjIDOTZ is shared state, so every field its routines read is set right before the
        ' call. mintM_udt_Max is the last row index; for example, a sheet of 6 rows gives 5.
        ' txtTanto must hold numeric text, because CType to Long throws on anything else.
        With gobjIDOTZ
            .mintTNMTNO = gintIni端末
            .mlngTANTO = CType(txtTanto.Text, Long)
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            .mintM_udt_Max = mrsMEISAI.MaxMRows - 1
            .mintMB_udt_Max = .mudtMB.Length - 1
            .mintM_Read_Max = gintReadMax
        End With
        ' If enmMode matches none of the cases, blnReturn keeps its default False and the failure
        ' dialog below is shown.
        Select Case enmMode
            Case modMT0401.処理Mode.新規
                blnReturn = gobjIDOTZ.FncIdotz_Insert_Syori
                strMsg = "伝票番号 :    " & txtDenp.Text & " を新規登録しました。"

            Case modMT0401.処理Mode.変更
                blnReturn = gobjIDOTZ.FncIdotz_Update_Syori
                strMsg = "伝票番号 :    " & txtDenp.Text & " を変更登録しました。"

            Case modMT0401.処理Mode.削除
                blnReturn = gobjIDOTZ.FncIdotz_Delete_Syori
                strMsg = "伝票番号 :    " & txtDenp.Text & " を削除しました。"

        End Select
        ' Success is reported only in the function panel. Failure shows a dialog whose wording
        ' covers both registration and deletion, whatever the mode was.
        If blnReturn Then
            'ファンクションキー表示
            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
        Else
            strMsg = "伝票番号 : " & txtDenp.Text & " の登録(削除)に失敗しました。"
            MessageBox.Show(strMsg, "確認", _
                  MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            'ファンクションキー表示
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)
        End If

        '---マウスポインタをもとに戻す
        Me.Cursor = Cursors.Default

        Return blnReturn

    End Function
    '-------------------------------------------------------------------------------
    '　機能：項目データから１行データの作成
    '  引数：
    '  戻値：strReturn.....1行データ
    '-------------------------------------------------------------------------------
    Private Function fncMake1Line(ByVal udt項目Data As modMT0401.項目) As [String]
        Dim strWork As String

        ' Builds one comma-separated line of nine fields, the same order that sub各項目定義変換処理 reads.
        ' For example, intLevel 3 becomes "0003", intFocus 12 becomes "00012" and strNewSet "1"
        ' becomes seven spaces then "1". Values wider than the format keep all their digits, and
        ' negatives get a leading minus, as in "-0005".
        With udt項目Data
            strWork = .strName
            strWork &= "," & Format(.intLevel, "0000")
            strWork &= "," & Format(.intInit, "0000")
            strWork &= "," & Format(.intIndex, "0000")
            strWork &= "," & Format(.intTabStop, "0000")
            strWork &= "," & Format(.intFocus, "00000")
            strWork &= "," & .strNewSet.PadLeft(8)
            strWork &= "," & .strMemo1
            strWork &= "," & .strMemo2
        End With

        Return strWork
    End Function
    ''' <summary>
    ''' Returns True only when the preview form closes with DialogResult.Yes. An empty result, a
    ''' query failure or any other way of closing the preview gives False.
    ''' </summary>
    Private Function fncPrint(ByVal strSQL As String) As Boolean
        Dim intRet As Integer = -1
        Dim strMsg As String = ""
        Dim rsREPORT As rptMT0401

        '---マウスポインタを砂時計に
        Me.Cursor = Cursors.WaitCursor
        'ファンクションキー表示
        CntFP.mcntFPstrMsg = " 印刷データ収集中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()
        ' The progress bar is driven by two slots: slot 0 is set once to 100, and slot 1 steps
        ' from 0 to 30 after the query and to 100 after the report runs. Each step is followed by
        ' cntsubFP_Disp(6).
        CntFP.mcntFPintPbar(0) = 100
        CntFP.mcntFPintPbar(1) = 0
        'プリントテーブルをクリア
        If gdtbPrint Is Nothing Then
            gdtbPrint = New DataTable
        End If
        intRet = gobjIDOTZ.FncSQL_DataTable_EXEC(strSQL, gdtbPrint)
        CntFP.mcntFPintPbar(1) = 30
        CntFP.cntsubFP_Disp(6)
        ' A return of 0 means no rows and gets an information dialog. A negative return is a
        ' failure and returns silently. In both cases the collecting message stays in the panel.
        If intRet = 0 Then ' データなし

            strMsg = "印刷する伝票はありません。"
            MessageBox.Show(strMsg, "確認", _
                 MessageBoxButtons.OK, MessageBoxIcon.Information)
            '---マウスポインタをもとに戻す
            Me.Cursor = Cursors.Default
            Return False

        ElseIf intRet < 0 Then
            '---マウスポインタをもとに戻す
            Me.Cursor = Cursors.Default
            Return False
        End If

        'レポート作成
        rsREPORT = New rptMT0401

        rsREPORT.DataSource = gdtbPrint
        ' Landscape must be set before Run, because Run lays out the pages.
        rsREPORT.Document.Printer.Landscape = True
        '---画面にデータを設定する
        rsREPORT.Run()

        ' The default instance of frmViewMT0401 is reused, so its viewer holds the latest rendered
        ' document each time.
        frmViewMT0401.Viewer1.Document = rsREPORT.Document
        CntFP.mcntFPintPbar(1) = 100
        CntFP.cntsubFP_Disp(6)
        'マウスポインタをもとに戻す
        Me.Cursor = Cursors.Default
        '印刷プレビュー画面を表示する
        If frmViewMT0401.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            Return True
        End If

        Return False
    End Function
    Private Function fncMakePrintSQL(ByVal intKUBN As Integer) As String
        Dim strReturn As String = ""
        Dim intTenpoCD As Integer

        ' Filters on the shipping store typed in txtOutTenpo rather than on a loaded slip key.
        ' Together with DENPR = 1 and the current terminal, this selects every pending slip line
        ' of that store.
        intTenpoCD = fncCheck_CInt(txtOutTenpo.Text)

        strReturn &= " SELECT "
        strReturn &= "   NVL(A.TENPO    ,0 ) AS TENPO   "
        strReturn &= "  ,NVL(C.NM    ,' '  ) AS TENPO_NM "
        strReturn &= "  ,NVL(A.ATEN    ,0 ) AS ATEN   "
        strReturn &= "  ,NVL(D.NM    ,' '  ) AS ATEN_NM "
        strReturn &= "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strReturn &= "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strReturn &= "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strReturn &= "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strReturn &= "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strReturn &= "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strReturn &= "  ,NVL(B.NM     ,' ') AS JAN_NM    "
        strReturn &= "  ,NVL(F.NM     ,' ') AS BUMON_NM    "
        strReturn &= "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strReturn &= "  ,NVL(A.DKIN    ,0 ) AS DKIN   "
        strReturn &= "  ,NVL(A.UKIN    ,0 ) AS UKIN   "
        strReturn &= "  ,NVL(A.DKEI    ,0 ) AS DKEI   "
        strReturn &= "  ,NVL(A.UKEI    ,0 ) AS UKEI   "
        strReturn &= "  ,NVL(A.MEMO  ,' ' ) AS MEMO "
        ' FLG_NM is 0 for lines with JAN 0 and 1 otherwise, which the report can bind without
        ' evaluating JAN itself.
        strReturn &= "  ,DECODE(A.JAN, 0, 0, 1) AS FLG_NM "
        strReturn &= " FROM IDOTZ A, SYOHN B, TENPO C, TENPO D, TANTO E, BUMON F"
        strReturn &= " WHERE "
        strReturn &= "       A.KAISYA = " & gintIni会社
        strReturn &= "  AND A.KUBN   = " & intKUBN.ToString
        strReturn &= "  AND A.TENPO   = " & intTenpoCD.ToString
        strReturn &= "  AND A.DENPR = 1 "
        ' Rows count as live when DELDATE is 0 or 99999999; any other DELDATE is left out.
        strReturn &= "  AND (A.DELDATE = 0 OR A.DELDATE = 99999999)"
        strReturn &= "  AND A.BGYO = 0 "
        strReturn &= "  AND A.TNMTNO = " & gintIni端末.ToString
        strReturn &= "  AND A.KAISYA = B.KAISYA(+)"
        'セット商品
        If gintSyohnTenpoLock = 1 Then
            strReturn &= "  AND 0 = B.TENPO(+)"
        Else
            strReturn &= "  AND A.TENPO  = B.TENPO(+)"
        End If
        strReturn &= "  AND A.JAN    = B.CD(+)"
        strReturn &= "  AND A.KAISYA = C.KAISYA(+)"
        strReturn &= "  AND A.TENPO = C.CD(+)"
        strReturn &= "  AND A.KAISYA = D.KAISYA(+)"
        strReturn &= "  AND A.ATEN = D.CD(+)"
        strReturn &= "  AND A.KAISYA = E.KAISYA(+)"
        strReturn &= "  AND A.TANTO = E.CD(+)"
        strReturn &= "  AND A.KAISYA = F.KAISYA(+)"
        strReturn &= "  AND A.BUMON  = F.CD(+)"
        ' This order keeps each slip's lines together and in line order, grouped by shipping
        ' store, receiving store and date.
        strReturn &= " ORDER BY A.TENPO, A.ATEN, A.DDATE, A.DENP, A.GYO "

        Return strReturn
    End Function
    Private Function fncUpdatePrintFlg(ByVal intKUBN As Integer) As Boolean

        'ファンクションキー表示
        CntFP.mcntFPstrMsg = " 印刷済フラグ更新中・・・"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()
        ' In change or delete mode, mudtKey is left as the displayed slip's key. The new-mode
        ' branch overwrites only TENPO and SEQ.
        With gobjIDOTZ
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            .mintTNMTNO = gintIni端末
            If genmMode = 処理Mode.新規 Then     '新規は出荷店舗の印刷待ち全部、変更・削除は表示中の伝票
                .mudtKey.intTENPO = fncCheck_CInt(txtOutTenpo.Text)
                .mudtKey.intSEQ = 0
            End If
        End With
        ' The routine is always given the current division and the next one; for example, intKUBN
        ' 1 passes 1 and 2.
        Return gobjIDOTZ.FncIdotz_Update_DENPR(intKUBN, intKUBN + 1)
    End Function
    ''' <summary>
    ''' This selects the one slip held in gobjIDOTZ.mudtKey, so that key must be set before the
    ''' call. There is no DENPR or terminal filter. SYOHN is joined on store 0 when
    ''' gintSyohnTenpoLock is 1, else on the slip's own store.
    ''' </summary>
    Private Function fncMakeNowSQL(ByVal intKUBN As Integer) As String
        Dim strReturn As String = ""

        strReturn &= " SELECT "
        strReturn &= "   NVL(A.TENPO    ,0 ) AS TENPO   "
        strReturn &= "  ,NVL(C.NM    ,' '  ) AS TENPO_NM "
        strReturn &= "  ,NVL(A.ATEN    ,0 ) AS ATEN   "
        strReturn &= "  ,NVL(D.NM    ,' '  ) AS ATEN_NM "
        strReturn &= "  ,NVL(A.DDATE   ,0 ) AS DDATE  "
        strReturn &= "  ,NVL(A.DENP    ,0 ) AS DENP   "
        strReturn &= "  ,NVL(A.GYO     ,0 ) AS GYO    "
        strReturn &= "  ,NVL(A.TANTO   ,0 ) AS TANTO  "
        strReturn &= "  ,NVL(E.NM   ,' '  ) AS TANTO_NM "
        strReturn &= "  ,NVL(A.JAN     ,0 ) AS JAN    "
        strReturn &= "  ,NVL(B.NM     ,' ') AS JAN_NM    "
        strReturn &= "  ,NVL(F.NM     ,' ') AS BUMON_NM    "
        strReturn &= "  ,NVL(A.KOSU    ,0 ) AS KOSU   "
        strReturn &= "  ,NVL(A.DKIN    ,0 ) AS DKIN   "
        strReturn &= "  ,NVL(A.UKIN    ,0 ) AS UKIN   "
        strReturn &= "  ,NVL(A.DKEI    ,0 ) AS DKEI   "
        strReturn &= "  ,NVL(A.UKEI    ,0 ) AS UKEI   "
        strReturn &= "  ,NVL(A.MEMO  ,' ' ) AS MEMO "
        strReturn &= "  ,DECODE(A.JAN, 0, 0, 1) AS FLG_NM "
        strReturn &= " FROM IDOTZ A, SYOHN B, TENPO C, TENPO D, TANTO E, BUMON F"
        strReturn &= " WHERE "
        ' The column list and ORDER BY match fncMakePrintSQL exactly, so either query's result can
        ' be bound to the same rptMT0401 layout.
        strReturn &= "       A.KAISYA = " & gintIni会社
        strReturn &= "  AND A.KUBN   = " & intKUBN.ToString
        strReturn &= "  AND (A.DELDATE = 0 OR A.DELDATE = 99999999)"
        strReturn &= "  AND A.BGYO = 0 "

        With gobjIDOTZ
            ' All five key parts must match. Whatever values are in mudtKey at call time are
            ' concatenated into the SQL text.
            strReturn &= "  AND A.S_DATE   = " & .mudtKey.intS_DATE
            strReturn &= "  AND A.TENPO   = " & .mudtKey.intTENPO
            strReturn &= "  AND A.SEQ   = " & .mudtKey.intSEQ
            strReturn &= "  AND A.DDATE   = " & .mudtKey.intDDATE
            strReturn &= "  AND A.DENP   = " & .mudtKey.intDENP
        End With
        strReturn &= "  AND A.KAISYA = B.KAISYA(+)"
        If gintSyohnTenpoLock = 1 Then
            strReturn &= "  AND 0 = B.TENPO(+)"
        Else
            strReturn &= "  AND A.TENPO  = B.TENPO(+)"
        End If
        strReturn &= "  AND A.JAN    = B.CD(+)"
        strReturn &= "  AND A.KAISYA = C.KAISYA(+)"
        strReturn &= "  AND A.TENPO = C.CD(+)"
        strReturn &= "  AND A.KAISYA = D.KAISYA(+)"
        strReturn &= "  AND A.ATEN = D.CD(+)"
        strReturn &= "  AND A.KAISYA = E.KAISYA(+)"
        strReturn &= "  AND A.TANTO = E.CD(+)"
        strReturn &= "  AND A.KAISYA = F.KAISYA(+)"
        strReturn &= "  AND A.BUMON  = F.CD(+)"
        strReturn &= " ORDER BY A.TENPO, A.ATEN, A.DDATE, A.DENP, A.GYO "

        Return strReturn
    End Function
    '-------------------------------------------------------------------------------
    '　機能：初期設定処理
    '  引数：なし
    '  戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub subInit_HeadPanel()
        ' Slots 0 to 8 are filled as label and value pairs: title, name, version, then store,
        ' terminal and user. Each label comes from the screen-definition XML, so mXml画面定義 must
        ' already be loaded.
        With CntHP
            .mcntHP_Init()
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle
            .mcntHP_NAME(1) = gstrName
            .mcntHP_NAME(2) = gstrVER
            .mcntHP_NAME(3) = mXml画面定義.XmlTENPO & "番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = mXml画面定義.XmlTANTO & ":"
            .mcntHP_NAME(8) = glngIni担当者.ToString
        End With

        With Me
            .MaximizeBox = False    ' 最大化ボタンを非表示
            .MinimizeBox = False    ' 最小化ボタンを非表示
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen '中央画面表示
            .KeyPreview = True              '画面スクロール時 必須
            ' The window caption is "MT0401" plus the title with its spaces removed; for example,
            ' the title "移動 入力" gives "MT0401移動入力".
            .Text = "MT0401" & Replace(.CntHP.mcntHP_NAME(0), " ", "")
            .FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D

            .lblPrnTitle.BorderStyle = BorderStyle.None
            .lblPrinter.BorderStyle = BorderStyle.None
            .lbl処理区分.BorderStyle = BorderStyle.None
        End With

        ' Each key control is linked to its KeyCtrl value twice. The Tag lets a handler find the
        ' index from the control, and mctrlKey lets code reach the control from the index. Both
        ' must be updated together when a control is added.
        With Me
            .chkPrint.Tag = modMT0401.KeyCtrl.伝票印刷
            .txtOutTenpo.Tag = modMT0401.KeyCtrl.出荷店舗
            .txtInTenpo.Tag = modMT0401.KeyCtrl.入荷店舗
            .txtTanto.Tag = modMT0401.KeyCtrl.担当者
            .txtBiko.Tag = modMT0401.KeyCtrl.備考
            .txtSDate.Tag = modMT0401.KeyCtrl.処理日付
            .txtDDate.Tag = modMT0401.KeyCtrl.伝票日付
            .txtDenp.Tag = modMT0401.KeyCtrl.伝票番号

            mctrlKey(KeyCtrl.伝票印刷) = .chkPrint
            mctrlKey(KeyCtrl.出荷店舗) = .txtOutTenpo
            mctrlKey(KeyCtrl.入荷店舗) = .txtInTenpo
            mctrlKey(KeyCtrl.担当者) = .txtTanto
            mctrlKey(KeyCtrl.備考) = .txtBiko
            mctrlKey(KeyCtrl.処理日付) = .txtSDate
            mctrlKey(KeyCtrl.伝票日付) = .txtDDate
            mctrlKey(KeyCtrl.伝票番号) = .txtDenp
        End With

    End Sub
    '-------------------------------------------------------------------------------
    '　機能：フォームファンクション設定
    '  引数：なし
    '  戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)
        Dim intI As Integer

        With CntFP
            ' Slot 0 and the F終了, F担当, F印刷ｸﾘｱ and F設定 entries start enabled; every other key
            ' starts disabled and is switched on elsewhere.
            .mcntFP_Init()

            .mcntFPintF_FUNC(0) = True

            '/** Function1 **/
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black

            '/** Function3 **/
            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red

            '/** Function5 **/
            .mcntFPintF_FUNC(Fフリー) = False
            .mcntFPstrL_NAME(Fフリー) = "F5"
            .mcntFPstrB_NAME(Fフリー) = ""
            .mcntFPcolBColor(Fフリー) = gcolBフリー
            .mcntFPcolFColor(Fフリー) = gcolFフリー

            '/** Function6 **/
            .mcntFPintF_FUNC(F新規) = False
            .mcntFPstrL_NAME(F新規) = "F6"
            .mcntFPstrB_NAME(F新規) = "新規"
            .mcntFPcolBColor(F新規) = gcolB新規
            .mcntFPcolFColor(F新規) = gcolF新規

            '/** Function7 **/
            .mcntFPintF_FUNC(F変更) = False
            .mcntFPstrL_NAME(F変更) = "F7"
            .mcntFPstrB_NAME(F変更) = "変更"
            .mcntFPcolBColor(F変更) = gcolB変更
            .mcntFPcolFColor(F変更) = gcolF変更

            '/** Function8 **/
            .mcntFPintF_FUNC(F削除) = False
            .mcntFPstrL_NAME(F削除) = "F8"
            .mcntFPstrB_NAME(F削除) = "削除"
            .mcntFPcolBColor(F削除) = gcolB削除
            .mcntFPcolFColor(F削除) = gcolF削除

            '/** Function9 **/
            .mcntFPintF_FUNC(F印刷) = False
            .mcntFPstrL_NAME(F印刷) = "F9"
            .mcntFPstrB_NAME(F印刷) = "印刷"
            .mcntFPcolBColor(F印刷) = gcolB印字
            .mcntFPcolFColor(F印刷) = gcolF印字

            '/** Function11 **/
            .mcntFPintF_FUNC(F検索) = False
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray
            .mcntFPcolFColor(F検索) = Color.Black

            '/** Function12 **/
            .mcntFPintF_FUNC(F実行) = False
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = Color.WhiteSmoke
            .mcntFPcolFColor(F実行) = Color.DarkGreen

            '/** Function13 **/
            .mcntFPintF_FUNC(F担当) = True
            ' F担当, F印刷ｸﾘｱ and F設定 reuse the labels F1, F3 and F5 with a trailing space, which
            ' keeps their label strings distinct from the first set.
            .mcntFPstrL_NAME(F担当) = "F1 "
            .mcntFPstrB_NAME(F担当) = mXml画面定義.XmlTANTO
            .mcntFPcolBColor(F担当) = Color.LightGray
            .mcntFPcolFColor(F担当) = Color.Black

            '/** Function15 **/
            .mcntFPintF_FUNC(F印刷ｸﾘｱ) = True
            .mcntFPstrL_NAME(F印刷ｸﾘｱ) = "F3 "
            .mcntFPstrB_NAME(F印刷ｸﾘｱ) = "印刷ｸﾘｱ"
            .mcntFPcolBColor(F印刷ｸﾘｱ) = Color.LightPink
            .mcntFPcolFColor(F印刷ｸﾘｱ) = Color.Red

            '/** Function17 **/
            .mcntFPintF_FUNC(F設定) = True
            .mcntFPstrL_NAME(F設定) = "F5 "
            .mcntFPstrB_NAME(F設定) = "設定"
            .mcntFPcolBColor(F設定) = Color.LightGray
            .mcntFPcolFColor(F設定) = Color.Black

            ' Copies flags 1 through C_MAX_Fkey into the caller's array, which must be sized to at
            ' least C_MAX_Fkey. Slot 0 is not copied.
            For intI = 1 To C_MAX_Fkey
                blnFkeyUse(intI) = .mcntFPintF_FUNC(intI)
            Next
        End With
    End Sub
    '-------------------------------------------------------------------------------
    '　機能：マルチロウシートのプロパティを初期化します。
    '  引数：
    '  戻値：
    '  備考：
    '-------------------------------------------------------------------------------
    Private Sub subSet_MrsPropaty()
        With Me.mrsMEISAI

            '交互色設定
            Dim vobjColor(1) As Color            ' 交互色定義用配列
            vobjColor(0) = Color.White      ' 偶数行
            vobjColor(1) = Color.FromArgb(192, 255, 255)    ' 奇数行（水色）
            .AlternateMRowColor = True
            .MRowColorPattern = vobjColor

            'Enterキーの設定
            Dim vobjKeyAction(0) As GrapeCity.Win.ElTabelle.MKeyAction
            ' Enter moves to the next column instead of starting a new line, which suits the
            ' numeric entry in the sheet.
            vobjKeyAction(0) = GrapeCity.Win.ElTabelle.MKeyAction.NextColumn
            .Shortcuts.Add(Keys.Enter, vobjKeyAction)

            '予備動作の呼び出し防止
            Dim vintKeyCode(0) As Integer   ' キーコード格納配列
            ' Binding F4 to a code of -1 takes the key away from the sheet's built-in action, as
            ' the comment above says.
            vintKeyCode(0) = -1
            .Shortcuts.Add(Keys.F4, vintKeyCode)

            '選択モードは非表示
            .KeepHighlighted = False
            '編集タイプは数値タイプ
            .EditType = GrapeCity.Win.ElTabelle.EditType.Numeric
            '行を１回クリックした時点で値を選択
            .HighlightEditText = True

            '左右の矢印キーのガイドフラグ
            .ExitOnArrows = True

            '動的行追加の利用不可
            .AllowUserToAddMRows = False

            '合計非表示
            If gintIni下代表示 = 0 Then
                Dim objTemplate As GrapeCity.Win.ElTabelle.Template
                objTemplate = .Template
                With objTemplate
                    .Cells(4, 1).CanActivate = False   '始末数を非表示
                    .Cells(4, 1).Text = ""
                    .Cells(5, 1).Text = ""
                End With
                .Template = objTemplate
                .ColumnHeaders(4, 1).Value = ""
                .ColumnHeaders(5, 1).Value = ""
                lblDKEI.Visible = False
                lblTDkei.Visible = False
            End If
            ' Builds pixel positions from the row header and column widths. For example, with a
            ' row header of 40 and column widths of 100, 60, 50 and 70, this gives X1_JAN 40,
            ' X2_JAN 140, X1_BUMON 140+60+50+70 = 320, and X2_BUMON 320+70 = 390.
            Me.mintPosX1_mrsJAN = .RowHeaders.GetColumnWidth(0)
            Me.mintPosX2_mrsJAN = Me.mintPosX1_mrsJAN + .ColumnHeaders(0, 0).Size.Width
            Me.mintPosX1_mrsBUMON = Me.mintPosX2_mrsJAN + .ColumnHeaders(1, 0).Size.Width
            Me.mintPosX1_mrsBUMON = Me.mintPosX1_mrsBUMON + .ColumnHeaders(2, 0).Size.Width
            Me.mintPosX1_mrsBUMON = Me.mintPosX1_mrsBUMON + .ColumnHeaders(3, 0).Size.Width
            Me.mintPosX2_mrsBUMON = Me.mintPosX1_mrsBUMON + .ColumnHeaders(3, 0).Size.Width
        End With

    End Sub
    '-------------------------------------------------------------------------------
    '　機能：XMLファイル読込
    '  引数：なし
    '  戻値：なし
    '-------------------------------------------------------------------------------
    Private Sub subXml_画面定義_Read()
        ' The file is read with Encoding.Default, the system's ANSI code page in .NET Framework.
        Dim AppPath As String = gstrAPL_PATH & C_FILE_MyXML

        'XmlSerializerオブジェクトを作成
        Dim serializer As New XmlSerializer(GetType(XmlData))
        'ファイルを開く
        Dim sr As New StreamReader(AppPath, Encoding.Default)
        ' The order matters: conversion needs mXml画面定義 to be set, and the screen item setup runs
        ' after conversion. Any exception from deserializing, parsing or setup lands in the Catch
        ' below, which ends the whole process with End after the dialog.
        Try
            'XMLファイルから読み込み、逆シリアル化する
            Me.mXml画面定義 = CType(serializer.Deserialize(sr), XmlData)

            '----------------------------------------------
            '閉じる
            sr.Close()

            '-------------------------------------------------------------------------------
            subXml_to_項目Data()
            sub画面項目セット処理()
        Catch ex As Exception
            'ファイルを閉じる
            sr.Close()
            Dim strERR_Messe As String
            strERR_Messe = "運用設定情報の取得エラー" & vbCrLf & "プログラムを終了します"
            MessageBox.Show(strERR_Messe, "確認", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End Try

    End Sub
    Private Sub subXml_to_項目Data()

        ' Entries 0 and 1 take only a name: the title and the printer. Each key control's entry is
        ' filled from a nine-field comma-separated setting string.
        gudt項目Data(0).strName = mXml画面定義.XmlTitle
        gudt項目Data(1).strName = mXml画面定義.XmlMyPrinter
        Dim strData() As String

        strData = Split(mXml画面定義.Xml伝票印刷, ",")
        sub各項目定義変換処理(strData, KeyCtrl.伝票印刷)
        strData = Split(mXml画面定義.Xml出荷店舗, ",")
        sub各項目定義変換処理(strData, KeyCtrl.出荷店舗)
        strData = Split(mXml画面定義.Xml入荷店舗, ",")
        sub各項目定義変換処理(strData, KeyCtrl.入荷店舗)
        strData = Split(mXml画面定義.Xml担当者, ",")
        sub各項目定義変換処理(strData, KeyCtrl.担当者)
        strData = Split(mXml画面定義.Xml備考, ",")
        sub各項目定義変換処理(strData, KeyCtrl.備考)
        strData = Split(mXml画面定義.Xml処理日付, ",")
        sub各項目定義変換処理(strData, KeyCtrl.処理日付)
        strData = Split(mXml画面定義.Xml伝票日付, ",")
        sub各項目定義変換処理(strData, KeyCtrl.伝票日付)
        strData = Split(mXml画面定義.Xml伝票番号, ",")
        sub各項目定義変換処理(strData, KeyCtrl.伝票番号)

    End Sub
    ''' <summary>
    ''' Expects at least nine fields. Fewer fields raise an index exception, and non-numeric text in
    ''' fields 1 to 5 makes CInt throw. Both propagate to the Catch in subXml_画面定義_Read, which ends
    ''' the program.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt項目Data(intI)
            .strName = strData(0)
            .intLevel = CInt(strData(1))
            .intInit = CInt(strData(2))
            .intIndex = CInt(strData(3))
            .intTabStop = CInt(strData(4))
            .intFocus = CInt(strData(5))
            ' strNewSet and strMemo1 are trimmed on both sides, but strMemo2 loses only trailing
            ' spaces. For example, "       1" from fncMake1Line reads back as "1".
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim.TrimEnd
            .strMemo2 = strData(8).TrimEnd
        End With
    End Sub

End Class

' Loads one stock-movement slip, shows it in the detail grid mrsMEISAI, and builds the movement
' record to write back, expanding set products into component rows. fncGet_1伝票 fills the key of
' gobjIDOTZ from the text boxes through fncGetDenpCount, requires exactly one match, then reads
' the sequence and the data. sub表示_1伝票 copies the rows into the shared array gudtMeisai, shows the
' header, calls subDisp_MrsGrid and subTotal_Mrs, and locks the key fields. gudtMeisai is used
' 1-based, so grid row intMR pairs with gudtMeisai(intMR + 1). The grid keeps one trailing blank
' input row, so row loops stop at MaxMRows - 2. Product lookups all reuse gobjSYOHN.mudtSYOHN(0),
' so each lookup overwrites the previous result.
Option Explicit On

Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

    '------------------------------
    '   Xmlデータクラス
    '------------------------------
    Public Structure XmlData
        Public Xml名称 As String
        Public XmlTitle As String
        Public XmlMyPrinter As String

        Public Xml伝票印刷 As String
        Public Xml出荷店舗 As String
        Public Xml入荷店舗 As String
        Public Xml担当者 As String
        Public Xml備考 As String
        Public Xml処理日付 As String
        Public Xml伝票日付 As String
        Public Xml伝票番号 As String
        ''' <summary>
        ''' fnc検索ByMasterGet reads XmlTENPO, XmlBUMON and XmlSIIRE from mXml画面定義 and adds a colon to
        ''' make the condition caption of the master search dialog.
        ''' </summary>
        Public XmlTENPO As String       '店舗
        Public XmlBUMON As String       '部門
        Public XmlSIIRE As String       '仕入先
        Public XmlSYOHN As String       '商品
        Public XmlTANTO As String       '担当
    End Structure
    '------------------------------------------------------------------------------------------------------------------
    '   メンバー変数定義
    '------------------------------------------------------------------------------------------------------------------

#Region "予約"
    ''' <summary>
    ''' MrsGridデータ表示 ( gudtHeaderの値を表示 )
    ''' </summary>
    ''' <param name="udtkey">表示する行№</param>
    ''' <remarks></remarks>
#End Region

    ''' <summary>
    ''' Copies gudtMeisai rows 1..intReadMax into grid rows 0..intReadMax-1 and looks up product
    ''' names with the company and store from udtkey. It also records starting prices and old values
    ''' that later change handling compares against. For example, intReadMax 3 gives MaxMRows 4:
    ''' grid rows 0 to 2 are filled and row 3 stays blank, headed "*".
    ''' </summary>
    Private Sub subDisp_MrsGrid(ByVal udtkey As clsIDOT.ClsIDOT.Data_Key, ByVal intReadMax As Integer)


        Dim blnAns As Boolean               '存在フラグ

        ' Shrinks the product lookup buffer to a single element, because every lookup in the loop
        ' reuses index 0.
        ReDim gobjSYOHN.mudtSYOHN(0)
        With mrsMEISAI
            ' The extra row is the blank input row at the end of the grid.
            .MaxMRows = intReadMax + 1

            For intRow As Integer = 1 To intReadMax
                Dim intMR As Integer = intRow - 1
                ' Renumbers intLine to the 1-based array position, so it always equals grid row +
                ' 1 after loading.
                gudtMeisai(intRow).intLine = intRow

                .Item(intMR, "JAN").Value = gudtMeisai(intRow).lngJAN
                .Item(intMR, "BUMON").Value = gudtMeisai(intRow).intBUMON           '01.04.06 追加
                .Item(intMR, "KOSU").Value = gudtMeisai(intRow).decKOSU
                .Item(intMR, "UKIN").Value = gudtMeisai(intRow).decUKIN
                .Item(intMR, "UKEI").Value = gudtMeisai(intRow).decUKEI

                '部門名を取得
                .Item(intMR, "BUMON_NM").Value = fncGetNM_MyTable(gdtbBUMON, gudtMeisai(intRow).intBUMON)

                ' A JAN of 0 or less marks a department-only line: it shows gstrMsg部門扱い and leaves
                ' the BUMON cell editable, while JAN lines lock BUMON.
                If 0 < gudtMeisai(intRow).lngJAN Then
                    gobjSYOHN.mudtSYOHN(0).mintKAISYA = udtkey.intKAISYA
                    gobjSYOHN.mudtSYOHN(0).mintTENPO = udtkey.intTENPO
                    gobjSYOHN.mudtSYOHN(0).mlngCD = gudtMeisai(intRow).lngJAN
                    blnAns = gobjSYOHN.fnc商品_get()

                    ' A product that is found but has a nonzero deletion date is shown the same
                    ' way as one that is not registered.
                    If blnAns = True AndAlso gobjSYOHN.mudtSYOHN(0).mintDELDATE = 0 Then
                        .Item(intMR, "JAN_NM").Value = gobjSYOHN.mudtSYOHN(0).mstrNM
                        If gblnUseZAIKO = True Then
                            ' The stock column is filled only when gblnUseZAIKO is set; otherwise
                            ' the ZAIKO cell is not touched.
                            .Item(intMR, "ZAIKO").Value = gobjSYOHN.mudtSYOHN(0).mdecZKOSU.ToString("###,##0")
                        End If
                    Else
                        .Item(intMR, "JAN_NM").Value = gstrMsg商品未登録
                    End If
                    .Item(intMR, "BUMON").CanActivate = False
                Else
                    .Item(intMR, "JAN_NM").Value = gstrMsg部門扱い
                End If

                ' Cost cells are filled only when gintIni下代表示 is positive. With 0 or less, DKIN
                ' and DKEI stay as they were.
                If 0 < gintIni下代表示 Then
                    .Item(intMR, "DKIN").Value = gudtMeisai(intRow).decDKIN
                    .Item(intMR, "DKEI").Value = gudtMeisai(intRow).decDKEI
                End If

                ' The marker value 99999999 in intERR colours the row orange. The same value makes
                ' fncMake移動Data and fncAdd移動バラ skip the receiving-side registration check.
                If gudtMeisai(intRow).intERR = 99999999 Then
                    .MRows(intMR).BackColor = Color.Orange
                End If

                '初期値を記憶
                gudtIniValue(intRow).decDKIN = gudtMeisai(intRow).decDKIN
                ' Records the prices as loaded, one entry per row, in gudtIniValue, which
                ' sub表示_1伝票 sizes to match gudtMeisai.
                gudtIniValue(intRow).decDKINS = gudtMeisai(intRow).decDKINS
                gudtIniValue(intRow).decUKIN = gudtMeisai(intRow).decUKIN
                gudtIniValue(intRow).decUKINS = gudtMeisai(intRow).decUKINS

                ' The _Old fields keep the loaded JAN, quantity and totals. Note that decZKOSU_Old
                ' receives the row quantity decKOSU.
                gudtMeisai(intRow).lngJan_Old = gudtMeisai(intRow).lngJAN       '変更時使用の為、状態を記憶
                gudtMeisai(intRow).decZKOSU_Old = gudtMeisai(intRow).decKOSU    '変更時使用の為、状態を記憶
                gudtMeisai(intRow).decZDKEI_Old = gudtMeisai(intRow).decDKEI    '変更時使用の為、状態を記憶 ADD 2015.04.17
                gudtMeisai(intRow).decZUKEI_Old = gudtMeisai(intRow).decUKEI    '変更時使用の為、状態を記憶 ADD 2015.04.17
            Next intRow
            ' Marks the header of the last grid row, the blank input row, with "*".
            .RowHeaders(.MaxMRows - 1, 0, 0).Caption = "*"
        End With

    End Sub
#Region "予約"
    ''' <summary>
    ''' 合計項目の計算表示
    ''' </summary>
    ''' <remarks></remarks>
    '''
#End Region

    ''' <summary>
    ''' Sums every grid row except the trailing blank one and skips rows whose intchkDelete is
    ''' nonzero. For example, quantities 2 and 3 with the second row deleted give a total of 2. Only
    ''' the quantity, cost and retail totals are written to labels.
    ''' </summary>
    Private Sub subTotal_Mrs()

        Dim decTkosu As Decimal = 0
        Dim decTDkei As Decimal = 0   '計
        Dim decTDKEIS As Decimal = 0   '計
        Dim decTUkei As Decimal = 0   '計
        Dim decTUkeis As Decimal = 0   '計

        For intMR As Integer = 0 To mrsMEISAI.MaxMRows - 2
            Dim intRow As Integer = intMR + 1
            If gudtMeisai(intRow).intchkDelete = 0 Then
                decTkosu = decTkosu + gudtMeisai(intRow).decKOSU
                decTDkei = decTDkei + gudtMeisai(intRow).decDKEI
                decTDKEIS = decTDKEIS + gudtMeisai(intRow).decDKEIS
                decTUkei = decTUkei + gudtMeisai(intRow).decUKEI
                decTUkeis = decTUkeis + gudtMeisai(intRow).decUKEIS
            End If
        Next

        With Me
            ' With gbln数量小数桁 set, the quantity keeps two decimals, so 1234.5 shows as "1,234.50".
            ' Otherwise it shows as a whole number.
            If gbln数量小数桁 = True Then
                .lblTkosu.Text = Format(decTkosu, "##,###,###,##0.00")
            Else
                .lblTkosu.Text = Format(decTkosu, "##,###,###,##0")
            End If

            ' The cost and retail totals are always shown without decimals.
            .lblTDkei.Text = Format(decTDkei, "##,###,###,##0")   '計
            .lblTUkei.Text = Format(decTUkei, "##,###,###,##0")   '計
        End With

    End Sub

    ''' <summary>
    ''' 移動データを作成
    ''' </summary>
    ''' <param name="enmMode">処理モード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function fncMake移動Data(ByVal enmMode As 処理Mode) As Integer

        ' Fills the key of gobjIDOTZ from the text boxes, with intKUBN fixed at 1. It then
        ' prepares each non-deleted row and expands set rows into lstUnitDataList through
        ' fncAdd移動バラ. Finally it hands both arrays to gobjIDOTZ. The return value is 0 if no set
        ' row was expanded; otherwise it is the last fncAdd移動バラ result, and a negative value ends
        ' the row loop early.
        Dim intRtn As Integer = 0
        Dim intRow As Integer = 0
        Dim intMR As Integer = 0

        Dim lstUnitDataList As New List(Of clsIDOT.ClsIDOT.Data_M)  'レコードの追加行数
        Dim intDENPR As Integer = 0                         '伝票印刷フラグ

        ' The print flag is applied to every row that the loop reaches, including deleted ones,
        ' because the assignment sits outside the deletion check.
        If Me.chkPrint.Checked = True Then intDENPR = 1


        With gobjIDOTZ
            .mudtKey.intKAISYA = gintIni会社
            .mudtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)
            .mudtKey.intTENPO = fncCheck_CInt(txtOutTenpo.Text)
            .mudtKey.intKUBN = 1
            .mudtKey.intATEN = fncCheck_CInt(txtInTenpo.Text)
            .mudtKey.intDDATE = fncCheck_CInt(txtDDate.Text)
            .mudtKey.intDENP = fncCheck_CInt(txtDenp.Text)

            '01.04.06 追加 先頭の行にのみ値を設定--------------
            gudtMeisai(1).strMEMO = txtBiko.Text.TrimEnd
            '-----------------------------------------------------------

            For intMR = 0 To mrsMEISAI.MaxMRows - 2
                intRow = intMR + 1
                If gudtMeisai(intRow).intchkDelete = 0 Then
                    ' The name-related fields that this screen does not use get a single space.
                    ' The name itself is taken from the grid's JAN_NM text.
                    gudtMeisai(intRow).strHINBAN = " "
                    gudtMeisai(intRow).strNAME = mrsMEISAI.Item(intMR, "JAN_NM").Text
                    gudtMeisai(intRow).strCOLONAME = " "
                    gudtMeisai(intRow).strSIZENAME = " "

                    gudtMeisai(intRow).intJAN_Out_Flag = 0
                    gudtMeisai(intRow).intJAN_In_Flag = 0

                    ' Rows marked with intERR 99999999 skip the lookup and keep intJAN_In_Flag 0.
                    If gudtMeisai(intRow).intERR <> 99999999 Then
                        gobjSYOHN.mudtSYOHN = New clsSYOHN.mclsSYOHN.Data(0) {}
                        gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                        ' The product is looked up at the receiving store, so the flag records
                        ' whether that store knows the product.
                        gobjSYOHN.mudtSYOHN(0).mintTENPO = txtInTenpo.Text                                        '未登録扱いは強制入荷不可
                        gobjSYOHN.mudtSYOHN(0).mlngCD = gudtMeisai(intRow).lngJAN

                        If gobjSYOHN.fnc商品_get = False OrElse gobjSYOHN.mudtSYOHN(0).mintDELDATE <> 0 Then      '一度でも登録ならOK
                            ' Only the first occurrence of an unregistered JAN gets flag 2,
                            ' because fncCheckSameJAN looks only at earlier, non-deleted rows. For
                            ' example, the same JAN on rows 1 and 3 gives row 1 flag 2 and row 3
                            ' flag 0.
                            If fncCheckSameJAN(gudtMeisai(intRow).lngJAN, intMR) = False Then                       'すでに行内に同一JANがなければ
                                gudtMeisai(intRow).intJAN_In_Flag = 2                                               '入荷側　未登録とする
                            End If
                        End If
                    End If

                    ' Only set products (intMKUBN 1) with a nonzero quantity are expanded into
                    ' component rows.
                    If gudtMeisai(intRow).intMKUBN = 1 And gudtMeisai(intRow).decKOSU <> 0 Then
                        intRtn = fncAdd移動バラ(gudtMeisai(intRow), lstUnitDataList)

                        ' On a negative result the loop stops before the print-flag assignment, so
                        ' the failing row and every row after it keep their previous intDENPR.
                        If intRtn < 0 Then Exit For
                    End If
                End If

                gudtMeisai(intRow).intDENPR = intDENPR
            Next intMR
        End With

        '主データ情報の設定
        ReDim gobjIDOTZ.mudtM(gudtMeisai.Length)                    '明細
        ' The array is sized Count + 1 and the copy starts at index 1, leaving index 0 empty so
        ' that mudtMB is 1-based like mudtM.
        ReDim gobjIDOTZ.mudtMB(lstUnitDataList.Count)               'バラ時データ

        '配列にコピー
        gobjIDOTZ.mudtM = gudtMeisai
        ' If the list is empty, mudtMB holds only its unused index 0.
        lstUnitDataList.CopyTo(gobjIDOTZ.mudtMB, 1)

        ' The caller decides what a negative value means; by this point the arrays have already
        ' been handed to gobjIDOTZ.
        Return intRtn

    End Function


    ''' <summary>
    ''' 移動データをバラす
    ''' </summary>
    ''' <param name="udtM">移動データ行情報</param>
    ''' <param name="lstBara">移動データ行情報リスト（追加後の）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function fncAdd移動バラ(ByVal udtM As clsIDOT.ClsIDOT.Data_M, ByRef lstBara As List(Of clsIDOT.ClsIDOT.Data_M)) As Integer

        ' Reads the set master for the parent JAN at the outgoing store, or at store 0 when
        ' gintSyohnTenpoLock is 1. It builds one row per component, numbered 1..count, and appends
        ' it to lstBara. The return value is the component count, 0 or less when the set master
        ' returns no data, or -1 when a component product cannot be read.
        Dim blnRtn As Boolean
        Dim intRow As Integer = 0
        Dim new_udtM As clsIDOT.ClsIDOT.Data_M = Nothing
        Dim intOut_Tor_Flg As Integer
        Dim intIn_Tor_Flg As Integer
        Dim intRtn As Integer

        '出荷セットマスタの情報取得
        With gobjSETMF                      '20040610
            .mintKaisya = gintIni会社
            .mintTenpo = fncCheck_CInt(txtOutTenpo.Text)
            .mlngCd = udtM.lngJAN

            ' When gintSyohnTenpoLock is 1, the set master is read with store 0 instead of the
            ' outgoing store.
            If gintSyohnTenpoLock = 1 Then                                          '商品マスタのみ出荷店は強制店舗
                .mintTenpo = 0
            End If
        End With

        intRtn = gobjSETMF.fncGetAll

        ' A result of 0 or less is returned as is; for 0 the caller simply moves on to the next
        ' row with nothing added.
        If intRtn <= 0 Then Return intRtn   '該当するデータなし

        For intRow = 1 To intRtn
            intOut_Tor_Flg = 0
            intIn_Tor_Flg = 0

            If udtM.intERR <> 99999999 Then
                ' Clears the product buffer before each lookup, so that index 0 holds only this
                ' component's data.
                gobjSYOHN.sub商品_Clear_All()
                gobjSYOHN.mudtSYOHN(0).mintKAISYA = gintIni会社
                gobjSYOHN.mudtSYOHN(0).mintTENPO = txtInTenpo.Text                                          '未登録扱いは強制入荷不可
                gobjSYOHN.mudtSYOHN(0).mlngCD = gobjSETMF.mudtSETMF(intRow).mlngJAN


                If gobjSYOHN.fnc商品_get = False OrElse gobjSYOHN.mudtSYOHN(0).mintDELDATE <> 0 Then        '一度でも登録ならOK
                    ' lstBara collects components from every set row of the slip, so each JAN gets
                    ' flag 2 only once across all sets.
                    If fncCheckSameJAN_Bara(gobjSYOHN.mudtSYOHN(0).mlngCD, lstBara) = False Then            'すでにリストに同一JANがなければ
                        intIn_Tor_Flg = 2                                                       'バラ時の入荷側　未登録とする
                    End If
                End If
            End If

            '商品マスタの情報取得
            gobjSYOHN.sub商品_Clear_All()                                                           'MAKE無しで商品データ取得
            ' This second lookup at the outgoing store overwrites the receiving-store result,
            ' which survives only in intIn_Tor_Flg.
            With gobjSYOHN.mudtSYOHN(0)
                .mintKAISYA = gintIni会社
                .mintTENPO = fncCheck_CInt(txtOutTenpo.Text)
                .mlngCD = gobjSETMF.mudtSETMF(intRow).mlngJAN
            End With

            blnRtn = gobjSYOHN.fnc商品_get()

            If blnRtn = True Then
                '商品データより明細構造体に編集
                With new_udtM
                    .intLine = udtM.intLine                         '明細行位置を設定
                    .intMKUBN = gobjSYOHN.mudtSYOHN(0).mintSETKUB    'MAKE区分 '20040622
                    .intBGYO = gobjSETMF.mudtSETMF(intRow).mintGYO     '行№
                    .lngTANTO = udtM.lngTANTO                       '担当者
                    .intSIIRE = gobjSYOHN.mudtSYOHN(0).mintSIIRE
                    .intMAKER = gobjSYOHN.mudtSYOHN(0).mintMAKER
                    .intBUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                    .intABUMON = gobjSYOHN.mudtSYOHN(0).mintBUMON
                    .lngJAN = gobjSETMF.mudtSETMF(intRow).mlngJAN
                    .intITAK = gobjSYOHN.mudtSYOHN(0).mintITAK
                    .intTAXKUBN = gobjSYOHN.mudtSYOHN(0).mintSIRTAX
                    ' The component quantity is its unit quantity in the set times the parent
                    ' quantity. For example, 2 per set × 3 sets gives 6, and a DKIN of 150 then
                    ' gives a DKEI of 900.
                    .decKOSU = gobjSETMF.mudtSETMF(intRow).mdecKOSU * udtM.decKOSU  '原単位*数量          '20040702
                    .decDKIN = gobjSETMF.mudtSETMF(intRow).mdecDKIN                                         '下代
                    .decDKINS = gobjSETMF.mudtSETMF(intRow).mdecDKINS                                       '下代総額
                    .decUKIN = gobjSETMF.mudtSETMF(intRow).mdecUKIN                                         '上代
                    .decUKINS = gobjSETMF.mudtSETMF(intRow).mdecUKINS                                       '上代総額
                    ' All four totals are rounded to 0 decimals: cost values use the gintRound原価
                    ' mode and retail values the gintRound売価 mode.
                    .decDKEI = fncRound(.decKOSU * .decDKIN, 0, gintRound原価)                              '下代計
                    .decDKEIS = fncRound(.decKOSU * .decDKINS, 0, gintRound原価)                            '下代計総額
                    .decUKEI = fncRound(.decKOSU * .decUKIN, 0, gintRound売価)                              '上代計
                    .decUKEIS = fncRound(.decKOSU * .decUKINS, 0, gintRound売価)                            '上代計総額
                    .intFRKUBN = 0                                  '訂正額
                    .intSKUBN = 0                                   '消費税KUBN
                    .strMEMO = " "
                    .intZKOSIN = 0                                  '在庫更新FLG
                    .intchkDelete = 0

                    '01.04.06 追加 無名項目に値を設定--------------
                    .strHINBAN = " "
                    .strNAME = gobjSYOHN.mudtSYOHN(0).mstrNM
                    .strCOLONAME = " "
                    .strSIZENAME = " "

                    .intJAN_Out_Flag = intOut_Tor_Flg
                    .intJAN_In_Flag = intIn_Tor_Flg

                    'データエリアに設定
                    lstBara.Add(new_udtM)
                    '-----------------------------------------------------------
                End With
            Else
                ' A component that cannot be read ends the loop with -1. Components already added
                ' stay in lstBara.
                intRtn = -1
                Exit For
            End If
        Next intRow

        Return intRtn

    End Function
    '------------------------------------------------------------------------------------------------------------------
    '   一覧内にすでに指定JANが含まれるかチェック
    '   戻り値      ：true:あり false:なし
    '   機能説明    ：
    '   備考        ：
    '------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 一覧内にすでに指定JANが含まれるかチェック(MultiRowSheet用)
    ''' </summary>
    ''' <param name="lngJAN">チェックするJANコード</param>
    ''' <param name="intIn_MRow">入荷の行№</param>
    ''' <returns>true:あり false:なし</returns>
    ''' <remarks></remarks>
    '''
    Private Function fncCheckSameJAN(ByVal lngJAN As Long, ByVal intIn_MRow As Integer) As Boolean


        ' Scans gudtMeisai rows 1..intIn_MRow, which are the grid rows before intIn_MRow, and
        ' ignores deleted rows. With intIn_MRow 0 nothing is scanned and the result is False.
        Dim intRow As Integer = 0

        For intMR As Integer = 0 To intIn_MRow - 1
            intRow = intMR + 1
            If gudtMeisai(intRow).intchkDelete = 0 Then
                If lngJAN = gudtMeisai(intRow).lngJAN Then
                    Return True
                End If
            End If
        Next

        Return False

    End Function
    '------------------------------------------------------------------------------------------------------------------
    '   一覧内にすでに指定JANが含まれるかチェック
    '   戻り値      ：true:あり false:なし
    '   機能説明    ：
    '   備考        ：
    '------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 一覧内にすでに指定JANが含まれるかチェック(リスト＜構造体＞用)
    ''' </summary>
    ''' <param name="lngJAN">チェックJANコード</param>
    ''' <returns> </returns>
    ''' <param name="lstBara">移動データ行情報リスト（追加後の）</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function fncCheckSameJAN_Bara(ByVal lngJAN As Long, ByVal lstBara As List(Of clsIDOT.ClsIDOT.Data_M)) As Boolean


        ' A linear scan of lstBara that matches on JAN only; list entries carry no deletion check.
        Dim udtData As clsIDOT.ClsIDOT.Data_M

        For Each udtData In lstBara
            If udtData.lngJAN = lngJAN Then
                Return True
            End If
        Next

        Return False

    End Function

    Private Sub mrsMEISAI_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mrsMEISAI.MouseMove

    End Sub

    Private Sub mrsMEISAI_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mrsMEISAI.MouseDown
        ' Only the horizontal mouse position is stored in mintMouseX for use elsewhere in the
        ' form.
        mintMouseX = e.X

    End Sub
    '------------------------------------------------------------------------------------------------------------------
    '   伝票単位データの読込み
    '   引数        ：Byval blnFullKey as boolean       'true=フルキー False=指定キーだけ
    '   戻り        ：true=正常終了、false=異常終了 
    '   機能説明    ：
    '   備考        ：
    '------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 伝票単位データの読込み"
    ''' </summary>
    ''' <param name="blnFullKey">True=フルキー　False=指定キーのみ</param>
    ''' <returns>True=正常終了　False=異常終了</returns>
    ''' <remarks></remarks>
    '''
    Private Function fncGet_1伝票(ByVal blnFullKey As Boolean) As Boolean

        ' The slip must match exactly one entry: a negative count, zero or several matches each
        ' produce a message, and the method returns False without reading. fncGetDenpCount also
        ' fills the key of gobjIDOTZ that the reads below use.
        Dim strMSG As String = ""
        Dim blnRtn As Boolean = False
        Dim intDCount As Integer = 0 ' 取得件数

        intDCount = fncGetDenpCount(blnFullKey)

        If intDCount < 0 Then
            strMSG = "伝票番号のチェック エラー。"
        End If
        If intDCount = 0 Then
            strMSG = "この移動伝票はありません。"
        End If
        If 1 < intDCount Then
            strMSG = "この移動伝票は複数あります。" & _
            "  F11 検索 で選択して下さい。"
        End If

        If strMSG <> "" Then
            strMSG = strMSG & vbCrLf & _
            "処理を中止します"
            MessageBox.Show(strMSG, "確認", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The data read runs only if the sequence read succeeds, and its result becomes the return
        ' value.
        blnRtn = gobjIDOTZ.FncIdotz_SEQ_Get()

        If blnRtn = True Then
            blnRtn = gobjIDOTZ.FncIdotz_DATA_Get()
        End If

        Return blnRtn

    End Function
#Region "予約"
    ''' <summary>
    ''' 表示-1伝票
    ''' </summary>
    ''' <returns>True=正常終了 False=異常終了</returns>
    ''' <remarks></remarks>
    '''
#End Region

    Private Sub sub表示_1伝票()

        ' The row count comes from gobjIDOTZ, so fncGet_1伝票 must have succeeded before this method
        ' is called.
        gintReadMax = gobjIDOTZ.mintM_Read_Max

        'グローバル配列に退避
        ReDim gudtMeisai(gintReadMax + C_SIZE_INIT)
        ' Both arrays get C_SIZE_INIT spare entries beyond the read rows, leaving room for rows
        ' added in the grid.
        ReDim gudtIniValue(gintReadMax + C_SIZE_INIT)
        ' The copy starts at index 0, so each row keeps the same index it had in mudtM.
        gobjIDOTZ.mudtM.CopyTo(gudtMeisai, 0)

        With Me
            .txtInTenpo.Text = gobjIDOTZ.mudtKey.intATEN.ToString
            .lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(.txtOutTenpo.Text))
            .lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(.txtInTenpo.Text))
            ' The staff member, memo and print flag of the header are all taken from row 1.
            .lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, gudtMeisai(1).lngTANTO)

            .txtTanto.Text = gudtMeisai(1).lngTANTO.ToString
            .txtBiko.Text = gudtMeisai(1).strMEMO
            .chkPrint.Checked = If(gudtMeisai(1).intDENPR = 0, False, True)


            ' The integer slip date is formatted digit by digit, so 12345678 shows as
            ' "1234/56/78".
            .txtDDate.Text = Format(gobjIDOTZ.mudtKey.intDDATE, "####/##/##")

            ' A lookup that returns C_NM_NG turns the name label red.
            If .lblOutTenpoNM.Text = C_NM_NG Then .lblOutTenpoNM.BackColor = Color.Red
            If .lblInTenpoNM.Text = C_NM_NG Then .lblInTenpoNM.BackColor = Color.Red
            If .lblTantoNM.Text = C_NM_NG Then .lblTantoNM.BackColor = Color.Red

        End With

        'Mrs
        subDisp_MrsGrid(gobjIDOTZ.mudtKey, gintReadMax)
        subTotal_Mrs()

        'FnKey名称表示
        sub処理区分Fkey設定(genmMode)

        'キー項目の入力不可
        With Me
            ' The key fields are disabled after loading, so the slip key cannot change while the
            ' slip is edited or deleted.
            .txtOutTenpo.Enabled = False
            .cboOutTenpo.Enabled = False
            .txtInTenpo.Enabled = False
            .cboInTenpo.Enabled = False
            .txtSDate.Enabled = False
            .txtDDate.Enabled = False
            .txtDenp.Enabled = False
        End With

        ' Change mode starts editing in the first grid cell. Delete mode sends focus to the
        ' function-key panel to confirm with F12.
        If genmMode = 処理Mode.変更 Then
            mrsMEISAI.Focus()   '20040709
            mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.FirstCell)
            mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.EnterCell)
        ElseIf genmMode = 処理Mode.削除 Then 'FKey12-Mode表示部へ遷移
            CntFP.mcntFPstrMsg = " F12実行で、この伝票を削除します。"
            CntFP.cntsubFP_Disp(5)
            CntFP.cntsubFP_Focus(F実行)
        End If

    End Sub
#Region "予約"
    ''' <summary>
    ''' 検索呼出し： 移動データの取得
    ''' </summary>
    ''' <returns>True:データ取得　False:データなし</returns>
    ''' <remarks></remarks>
    '''
#End Region

    Private Function fnc検索_FrmDENP_GET() As Boolean

        ' Sets up the slip search dialog with mode 1 and slip type 38. Only when the user picks a
        ' slip does it copy the result into the text boxes and into the full key of gobjIDOTZ,
        ' including intSEQ; otherwise it returns False.
        Dim blnAns As Boolean = False

        With mobjDENP_Get
            .mcnnMate = gobjCommDB.mcnnMate
            .gintInMode = 1                         '処理モード(0:ヘッダー部のみ,1:全項目)
            .gintInDenpNo = 38                      '伝票種類
            .gintInIKaisya = gintIni会社               '伝票会社

            .gintIn区分 = 1

            ' The processing-date filter is 0 when gintS_DateMode is 0 or the date box is empty;
            ' otherwise it is the entered date.
            If gintS_DateMode = 0 OrElse txtSDate.Text = "" Then    'ADD 2015.04.22 移動入力 処理日付の入力無し対応
                .gintIn処理日付 = 0
            Else
                .gintIn処理日付 = fncCheck_CInt(txtSDate.Text)
            End If

            .gintIn伝票日付 = 99999999
            .gintIn店舗 = fncCheck_CInt(txtOutTenpo.Text)
            .glngIn担当者 = 0
            .gintIn伝票番号 = 0
            .gintIn店舗in = fncCheck_CInt(txtInTenpo.Text)
        End With

        mobjDENP_Get.ShowDialog()


        If mobjDENP_Get.gblnOutFlag = True Then
            '選択された値を設定
            With mobjDENP_Get
                ' The selected dates are formatted as 8 digits with slashes.
                txtSDate.Text = Format(.gintOut処理日付, "0000/00/00")
                txtDDate.Text = Format(.gintOut伝票日付, "0000/00/00")
                txtOutTenpo.Text = .gintOut店舗.ToString
                txtDenp.Text = .gintOut伝票番号.ToString
                txtInTenpo.Text = .gintOut店舗in.ToString    '20041217

            End With

            gobjIDOTZ.mintKaisya = gintIni会社

            With gobjIDOTZ
                .mudtKey.intKAISYA = gintIni会社
                .mudtKey.intS_DATE = mobjDENP_Get.gintOut処理日付
                .mudtKey.intTENPO = mobjDENP_Get.gintOut店舗
                .mudtKey.intKUBN = mobjDENP_Get.gintOut区分
                .mudtKey.intDDATE = mobjDENP_Get.gintOut伝票日付
                .mudtKey.intDENP = mobjDENP_Get.gintOut伝票番号
                .mudtKey.intSEQ = mobjDENP_Get.gintOut連番
            End With

            blnAns = True
        End If

        Me.Refresh()

        Return blnAns

    End Function
#Region "予約"
    ''' <summary>
    ''' 検索呼出し( フォーム：frmMASTER_GET  )
    ''' </summary>
    ''' <param name="intMaster">表示するマスタ№</param>
    ''' <returns>value0,0以下の時
    ''' value0より大きい時は表示されたコード</returns>
    ''' <remarks></remarks>
    '''
#End Region

    ''' <summary>
    ''' マスタ選択画面を表示
    ''' </summary>
    ''' <param name="intMaster">呼び出すマスタID</param>
    ''' <param name="lblNM">名称項目のLabelオブジェクト</param>
    ''' <returns>キー項目（未選択の場合-1が戻る）</returns>
    ''' <remarks></remarks>
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer, _
                                        Optional ByVal lblNM As Label = Nothing) As Long


        ' Returns -1 unless the user picks an entry in the master dialog. A negative intMaster
        ' opens the same master as its absolute value but selects the special handling after the
        ' dialog closes.
        Dim lngRtn As Long = -1


        '''条件設定
        With gFrmMs_Get
            '初期化（運用処理は最後に書く）
            .mblnInCond1_Flag = False                   ' キー項目フラグ(  TRUE：設定なし = FALSE：設定あり )
            .mstrInCond1_Name = ""                      ' キー項目名称
            .mlngInCond1_From = 0                       ' From項目
            .mlngInCond1_To = 0                         ' To項目
            .mblnInCond2_Flag = False                   ' キー項目フラグ(  TRUE：設定なし = FALSE：設定あり )
            .mstrInCond2_Name = ""                      ' キー項目名称
            .mlngInCond2_From = 0                       ' From項目
            .mlngInCond2_To = 0                         ' To項目

            ' For example, -14 opens master 14. Afterwards the picked code is written to CntHP
            ' name slot 8 and subTANTO_Get is called.
            If intMaster < 0 Then
                .mintInMaster = intMaster * -1 '（在庫マスタとか、商品マスタとか）
            Else
                .mintInMaster = intMaster                   '（在庫マスタとか、商品マスタとか）
            End If

            .mintInKaisya = gintIni会社

            ' Masters 3, 5 and 8 each get one code-range condition, captioned from the screen
            ' definition. Any other master opens with no condition.
            Select Case .mintInMaster
                Case 3

                    .mblnInCond1_Flag = True                    ' キー項目フラグ(TRUE：設定なし = FALSE：設定あり)
                    .mstrInCond1_Name = mXml画面定義.XmlTENPO & ":"             ' キー項目名称
                    .mlngInCond1_From = 0                       ' From項目
                    .mlngInCond1_To = 999                       ' To項目

                Case 5

                    .mblnInCond1_Flag = True                    ' キー項目フラグ(TRUE：設定なし = FALSE：設定あり)
                    .mstrInCond1_Name = mXml画面定義.XmlBUMON & ":"             ' キー項目名称
                    .mlngInCond1_From = 0                       ' From項目
                    .mlngInCond1_To = 9999                       ' To項目

                Case 8

                    .mblnInCond1_Flag = True                    ' キー項目フラグ(TRUE：設定なし = FALSE：設定あり)
                    .mstrInCond1_Name = mXml画面定義.XmlSIIRE & ":"             ' キー項目名称
                    .mlngInCond1_From = 1                      ' From項目
                    .mlngInCond1_To = 999999                    ' To項目

            End Select

            ' The dialog height is 500 for one condition and 525 for two. The second condition is
            ' cleared above and never set in this method.
            If .mblnInCond1_Flag Then
                .Height = 500   '1項目用 
                If .mblnInCond2_Flag Then
                    .Height = 525   '2項目用 
                End If
            End If

        End With

        ' mblnChk_Cancel is True only while the dialog is open.
        mblnChk_Cancel = True
        'MasterGet
        gFrmMs_Get.ShowDialog()
        mblnChk_Cancel = False

        With gFrmMs_Get
            If .mblnOutFlag Then
                'コードを返す
                Select Case intMaster
                    Case -14
                        Me.CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
                        subTANTO_Get(True)
                    Case Else
                        ' For any master other than -14, focus moves to the next control after a
                        ' pick.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                End Select

                ' On a pick the code is returned and, if a label was passed, its text becomes the
                ' trimmed name.
                lngRtn = .mlngOutCD
                If lblNM IsNot Nothing Then lblNM.Text = .mstrOutNM.TrimEnd
            End If
        End With


        Return lngRtn

    End Function

#Region "予約"
    ''' <summary>
    ''' 該当伝票の枝番数を返す
    ''' </summary>
    ''' <param name="blnFullKey">AllkeyCheck</param>
    ''' <returns>枝番数</returns>
    ''' <remarks></remarks>
    '''  <history>
    ''' </history>
#End Region

    Private Function fncGetDenpCount(ByVal blnFullKey As Boolean) As Integer

        ' Fills the key of gobjIDOTZ that the later sequence and data reads use; intSEQ is not set
        ' here.
        Dim intDenpDate As Integer = fncCheck_CInt(txtDDate.Text)

        gobjIDOTZ.mintKaisya = gintIni会社

        With gobjIDOTZ
            .mudtKey.intKAISYA = gintIni会社
            .mudtKey.intS_DATE = fncCheck_CInt(txtSDate.Text)
            .mudtKey.intTENPO = fncCheck_CInt(txtOutTenpo.Text)
            .mudtKey.intKUBN = 1                  '売単位時代区分=1（移動）
            ' When blnFullKey is False the slip date is set to 0 instead of the entered date.
            .mudtKey.intDDATE = CInt(IIf(blnFullKey, intDenpDate, 0))
            .mudtKey.intDENP = fncCheck_CInt(txtDenp.Text)
        End With

        ' The count comes from FncIdotz_Check_SEQ. fncGet_1伝票 treats a negative value as an error
        ' and anything other than 1 as a reason to stop.
        Return gobjIDOTZ.FncIdotz_Check_SEQ

    End Function


End Class

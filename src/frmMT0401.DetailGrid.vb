' Handles editing in the slip detail grid mrsMEISAI: it moves between cells, opens lookups and
' checks each entered cell. When a cell is left or the grid is validated, fncCheckSet_MrsValue
' checks the active cell and fills the shared arrays gudtMeisai and gudtIniValue through the
' fncCell_* and subCell_* helpers. subDisp_MeisaiArray then writes the row back to the grid and
' subTotal_Mrs refreshes the totals. Grid row n always maps to array element n + 1. gudtIniValue
' keeps the master prices so that a later price edit can tell whether the user went back to the
' master value.
Option Explicit On

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.FORMULA4
Imports GrapeCity.Win.ElTabelle.Editors
Imports GrapeCity.Win.ElTabelle.Data
Imports GrapeCity.Win.ElTabelle.Events
Imports GrapeCity.Win.ElTabelle.Inputting
Imports GrapeCity.Win.ElTabelle.UserModeling
Imports GrapeCity.Win.ElTabelle.Design

Imports frmSYOHN_SELECT

Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles shortcut keys in the grid. Left and Right jump directly between the KOSU and JAN
    ''' cells. Plus turns an EOS code typed in JAN into a JAN code, Home opens a product or
    ''' department search, and End adds a check digit to the JAN code. Setting e.Handled stops the
    ''' grid's own handling of the key.
    ''' </summary>
    Private Sub mrsMEISAI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mrsMEISAI.KeyDown
        Dim intRow As Integer
        Dim objEOS As frmEosCode
        Dim intStatus As Integer
        Dim strMsg As String
        Dim frmS As mFrmSYOHN_SELECT
        Dim intCol As Integer
        Dim lngCode As Integer


        ' A negative index means no grid row is active, so none of the shortcuts apply.
        intRow = mrsMEISAI.ActiveMRowIndex
        If intRow < 0 Then
            Exit Sub
        End If

        'ファンクションキー
        Select Case e.KeyCode

            'カーソル　←
            Case System.Windows.Forms.Keys.Left
                If mrsMEISAI.ActiveCellKey = "KOSU" Then
                    mrsMEISAI.ActiveCellKey = "JAN"
                    e.Handled = True
                End If

            'カーソル　→
            Case System.Windows.Forms.Keys.Right
                If mrsMEISAI.ActiveCellKey = "JAN" Then
                    mrsMEISAI.ActiveCellKey = "KOSU"
                    e.Handled = True
                End If

            'EOSｺｰﾄﾞから選択　Plus
            Case System.Windows.Forms.Keys.Add, System.Windows.Forms.Keys.Oemplus
                ' Only a JAN cell holding a positive number is treated as an EOS code. The store
                ' number from txtOutTenpo limits the lookup.
                If mrsMEISAI.ActiveCellKey = "JAN" AndAlso fncCheck_CLng(mrsMEISAI.ActiveCell.Text) > 0 Then
                    objEOS = New frmEosCode
                    intStatus = objEOS.GetJanFromEosCode(CLng(mrsMEISAI.ActiveCell.Text), fncCheck_CInt(Me.txtOutTenpo.Text), 0)
                    ' Status 1 means exactly one JAN code was found. Status 0 means no match. Any
                    ' other status lets the user choose in the EOS dialog, and the result is used
                    ' only when that dialog returns Yes.
                    If intStatus = 1 Then
                        ' The EOS code is saved in the EOS column before the cell text is replaced
                        ' by the JAN code.
                        mrsMEISAI(intRow, "EOS").Text = "EOSｺｰﾄﾞ: " & mrsMEISAI.ActiveCell.Text
                        mrsMEISAI.ActiveCell.Text = objEOS.gstrJan
                        ' mblnEOS stays True only while the active cell moves to KOSU.
                        ' fncCheckSet_MrsValue clears the EOS column only when this flag is False,
                        ' so the EOS text just written is kept.
                        mblnEOS = True
                        mrsMEISAI.ActiveCellKey = "KOSU"
                        mblnEOS = False
                        e.Handled = True
                    ElseIf intStatus = 0 Then
                        strMsg = "このＥＯＳコードはありません"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Handled = True
                    Else
                        If System.Windows.Forms.DialogResult.Yes = objEOS.ShowDialog() Then
                            mrsMEISAI(intRow, "EOS").Text = "EOSｺｰﾄﾞ: " & mrsMEISAI.ActiveCell.Text
                            mrsMEISAI.ActiveCell.Text = objEOS.gstrJan
                            mblnEOS = True
                            mrsMEISAI.ActiveCellKey = "KOSU"
                            mblnEOS = False
                            e.Handled = True
                        End If
                    End If
                    ' The EOS form is disposed on every path, including when its dialog was
                    ' cancelled.
                    objEOS.Dispose()
                End If

            'Home　商品名検索
            Case System.Windows.Forms.Keys.Home
                ' The product search shows only one store's products and allows a single choice.
                ' The first selected entry's code is placed in the JAN cell.
                If mrsMEISAI.ActiveCellKey = "JAN" Then
                    frmS = New mFrmSYOHN_SELECT
                    With frmS
                        .CommDB = gobjCommDB
                        .mintInKaisya = gintIni会社
                        .mintInTENPO = fncCheck_CInt(Me.txtOutTenpo.Text)
                        .mblnMultiSelect = False
                        .mbln初期表示 = False
                        .mblnTaxMode = True
                        .mintSyohnTenpoLock = gintSyohnTenpoLock
                    End With
                    frmS.ShowDialog()
                    ' Repaints the form after the modal dialog closes.
                    Me.Refresh()

                    If frmS.mblnOutFlag = True Then
                        'レコード選択時
                        mrsMEISAI.ActiveCell.Text = frmS.mudtOutSYOHN(0).lngCD.ToString()

                        mrsMEISAI.ActiveCellKey = "KOSU"
                        e.Handled = True
                    End If
                    frmS.Dispose()
                End If

                ' This check runs after the JAN branch. If that branch already moved to KOSU, the
                ' department search does not open as well.
                If mrsMEISAI.ActiveCellKey = "BUMON" Then
                    ' Column 5 is passed to fnc検索ByMasterGet for the department lookup.
                    intCol = 5  '検索追加 20130411
                    lngCode = fnc検索ByMasterGet(intCol, Nothing)

                    ' A result of -1 or less is taken as no selection, and the cell is left
                    ' unchanged.
                    If -1 < lngCode Then
                        mrsMEISAI.ActiveCell.Text = lngCode.ToString
                        mrsMEISAI.Focus()
                        mrsMEISAI.ActiveCellKey = "KOSU"
                    End If
                End If

            'End　チェックディジット付加
            Case System.Windows.Forms.Keys.End
                If mrsMEISAI.ActiveCellKey = "JAN" Then

                    ' The check digit is added only to a positive numeric JAN. gobj共通JAN takes the
                    ' input through mlngInJAN and returns the full code through mlngOutJAN.
                    If fncCheck_CLng(mrsMEISAI.ActiveCell.Text) > 0 Then
                        gobj共通JAN.mlngInJAN = CLng(mrsMEISAI.ActiveCell.Text)
                        If gobj共通JAN.fncＪＡＮ_Chk_Add() = True Then
                            mrsMEISAI.ActiveCell.Text = gobj共通JAN.mlngOutJAN.ToString
                        Else
                            strMsg = "チェックディジットの付加エラー"
                            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' 伝票明細をダブルクリックした場合の処理です。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mrsMEISAI_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrsMEISAI.DoubleClick

        Dim frmS As mFrmSYOHN_SELECT
        Dim intRtn As Integer
        Dim intCol As Integer
        Dim intMrsJAN As Integer
        Dim intMrsBMN As Integer

        ' intMrsJAN is 1 only when the grid has rows and the JAN cell is active.
        If 0 < Me.mrsMEISAI.MaxMRows AndAlso mrsMEISAI.ActiveCellKey = "JAN" Then
            intMrsJAN = 1
        Else
            intMrsJAN = 0           '商品選択可能なセルかの確認(商品ｺｰﾄﾞ)_20130411
        End If


        'JANダブルクリック時に商品検索ウィンドウを表示
        If (intMrsJAN And mintPosX1_mrsJAN < mintMouseX And mintMouseX < mintPosX2_mrsJAN) Then    '商品選択可能なセルかの確認(商品ｺｰﾄﾞ)_20130411
            frmS = New mFrmSYOHN_SELECT
            With frmS
                .CommDB = gobjCommDB
                .mintInKaisya = gintIni会社
                .mintInTENPO = fncCheck_CInt(Me.txtOutTenpo.Text)
                .mblnMultiSelect = False
                .mbln初期表示 = False
                .mblnTaxMode = True
                .mintSyohnTenpoLock = gintSyohnTenpoLock
            End With
            frmS.ShowDialog()
            Me.Refresh()

            ' mblnOutFlag is True only when the user picked a record. Cancelling leaves the cell
            ' as it was.
            If frmS.mblnOutFlag = True Then
                'レコード選択時
                mrsMEISAI.ActiveCell.Text = frmS.mudtOutSYOHN(0).lngCD.ToString()
                mrsMEISAI.ActiveCellKey = "KOSU"

            End If
            frmS.Dispose()
        End If

        ' This test reads the active cell again. A successful JAN search has already moved focus
        ' to KOSU, so a single double-click cannot open both searches.
        If 0 < Me.mrsMEISAI.MaxMRows AndAlso mrsMEISAI.ActiveCellKey = "BUMON" Then
            intMrsBMN = 1
        Else
            intMrsBMN = 0           '商品選択可能なセルかの確認(部門)_20130411
        End If

        '部門コード選択
        If (intMrsBMN And mintPosX1_mrsBUMON < mintMouseX And mintMouseX < mintPosX2_mrsBUMON) Then    '商品選択可能なセルかの確認_20130411

            ' Uses the same department lookup as the Home key, with column 5 and -1 meaning
            ' nothing was chosen.
            intCol = 5
            intRtn = fnc検索ByMasterGet(intCol, Nothing)

            If -1 < intRtn Then
                mrsMEISAI.ActiveCell.Text = intRtn.ToString
                mrsMEISAI.Focus()
                mrsMEISAI.ActiveCellKey = "KOSU"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks the cell being left. If the check passes, it redraws the row and the totals. If it
    ''' fails, setting e.Cancel keeps the active cell in place.
    ''' </summary>
    Private Sub mrsMEISAI_LeaveCell(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MLeaveCellEventArgs) Handles mrsMEISAI.LeaveCell
        Dim intRow As Integer
        Dim blnCheck As Boolean

        intRow = mrsMEISAI.ActiveMRowIndex      'フォーカスを持つ行
        blnCheck = False
        ' The flag passed on is True for any move that is not made by a key, for example a mouse
        ' click.
        If Not e.MoveStatus = GrapeCity.Win.ElTabelle.MoveStatus.Key Then
            blnCheck = True                             '上下移動ではない場合にチェックする
        End If


        'セル移動時にチェック
        If fncCheckSet_MrsValue(sender, blnCheck) = True Then
            '明細表示（セルに値を設定）
            subDisp_MeisaiArray(intRow)

            '合計行表示
            subTotal_Mrs()
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Runs the same check when the grid as a whole loses focus, always passing True as the flag.
    ''' </summary>
    Private Sub mrsMEISAI_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrsMEISAI.Validated

        Dim blnCheck As Boolean
        Dim intRow As Integer

        blnCheck = True
        intRow = mrsMEISAI.ActiveMRowIndex
        If intRow < 0 Then
            Exit Sub
        End If

        '編集モード終了時にチェック
        If fncCheckSet_MrsValue(sender, blnCheck) = True Then
            '明細表示（セルに値を設定）
            subDisp_MeisaiArray(intRow)

            '合計行表示
            subTotal_Mrs()
        Else
            ' On a failed check, focus returns to the grid only when the active row is not the
            ' last row.
            If intRow + 1 < mrsMEISAI.MaxMRows Then
                'エラーの場合はフォーカスを設定する
                mrsMEISAI.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' MultiRowSheet で確定された値を取得し、設定します
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="bln矢印key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function fncCheckSet_MrsValue(ByVal sender As Object, ByVal bln矢印key As Boolean) As Boolean

        Dim intMRow As Integer
        Dim strMsg As String
        Dim PreCellKey As String
        Dim decDKIN As Decimal                       '原単価
        Dim decUKIN As Decimal                       '売単価


        intMRow = mrsMEISAI.ActiveMRowIndex         'MultiRowSheet のインデックス

        strMsg = ""
        '件数がセル数を超えた場合にメッセージを表示し、行を追加しない
        If intMRow >= gintMAX伝票行 Then
            strMsg = "登録は最大 " & gintMAX伝票行 & "行までです。  追加出来ません。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.LeftCellEdit)
            Return False
        End If

        'データ入力行数を超えた場合に増やす
        If mrsMEISAI.MaxMRows >= gudtMeisai.Length Then
            ReDim Preserve gudtMeisai(mrsMEISAI.MaxMRows + C_SIZE_INIT)
            ReDim Preserve gudtIniValue(mrsMEISAI.MaxMRows + C_SIZE_INIT)
        End If


        PreCellKey = mrsMEISAI.ActiveCellKey        'アクティブなセル
        Select Case PreCellKey
            Case "JAN"
                ' A JAN of "0" means the line is handled by department. The BUMON cell is then
                ' made enterable and no product lookup is done.
                If mrsMEISAI.ActiveCell.Text = "0" Then
                    mrsMEISAI(intMRow, "BUMON").CanActivate = True
                    mblnBUMON = True
                    If Not bln矢印key Then
                        mrsMEISAI(intMRow, "JAN_NM").Text = gstrMsg部門扱い
                    End If
                    ' If the row held a product before, the product data is removed. A freshly
                    ' allocated, empty product record resets the array entry, and the master
                    ' prices are set to zero.
                    If 0 < gudtMeisai(intMRow + 1).lngJAN Then
                        mrsMEISAI(intMRow, "BUMON_NM").Text = ""
                        mrsMEISAI(intMRow, "TAX").Text = ""

                        ReDim gobjSYOHN.mudtSYOHN(0)
                        subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

                        gudtIniValue(intMRow + 1).decDKIN = 0
                        gudtIniValue(intMRow + 1).decUKIN = 0
                        gudtIniValue(intMRow + 1).decDKINS = 0
                        gudtIniValue(intMRow + 1).decUKINS = 0

                    End If
                    Return True
                Else
                    mrsMEISAI(intMRow, "BUMON").CanActivate = False
                    ' fncCheckJAN_Tool is called with mblnChk_Cancel, which also controls whether
                    ' messages are shown further down.
                    If fncCheckJAN_Tool(mrsMEISAI.ActiveCell.Text, mblnChk_Cancel) = False Then
                        Return False
                    End If
                    ' If the JAN is unchanged, the lookup is skipped, as long as the flag is True
                    ' or the row has no recorded error.
                    If gudtMeisai(intMRow + 1).lngJAN = CLng(mrsMEISAI.ActiveCell.Text) AndAlso (bln矢印key = True Or gudtMeisai(intMRow + 1).intERR = 0) Then
                        Return True
                    End If

                    'JANコードが変わったらeosコードを消去
                    If mblnEOS = False And (gudtMeisai(intMRow + 1).lngJAN <> CLng(mrsMEISAI.ActiveCell.Text)) Then
                        mrsMEISAI(intMRow, "EOS").Text = ""
                    End If

                    ' fncCell_JAN returns an empty string on success and an error message
                    ' otherwise. The message is not shown when mblnChk_Cancel is True, but the
                    ' cell is still blocked.
                    strMsg = fncCell_JAN(intMRow)
                    If strMsg <> "" Then
                        If mblnChk_Cancel = False Then
                            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        Return False
                    End If

                    '自動行追加（最終行ならば）
                    If mrsMEISAI.MRows(intMRow).BackColor = Color.Orange Then
                        mrsMEISAI.MRows(intMRow).BackColor = Color.GreenYellow
                        gudtMeisai(intMRow + 1).intERR = 0
                    End If
                    ' A new row is added only when the last row was just completed. For example,
                    ' with intMRow 4 and MaxMRows 5, row 4's header becomes "5", MaxMRows becomes
                    ' 6, and the new row 5 shows "*".
                    If intMRow + 1 = mrsMEISAI.MaxMRows Then
                        If mrsMEISAI.MaxMRows <= gintMAX伝票行 Then
                            mrsMEISAI.RowHeaders(intMRow, 0, 0).Caption = (intMRow + 1).ToString      '行番号
                            mrsMEISAI.MaxMRows += 1                                               '行追加
                            mrsMEISAI.RowHeaders(mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"        '新しい行
                        End If
                    End If

                    If Not bln矢印key Then '↑↓キー入力の時は、セルの変更を行わない
                        '数量へフォーカスを移動
                        mrsMEISAI.ActiveCellKey = "KOSU"
                    End If
                End If

            Case "BUMON"
                ' A "0" in the last row's department cell is accepted without a lookup.
                If intMRow = mrsMEISAI.MaxMRows - 1 Then
                    If mrsMEISAI.ActiveCell.Text = "0" Then
                        Return True
                    End If
                End If

                ' An unchanged, non-zero department is accepted without looking up the master
                ' again.
                If gudtMeisai(intMRow + 1).intBUMON = CInt(mrsMEISAI.ActiveCell.Text) Then
                    If mrsMEISAI.ActiveCell.Text <> "0" Then
                        Return True
                    End If
                End If

                '部門コードが変わった場合の処理
                If fncCell_BUMON(intMRow) = False Then
                    Return False
                End If

                '自動行追加（最終行ならば）
                If mrsMEISAI.MRows(intMRow).BackColor = Color.Orange Then
                    mrsMEISAI.MRows(intMRow).BackColor = Color.GreenYellow
                    gudtMeisai(intMRow + 1).intERR = 0
                End If
                If intMRow + 1 = mrsMEISAI.MaxMRows Then
                    If mrsMEISAI.MaxMRows <= gintMAX伝票行 Then
                        mrsMEISAI.RowHeaders(intMRow, 0, 0).Caption = (intMRow + 1).ToString      '行番号
                        mrsMEISAI.MaxMRows += 1                                               '行追加
                        mrsMEISAI.RowHeaders(mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"        '新しい行
                    End If
                End If

            Case "KOSU"
                ' The cell text is converted with CDec, which throws an exception for text that is
                ' not numeric.
                subCell_KOSU(intMRow, CDec(mrsMEISAI.ActiveCell.Text))

            Case "DKIN"  '16'原単価（合計時丸め）
                '値の変更チェック
                decDKIN = CDec(mrsMEISAI.ActiveCell.Text)
                ' Prices are recalculated when the value changed. When the flag is False, they are
                ' recalculated even if the value is unchanged.
                If gudtMeisai(intMRow + 1).decDKIN <> decDKIN Or bln矢印key = False Then
                    subCell_DKIN(intMRow, decDKIN)       '原単価が変わった時の処理
                End If

            Case "UKIN"  '17'売単価（合計時丸め）
                '値の変更チェック
                decUKIN = CDec(mrsMEISAI.ActiveCell.Text)
                ' Uses the same rule as the cost price: recalculate on a change, or always when
                ' the flag is False.
                If gudtMeisai(intMRow + 1).decUKIN <> decUKIN Or bln矢印key = False Then
                    subCell_UKIN(intMRow, decUKIN)       '売単価が変わった時の処理
                End If


        End Select

        Return True

    End Function
    ''' <summary>
    ''' 部門コード以降のセルにデータを設定します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function fncCell_JAN(ByVal intMRow As Integer) As String

        Dim strMsg As String
        Dim intTenpo As Integer
        Dim lngJan As Long

        strMsg = ""
        intTenpo = fncCheck_CInt(Me.txtOutTenpo.Text)
        lngJan = CLng(mrsMEISAI.ActiveCell.Text)

        'ＪＡＮコードから商品マスタを取得する
        ReDim gobjSYOHN.mudtSYOHN(0)
        With gobjSYOHN
            .mudtSYOHN(0).mintKAISYA = gintIni会社
            .mudtSYOHN(0).mintTENPO = intTenpo
            .mudtSYOHN(0).mlngCD = lngJan
        End With
        ' A product with a non-zero deletion date is treated the same as one that does not exist.
        If gobjSYOHN.fnc商品_get = False OrElse (gobjSYOHN.mudtSYOHN(0).mintDELDATE <> 0) Then
            Return gstrMsg商品未登録
        End If

        mrsMEISAI(intMRow, "JAN_NM").Value = gobjSYOHN.mudtSYOHN(0).mstrNM

        '単品管理の商品ならば、入数チェック
        If gobjSYOHN.mudtSYOHN(0).mintSETKUB = 1 Then
            strMsg = fncCheck_Bara(intTenpo, lngJan)        'JANで該当バーコードの呼出

            If strMsg <> "" Then
                Return strMsg
            End If
        End If

        '部門マスタを取得する
        ReDim gobjBumon.mudtBUMON(0)
        With gobjBumon
            .mudtBUMON(0).mintKAISYA = gintIni会社
            .mudtBUMON(0).mintCD = gobjSYOHN.mudtSYOHN(0).mintBUMON
        End With

        If gobjBumon.fnc部門_get = False Then
            Return gstrMsg部門未登録
        End If
        mrsMEISAI(intMRow, "BUMON_NM").Value = gobjBumon.mudtBUMON(0).mstrNM    '部門名


        '商品マスタの仕入税区分が税率マスタ設定だった場合に部門マスタから取得
        If gobjSYOHN.mudtSYOHN(0).mintSIRTAX = 9 Then
            gobjSYOHN.mudtSYOHN(0).mintSIRTAX = gobjBumon.mudtBUMON(0).mintSIRTAX
        End If

        Select Case gobjSYOHN.mudtSYOHN(0).mintSIRTAX
            Case 0 '外税
            Case 1 '内税
            Case 2 '非課税
            Case Else
                strMsg = gstrMsg税区分不正
        End Select
        If strMsg <> "" Then Return strMsg

        ' The master prices are stored per row. subCell_DKIN and subCell_UKIN use them to restore
        ' the master's tax-included amounts.
        gudtIniValue(intMRow + 1).decDKIN = gobjSYOHN.mudtSYOHN(0).mdecDKIN
        gudtIniValue(intMRow + 1).decUKIN = gobjSYOHN.mudtSYOHN(0).mdecUKIN
        gudtIniValue(intMRow + 1).decDKINS = gobjSYOHN.mudtSYOHN(0).mdecDKINS
        gudtIniValue(intMRow + 1).decUKINS = gobjSYOHN.mudtSYOHN(0).mdecUKINS

        ' The stored tax class is the one resolved above, so a class of 9 never reaches the detail
        ' array.
        subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

        If gblnUseZAIKO Then
            ' Stock is shown only when stock is in use. It is formatted with thousands separators
            ' and no decimals, for example 1234 becomes "1,234".
            mrsMEISAI.Item(intMRow, "ZAIKO").Value = gobjSYOHN.mudtSYOHN(0).mdecZKOSU.ToString("###,##0")
        End If

        Return ""

    End Function
    ''' <summary>
    ''' 部門コード入力時、部門マスタより必要な値を取得します
    ''' </summary>
    ''' <param name="intMRow">明細配列、マルチロー共通</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function fncCell_BUMON(ByVal intMRow As Integer) As Boolean

        Dim strMsg As String
        Dim intTAX As Integer
        Dim blnFlag As Boolean

        strMsg = ""

        '部門マスタを取得する
        ReDim gobjBumon.mudtBUMON(0)
        With gobjBumon
            .mudtBUMON(0).mintKAISYA = gintIni会社
            ' CInt throws an exception for text that is not numeric.
            .mudtBUMON(0).mintCD = CInt(mrsMEISAI.ActiveCell.Text)
        End With
        blnFlag = gobjBumon.fnc部門_get()
        If blnFlag = True Then
            mrsMEISAI(intMRow, "BUMON_NM").Value = gobjBumon.mudtBUMON(0).mstrNM    '部門名
            intTAX = gobjBumon.mudtBUMON(0).mintSIRTAX

            Select Case intTAX
                Case 0 '外税
                Case 1 '内税
                Case 2 '非課税
                Case Else
                    strMsg = gstrMsg税区分不正
            End Select
        Else
            strMsg = gstrMsg部門未登録
        End If


        If strMsg <> "" Then
            ' As in the JAN path, mblnChk_Cancel suppresses the message but not the failure.
            If mblnChk_Cancel = False Then
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return False
        End If

        'ArrayList（商品マスタ）に値を設定
        ReDim gobjSYOHN.mudtSYOHN(0)
        With gobjSYOHN
            .mudtSYOHN(0).mintSIRTAX = intTAX
            .mudtSYOHN(0).mintBUMON = gobjBumon.mudtBUMON(0).mintCD             '商品マスタの部門
            .mudtSYOHN(0).mintITAK = gobjBumon.mudtBUMON(0).mintIKUBN           '直送区分
        End With

        'データに値を設定
        subSet_MeisaiArray(intMRow, gobjSYOHN.mudtSYOHN(0))

        ' Department lines have no master prices, so later price edits always recalculate tax.
        gudtIniValue(intMRow + 1).decDKIN = 0
        gudtIniValue(intMRow + 1).decUKIN = 0
        gudtIniValue(intMRow + 1).decDKINS = 0
        gudtIniValue(intMRow + 1).decUKINS = 0
        Return True

    End Function
    ''' <summary>
    ''' 数量が変わった時の処理
    ''' </summary>
    ''' <param name="intMRow">明細配列、マルチロー共通</param>
    ''' <param name="decKOSU">数量</param>
    ''' <remarks></remarks>
    Private Sub subCell_KOSU(ByVal intMRow As Integer, ByVal decKOSU As Decimal)

        Dim intRow As Integer

        intRow = intMRow + 1

        With gudtMeisai(intRow)
            .decKOSU = decKOSU                      '数量

            .decDKEI = fncRound(.decDKIN * .decKOSU, 0, gintRound原価)        '原単価計
            .decDKEIS = fncRound(.decDKINS * .decKOSU, 0, gintRound原価)      '原単価消費税額
            .decUKEI = fncRound(.decUKIN * .decKOSU, 0, gintRound売価)        '売単価計
            .decUKEIS = fncRound(.decUKINS * .decKOSU, 0, gintRound売価)      '売単価消費税額
        End With

    End Sub
    ''' <summary>
    ''' 原単価が変わった時の処理()
    ''' </summary>
    ''' <param name="intMRow">明細配列、マルチロー共通</param>
    ''' <param name="decDKINN">原単価変更後</param>
    ''' <remarks></remarks>
    Private Sub subCell_DKIN(ByVal intMRow As Integer, ByVal decDKINN As Decimal)

        Dim intRow As Integer

        intRow = intMRow + 1

        With gudtMeisai(intRow)

            .decDKIN = decDKINN

            'ユーザー変更された場合に消費税額を再計算
            Select Case .intTAXKUBN     '税区分

                ' For tax-exclusive and tax-inclusive items, the master's tax-included amount is
                ' reused when the price equals the master price. Any other price has its
                ' tax-included amount calculated with the department's tax.
                Case 0, 1 '外税,内税
                    '原単価はINI値と同じでもJANの商品マスタから取得した原単価が税込みの可能性もあるのでマスタから読み直す
                    If gudtIniValue(intRow).decDKIN = decDKINN Then
                        .decDKINS = gudtIniValue(intRow).decDKINS
                    Else
                        .decDKINS = fncGet税込額(.decDKIN, gint端数処理, .intBUMON)
                    End If

                ' A non-taxable price is its own tax-included amount. For any other tax class,
                ' decDKINS is left unchanged.
                Case 2 '非課税
                    .decDKINS = decDKINN
            End Select

            .decDKEI = fncRound(.decDKIN * .decKOSU, 0, gintRound原価)        '原単価計
            .decDKEIS = fncRound(.decDKINS * .decKOSU, 0, gintRound原価)      '原単価消費税額

        End With

    End Sub
    ''' <summary>
    ''' 売単価が変わった時の処理()
    ''' </summary>
    ''' <param name="intMRow">明細配列、マルチロー共通</param>
    ''' <param name="decUKINN">売単価変更後</param>
    ''' <remarks></remarks>
    Private Sub subCell_UKIN(ByVal intMRow As Integer, ByVal decUKINN As Decimal)

        Dim intRow As Integer

        intRow = intMRow + 1

        With gudtMeisai(intRow)

            .decUKIN = decUKINN

            'ユーザー変更された場合に消費税額を再計算
            Select Case .intTAXKUBN     '税区分

                Case 0, 1 '外税,内税
                    '売単価はINI値と同じでもJANの商品マスタから取得した売単価が税込みの可能性もあるのでマスタから読み直す
                    If gudtIniValue(intRow).decUKIN = decUKINN Then
                        .decUKINS = gudtIniValue(intRow).decUKINS
                    Else
                        .decUKINS = fncGet税込額(.decUKIN, gint端数処理, .intBUMON)
                    End If

                ' For a non-taxable item, the tax-included selling price equals the selling price.
                ' Other classes leave decUKINS unchanged.
                Case 2 '非課税
                    .decUKINS = decUKINN
            End Select

            .decUKEI = fncRound(.decUKIN * .decKOSU, 0, gintRound売価)        '売単価計
            .decUKEIS = fncRound(.decUKINS * .decKOSU, 0, gintRound売価)      '売単価消費税額

        End With

    End Sub
    ''' <summary>
    ''' デフォルト値をMeisai配列に設定します
    ''' </summary>
    ''' <param name="intMRow"></param>
    ''' <param name="udtSYOHN"></param>
    ''' <remarks></remarks>
    Private Sub subSet_MeisaiArray(ByVal intMRow As Integer, ByVal udtSYOHN As clsSYOHN.mclsSYOHN.Data)

        Dim intRow As Integer

        intRow = intMRow + 1

        gudtMeisai(intRow).intLine = intMRow + 1
        gudtMeisai(intRow).intMKUBN = udtSYOHN.mintSETKUB       '商品マスタの単品管理区分
        gudtMeisai(intRow).intBGYO = 0                          '新規行
        gudtMeisai(intRow).lngTANTO = fncCheck_CLng(Me.txtTanto.Text)   '担当者
        gudtMeisai(intRow).intSIIRE = udtSYOHN.mintSIIRE        '仕入先
        gudtMeisai(intRow).intMAKER = udtSYOHN.mintMAKER        'メーカー
        gudtMeisai(intRow).intBUMON = udtSYOHN.mintBUMON        '部門
        gudtMeisai(intRow).intABUMON = udtSYOHN.mintBUMON        '部門
        gudtMeisai(intRow).lngJAN = udtSYOHN.mlngCD             'JANコード
        gudtMeisai(intRow).intITAK = udtSYOHN.mintITAK          '直送区分
        gudtMeisai(intRow).intTAXKUBN = udtSYOHN.mintSIRTAX     '仕入税区分

        gudtMeisai(intRow).decDKIN = udtSYOHN.mdecDKIN         'マスタから読込んだ時点で端数は処理済の単価
        gudtMeisai(intRow).decDKINS = udtSYOHN.mdecDKINS       '原単価消費税額
        gudtMeisai(intRow).decUKIN = udtSYOHN.mdecUKIN         'マスタから読込んだ時点で端数は処理済の単価
        gudtMeisai(intRow).decUKINS = udtSYOHN.mdecUKINS       '売単価消費税額

        gudtMeisai(intRow).decDKEI = fncRound(gudtMeisai(intRow).decDKIN * gudtMeisai(intRow).decKOSU, 0, gintRound原価)   '原単価計
        gudtMeisai(intRow).decDKEIS = fncRound(gudtMeisai(intRow).decDKINS * gudtMeisai(intRow).decKOSU, 0, gintRound原価) '原単価消費税額
        gudtMeisai(intRow).decUKEI = fncRound(gudtMeisai(intRow).decUKIN * gudtMeisai(intRow).decKOSU, 0, gintRound売価)   '売単価計
        gudtMeisai(intRow).decUKEIS = fncRound(gudtMeisai(intRow).decUKINS * gudtMeisai(intRow).decKOSU, 0, gintRound売価) '売単価消費税額

        ' The extra class and date fields are reset only for entries whose intGYO is 0.
        If gudtMeisai(intRow).intGYO = 0 Then
            gudtMeisai(intRow).intFRKUBN = 0
            gudtMeisai(intRow).intSKUBN = 0
            gudtMeisai(intRow).intZKOSIN = 0
            gudtMeisai(intRow).intNDATE = 0
        End If
    End Sub
    ''' <summary>
    ''' Meisai配列から、MultiRowSheet へ表示
    ''' </summary>
    ''' <param name="intMRow"></param>
    ''' <remarks></remarks>
    Private Sub subDisp_MeisaiArray(ByVal intMRow As Integer)
        Dim int配列 As Integer

        int配列 = intMRow + 1

        mrsMEISAI(intMRow, "JAN").Value = gudtMeisai(int配列).lngJAN            'ＪＡＮコード
        mrsMEISAI(intMRow, "KOSU").Value = gudtMeisai(int配列).decKOSU          '個数
        mrsMEISAI(intMRow, "BUMON").Value = gudtMeisai(int配列).intBUMON        '部門
        If 0 < gintIni下代表示 Then
            mrsMEISAI(intMRow, "DKIN").Value = gudtMeisai(int配列).decDKIN      '原単価
            mrsMEISAI(intMRow, "DKEI").Value = gudtMeisai(int配列).decDKEI      '原単価計
        End If
        mrsMEISAI(intMRow, "UKIN").Value = gudtMeisai(int配列).decUKIN          '売単価
        mrsMEISAI(intMRow, "UKEI").Value = gudtMeisai(int配列).decUKEI

    End Sub
End Class

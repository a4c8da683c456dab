' Drives the header part of a slip-entry form: a print checkbox plus outgoing store, incoming
' store, staff member, note, processing date, slip date and slip number. The per-item settings in
' gudt項目Data decide which header controls are shown, their tab order, their start values and which
' one gets first focus. Typed codes are turned into names through the lookup tables gdtbTENPO and
' gdtbTANTO, and master-search, combo and calendar pickers also fill these fields. Pressing Enter
' on the slip number (or on the slip date when numbers are not typed by hand) either starts a new
' slip in the detail grid mrsMEISAI or loads an existing one for change or delete. The flags
' mblnChk_Cancel and mblnFlagTenpoOutMouse are shared with the validation handlers to hold back
' the same-store warning during programmatic setup and while the mouse is over the outgoing store.
Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports System.Data.OracleClient

Imports clsCommDB

Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

#Region "画面項目　属性設定"
    '************************************************************************************************
    '* 機能   　　: 画面項目の属性をデータテーブルより取得設定する
    '************************************************************************************************
    Private Sub sub画面項目セット処理()

        '画面項目　属性設定
        subSet画面項目属性(KeyCtrl.伝票印刷, Nothing, chkPrint)
        subSet画面項目属性(KeyCtrl.出荷店舗, lblOutTenpoCD, txtOutTenpo, lblOutTenpoNM)
        subSet画面項目属性(KeyCtrl.入荷店舗, lblInTenpoCD, txtInTenpo, lblInTenpoNM)
        subSet画面項目属性(KeyCtrl.担当者, lblTantoCD, txtTanto, lblTantoNM)
        subSet画面項目属性(KeyCtrl.備考, lblBiko, txtBiko)
        subSet画面項目属性(KeyCtrl.処理日付, lblSDate, txtSDate)
        subSet画面項目属性(KeyCtrl.伝票日付, lblDDate, txtDDate)
        subSet画面項目属性(KeyCtrl.伝票番号, lblDenp, txtDenp)

    End Sub

    ''' <summary>
    ''' Hides the caption label, input and name label first, then shows them again only when the
    ''' item's intLevel is above zero, so a level of 0 or less leaves the item hidden. Tab order
    ''' comes from intIndex, and any non-zero intTabStop allows tabbing in. The caption label and
    ''' name label may be Nothing, as for the print checkbox, but the input control must be given.
    ''' </summary>
    Private Sub subSet画面項目属性(ByVal intI As Integer, _
                            ByVal lbl項目名 As Label, ByVal NnsTxt As Control, _
                            Optional ByVal lblコメント As Label = Nothing)

        '設定項目初期化
        If lbl項目名 IsNot Nothing Then lbl項目名.Visible = False
        NnsTxt.Visible = False
        If lblコメント IsNot Nothing Then lblコメント.Visible = False

        '画面項目　属性設定
        With gudt項目Data(intI)
            If 0 < .intLevel Then
                If lbl項目名 IsNot Nothing Then lbl項目名.Visible = True
                NnsTxt.Visible = True                               '名称
                If lbl項目名 IsNot Nothing Then lbl項目名.Text = Trim(.strName)
                NnsTxt.TabIndex = .intIndex
                NnsTxt.TabStop = (.intTabStop <> 0)                      'Tabin禁止項目
                If lblコメント IsNot Nothing Then lblコメント.Visible = True
            End If
        End With

    End Sub
#End Region

#Region " Formキーイベント "

    ''' <summary>
    ''' SelectNextControl moves forward through tab-stop controls, including nested ones, and wraps
    ''' at the end, so Enter on the checkbox behaves like Tab.
    ''' </summary>
    Private Sub subNextCtrl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkPrint.KeyDown

        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

    End Sub

#End Region

#Region " 数値キー　イベント "

    Private Sub txtDenp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDenp.KeyDown

        ' Keys other than Enter are ignored, so the slip is only looked up or started when the
        ' user confirms the number.
        If e.KeyCode <> Keys.Enter Then Exit Sub

        '伝票情報の取得
        Select Case genmMode
            Case 処理Mode.新規
                ' In new mode nothing happens unless slip numbers are typed by hand. A blank
                ' number is filled from the sequence: pfcGetIdotzSEQ_999 must run first so that
                ' mintIdotzSEQ_999 holds the new value.
                If gbln伝票番号入力 Then
                    If txtDenp.Text = "" Then
                        gobjCommDB.pfcGetIdotzSEQ_999()
                        txtDenp.Text = gobjCommDB.mintIdotzSEQ_999.ToString
                        ' Repaints the number so it is visible before any check message from
                        ' sub新規表入力 appears.
                        txtDenp.Refresh()
                    End If
                    sub新規表入力()
                End If

            Case 処理Mode.変更, 処理Mode.削除
                ' Change and delete need the header keys to pass the search check. The slip is
                ' shown only when fncGet_1伝票 reports that it was loaded.
                If fncCheck_HeddaKey検索() = False Then Exit Sub
                If fncGet_1伝票(False) = True Then
                    sub表示_1伝票()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Starts entry of a new slip. The header keys are checked, the slip must not already exist,
    ''' and then the user's own store field is locked, the grid is given at least one row and the
    ''' grid is entered for input. Both the slip-number Enter handler and the slip-date Enter
    ''' handler call it.
    ''' </summary>
    Private Sub sub新規表入力()

        Dim strMsg As String

        If fncCheck_HeddaKeyValue() = False Then Exit Sub

        '既に存在するか?
        If fncGetDenpCount(True) > 0 Then
            strMsg = "既にこの伝票はあります。 処理を中止します。"
            Windows.Forms.MessageBox.Show(strMsg, "確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        '入力店舗
        If gint出庫入庫Mode = 入出庫Mode.入庫処理Mode Then
            txtInTenpo.Enabled = False
            cboInTenpo.Enabled = False
        Else
            txtOutTenpo.Enabled = False
            cboOutTenpo.Enabled = False
        End If

        '表初期化
        If mrsMEISAI.MaxMRows = 0 Then
            mrsMEISAI.MaxMRows = 1
            mrsMEISAI.RowHeaders(0, 0, 0).Caption = "*"
        End If

        'FkeyLabel設定
        sub処理区分Fkey設定(genmMode)

        ' The grid takes focus before the key actions, so a new row is inserted and editing starts
        ' in the grid the user is now on.
        mrsMEISAI.Focus()
        mrsMEISAI.KeyAction(MKeyAction.InsertRow)

        mrsMEISAI.KeyAction(MKeyAction.EnterCell)

    End Sub
#End Region

#Region "テキストボックス　バリデーション"

    ''' <summary>
    ''' Shows the store name for the typed code. fncCheck_CInt turns the text into the number used
    ''' for the lookup.
    ''' </summary>
    Private Sub txtOutTenpo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutTenpo.Validated

        '店舗名表示
        lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtOutTenpo.Text))
        lblOutTenpoNM.Refresh()

        '店舗名チェック
        If lblOutTenpoNM.Text <> C_NM_NG And txtInTenpo.Enabled = False Then

            If txtOutTenpo.Text = txtInTenpo.Text Then
                Dim strMsg As String = "出荷" & mXml画面定義.XmlTENPO & "と入荷" & mXml画面定義.XmlTENPO & "が同じです。"
                Windows.Forms.MessageBox.Show(strMsg, "確認", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtOutTenpo.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the incoming store name and warns when both store texts are equal. The comparison is
    ''' on text, so "012" and "12" do not count as the same store.
    ''' </summary>
    Private Sub txtInTenpo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInTenpo.Validated

        '店舗名表示
        lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtInTenpo.Text))
        lblInTenpoNM.Refresh()

        '店舗名チェック
        If lblInTenpoNM.Text <> C_NM_NG Then

            If txtOutTenpo.Text = txtInTenpo.Text Then
                ' The warning is held back while the mouse is over the outgoing store field or
                ' combo, and while mblnChk_Cancel marks programmatic setup or focus moves.
                If mblnFlagTenpoOutMouse = False And mblnChk_Cancel = False Then

                    Dim strMsg As String = "出荷" & mXml画面定義.XmlTENPO & "と入荷" & mXml画面定義.XmlTENPO & "が同じです。"
                    Windows.Forms.MessageBox.Show(strMsg, "確認", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtInTenpo.Focus()

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows the staff name for the typed code. An unknown code gives whatever fncGetNM_MyTable
    ''' returns for a missing entry.
    ''' </summary>
    Private Sub txtTanto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTanto.Validated

        '名称処理
        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
        lblTantoNM.Refresh()

    End Sub
#End Region

#Region "初期値　フォーカス設定"
    ''' <summary>
    ''' Writes start values into the header controls in KeyCtrl order, from 伝票印刷 to 伝票番号. An item is
    ''' written when its intInit is positive or when bln初期化 asks for a full reset. mblnChk_Cancel
    ''' stays True while the values are written so txtInTenpo_Validated does not warn, and it is
    ''' cleared at the end.
    ''' </summary>
    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)

        Dim lngI As Integer

        '初期値の設定
        For lngI = KeyCtrl.伝票印刷 To KeyCtrl.伝票番号

            If gudt項目Data(lngI).intInit > 0 Or bln初期化 Then

                mblnChk_Cancel = True
                Select Case lngI

                    Case KeyCtrl.伝票印刷      '印刷
                        ' strNewSet has to be text that CBool accepts, such as "True" or a number
                        ' where any non-zero value gives True.
                        chkPrint.Checked = CBool(gudt項目Data(lngI).strNewSet)

                    Case KeyCtrl.出荷店舗
                        ' The store on the user's own side gets gintIni処理店舗, unless that equals
                        ' C_本部店舗, in which case gintIni店舗 is used. In the other mode the field
                        ' takes the configured default and its name label is cleared.
                        If gint出庫入庫Mode = 入出庫Mode.出庫処理Mode Then
                            If gintIni処理店舗 <> C_本部店舗 Then
                                mctrlKey(lngI).Text = gintIni処理店舗.ToString
                                lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                            Else
                                mctrlKey(lngI).Text = gintIni店舗.ToString
                                lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                            End If
                        Else
                            mctrlKey(lngI).Text = gudt項目Data(lngI).strNewSet
                            lblOutTenpoNM.Text = ""
                        End If

                    Case KeyCtrl.入荷店舗
                        If gint出庫入庫Mode = 入出庫Mode.入庫処理Mode Then
                            If gintIni処理店舗 <> C_本部店舗 Then
                                mctrlKey(lngI).Text = gintIni処理店舗.ToString
                                lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                            Else
                                mctrlKey(lngI).Text = gintIni店舗.ToString
                                lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                            End If
                        Else
                            mctrlKey(lngI).Text = gudt項目Data(lngI).strNewSet
                            lblInTenpoNM.Text = ""
                        End If

                    Case KeyCtrl.担当者
                        mctrlKey(lngI).Text = glngIni担当者.ToString
                        lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)

                    Case KeyCtrl.処理日付, KeyCtrl.伝票日付
                        '0:表示なし 1:シェル日付 2:年月日で表示
                        Select Case fncCheck_CInt(gudt項目Data(lngI).strNewSet)
                            Case 0
                                mctrlKey(lngI).Text = ""
                            Case Else   '1,2
                                mctrlKey(lngI).Text = Format(Today, "yyyy/MM/dd")
                        End Select

                    Case KeyCtrl.伝票番号      '伝票番号
                        '初期化
                        If gbln伝票番号入力 Or bln初期化 Then
                            mctrlKey(lngI).Text = gudt項目Data(lngI).strNewSet
                        End If
                    Case Else
                        mctrlKey(lngI).Text = gudt項目Data(lngI).strNewSet
                End Select

            End If
        Next

        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Gives focus to the first item between 出荷店舗 and 伝票番号 that has a positive intFocus. In new
    ''' mode, if that item is the slip number, the incoming store is focused instead. When no item
    ''' asks for focus the incoming store is used, and mblnChk_Cancel is held True while focus
    ''' moves.
    ''' </summary>
    Private Sub subSetFocus_KeyControl()

        Dim lngI As Integer

        '初期値の設定
        mblnChk_Cancel = True
        For lngI = KeyCtrl.出荷店舗 To KeyCtrl.伝票番号

            If gudt項目Data(lngI).intFocus > 0 Then
                If genmMode = 処理Mode.新規 And lngI = KeyCtrl.伝票番号 Then
                    txtInTenpo.Focus()
                Else
                    mctrlKey(lngI).Focus()
                End If
                mblnChk_Cancel = False
                Exit Sub
            End If

        Next

        mctrlKey(KeyCtrl.入荷店舗).Focus()
        mblnChk_Cancel = False

    End Sub
#End Region

#Region "キー項目「必須」入力チェック"

    ''' <summary>
    ''' Full header check before a new slip is entered, done in stages that stop at the first error.
    ''' Blank fields are checked in KeyCtrl order (the note is skipped), then the stores and staff
    ''' must exist in their tables, then the two stores must differ. A message is shown and the
    ''' offending field is focused, and the function returns False. If all checks pass, a slip
    ''' number of zero still returns False without any message.
    ''' </summary>
    Private Function fncCheck_HeddaKeyValue() As Boolean
        Dim strMsg As String
        Dim lngI As Integer

        strMsg = ""
        For lngI = KeyCtrl.出荷店舗 To KeyCtrl.伝票番号

            If lngI <> KeyCtrl.備考 Then   '備考

                Select Case mctrlKey(lngI).Text
                    Case ""
                        Select Case lngI
                            Case KeyCtrl.出荷店舗      '出荷店舗
                                strMsg = "出荷" & mXml画面定義.XmlTENPO & "番号の入力がありません"
                            Case KeyCtrl.入荷店舗      '入荷店舗
                                strMsg = "入荷" & mXml画面定義.XmlTENPO & "番号の入力がありません"
                            Case KeyCtrl.担当者
                                strMsg = mXml画面定義.XmlTANTO & "の入力がありません"
                            Case KeyCtrl.処理日付
                                strMsg = "処理日の入力がありません"
                            Case KeyCtrl.伝票日付
                                strMsg = "伝票日付の入力がありません"
                            Case KeyCtrl.伝票番号
                                strMsg = "伝票番号の入力がありません"
                        End Select

                        ' Leaving the loop keeps lngI on the blank item, so the focus call below
                        ' lands on the field named in the message.
                        Exit For

                End Select

            End If

        Next

        If strMsg <> "" Then
            Windows.Forms.MessageBox.Show(strMsg, "確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(lngI).Focus()
            Return False
        End If

        '出荷店舗番号の存在チェック
        If fncGetNM_MyTable(gdtbTENPO, CInt(txtOutTenpo.Text)) = C_NM_NG Then
            strMsg = "出荷" & mXml画面定義.XmlTENPO & "番号の登録がありません"
            lngI = KeyCtrl.出荷店舗
        End If
        '入荷店舗番号の存在チェック
        If strMsg = "" Then
            If fncGetNM_MyTable(gdtbTENPO, CInt(txtInTenpo.Text)) = C_NM_NG Then
                strMsg = "入荷" & mXml画面定義.XmlTENPO & "番号の登録がありません"
                lngI = KeyCtrl.入荷店舗
            End If
        End If

        '担当者番号の存在チェック
        If strMsg = "" Then
            If fncGetNM_MyTable(gdtbTANTO, CInt(txtTanto.Text)) = C_NM_NG Then
                strMsg = mXml画面定義.XmlTANTO & "番号の登録がありません"
                lngI = KeyCtrl.担当者
            End If
        End If

        If strMsg = "" Then
            '同じ店舗チェック( 出荷店舗 = 入荷店舗 )　エラーとする
            If txtOutTenpo.Text = txtInTenpo.Text Then
                strMsg = "出荷" & mXml画面定義.XmlTENPO & "と入荷" & mXml画面定義.XmlTENPO & "が同じです。"
                ' Focus goes to the store on the other side, because sub新規表入力 locks the user's own
                ' store. In receive mode that means the outgoing store.
                If gint出庫入庫Mode = 入出庫Mode.入庫処理Mode Then
                    lngI = KeyCtrl.出荷店舗
                Else
                    lngI = KeyCtrl.入荷店舗
                End If
            End If
        End If


        If strMsg <> "" Then
            Windows.Forms.MessageBox.Show(strMsg, "確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(lngI).Focus()
            Return False
        End If

        ' A number that parses to zero, such as "000", is rejected with no message.
        If CInt(mctrlKey(KeyCtrl.伝票番号).Text.Trim) = 0 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Lighter check used before loading a slip for change or delete. A field counts as missing
    ''' when fncCheck_CLng gives 0, so both blank and "0" fail. Staff and slip date are skipped by
    ''' Continue For, so a blank staff field still passes, while a slip number of "0" brings up the
    ''' slip-number message.
    ''' </summary>
    Private Function fncCheck_HeddaKey検索() As Boolean
        Dim strMsg As String
        Dim lngI As Integer

        strMsg = ""
        For lngI = KeyCtrl.出荷店舗 To KeyCtrl.伝票番号

            If lngI <> KeyCtrl.備考 Then  '備考

                If fncCheck_CLng(mctrlKey(lngI).Text) = 0 Then

                    Select Case lngI
                        Case KeyCtrl.出荷店舗      '出荷店舗
                            strMsg = "出荷" & mXml画面定義.XmlTENPO & "番号の入力がありません"
                        Case KeyCtrl.入荷店舗      '入荷店舗
                            strMsg = "入荷" & mXml画面定義.XmlTENPO & "番号の入力がありません"
                        Case KeyCtrl.担当者      '担当者
                            Continue For
                        Case KeyCtrl.処理日付      '処理日付
                            strMsg = "処理日の入力がありません"
                        Case KeyCtrl.伝票日付      '伝票日付
                            Continue For
                        Case KeyCtrl.伝票番号      '伝票番号
                            strMsg = "伝票番号の入力がありません"
                    End Select
                    Exit For

                End If

            End If

        Next

        If strMsg <> "" Then
            Windows.Forms.MessageBox.Show(strMsg, "確認", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(lngI).Focus()
            Return False
        End If

        Return True

    End Function

#End Region

#Region " キーイベント共通 "
    ''' <summary>
    ''' Shows the guide message of the focused header item. The control's Tag must hold its KeyCtrl
    ''' index into gudt項目Data.
    ''' </summary>
    Private Sub KeyControl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
        Handles txtSDate.GotFocus, txtDDate.GotFocus, chkPrint.GotFocus, _
                txtDenp.GotFocus, txtBiko.GotFocus, _
                txtOutTenpo.GotFocus, txtInTenpo.GotFocus, txtTanto.GotFocus

        Dim lngIndx As Integer

        'メッセージを残すか
        If gblnFlgGuidMsg残す Then
            gblnFlgGuidMsg残す = False
            Exit Sub
        End If

        lngIndx = CInt(CType(sender, Control).Tag)
        CntFP.mcntFPstrMsg = gudt項目Data(lngIndx).strMemo1
        CntFP.cntsubFP_Disp(5)

    End Sub
#End Region

#Region " TEXT・COMBO画像ボタン・ラベル　DoubleClick イベント "

#Region " 拠点マスター検索 "
    'Tenpo検索　マスター処理　　検索・登録 時に使用

    Private Sub txtOutTenpo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOutTenpo.KeyDown

        Dim lngFindIndx As Integer
        Dim lngCD As Long

        ' Home opens the master search with the same index as the double-click handler. A result
        ' above -1 means a code was picked. Otherwise the name label is refilled from the current
        ' text, because the search was given that label.
        If e.KeyCode = Keys.Home Then
            lngFindIndx = 3
            lngCD = fnc検索ByMasterGet(lngFindIndx, lblOutTenpoNM)
            If lngCD > -1 Then
                txtOutTenpo.Text = lngCD.ToString
            Else
                lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtOutTenpo.Text))
            End If
        End If
        lblOutTenpoNM.Refresh()

    End Sub

    Private Sub txtOutTenpo_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                  Handles txtOutTenpo.DoubleClick, lblOutTenpoCD.Click

        Dim lngFindIndx As Integer
        Dim lngCD As Long

        lngFindIndx = 3        '店舗
        ' The search is only offered while the field is enabled, so the user's own locked store
        ' cannot be changed this way. After a pick focus moves on to the incoming store, and after
        ' a cancel it stays on this field.
        If txtOutTenpo.Enabled Then
            lngCD = fnc検索ByMasterGet(lngFindIndx, lblOutTenpoNM)
            If lngCD > -1 Then
                txtOutTenpo.Text = lngCD.ToString
                txtInTenpo.Focus()
            Else
                lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtOutTenpo.Text))
                txtOutTenpo.Focus()
            End If
            lblOutTenpoNM.Refresh()
        End If

    End Sub

    Private Sub txtInTenpo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInTenpo.KeyDown

        Dim lngFindIndx As Integer
        Dim lngCD As Long

        If e.KeyCode = Keys.Home Then
            lngFindIndx = 3
            lngCD = fnc検索ByMasterGet(lngFindIndx, lblInTenpoNM)
            If lngCD > -1 Then
                txtInTenpo.Text = lngCD.ToString
            Else
                lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtInTenpo.Text))
            End If
        End If
        lblInTenpoNM.Refresh()

    End Sub

    Private Sub txtInTenpo_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                  Handles txtInTenpo.DoubleClick, lblInTenpoCD.Click

        Dim lngFindIndx As Integer
        Dim lngCD As Long

        lngFindIndx = 3        '店舗
        ' Same as the outgoing store, but a pick moves focus on to the staff field.
        If txtInTenpo.Enabled Then
            lngCD = fnc検索ByMasterGet(lngFindIndx, lblInTenpoNM)
            If lngCD > -1 Then
                txtInTenpo.Text = lngCD.ToString
                txtTanto.Focus()
            Else
                lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(txtInTenpo.Text))
                txtInTenpo.Focus()
            End If
            lblInTenpoNM.Refresh()
        End If

    End Sub

    Private Sub txtTanto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanto.KeyDown

        Dim lngFindIndx As Integer
        Dim lngCD As Long

        If e.KeyCode = Keys.Home Then
            ' Home opens the staff master search. The index matches the one used by the staff
            ' double-click handler.
            lngFindIndx = 14 '担当者
            lngCD = fnc検索ByMasterGet(lngFindIndx, lblTantoNM)
            If lngCD > -1 Then
                txtTanto.Text = lngCD.ToString
            Else
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
            End If
            lblTantoNM.Refresh()
        End If

    End Sub

    Private Sub txtTanto_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                  Handles txtTanto.DoubleClick, lblTantoCD.Click

        Dim lngFindIndx As Integer
        Dim lngCD As Long

        lngFindIndx = 14       '担当者
        ' After a staff pick focus moves on to the note field.
        If txtTanto.Enabled Then
            lngCD = fnc検索ByMasterGet(lngFindIndx, lblTantoNM)
            If lngCD > -1 Then
                txtTanto.Text = lngCD.ToString
                txtBiko.Focus()
            Else
                lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, fncCheck_CInt(txtTanto.Text))
                txtTanto.Focus()
            End If
            lblTantoNM.Refresh()
        End If

    End Sub

#End Region

#Region "コンボボックス　ドロップダウン　イベント"

    ''' <summary>
    ''' The combo is widened by the width of the name label while its list is open. The close
    ''' handler takes off the same width, so these two handlers must stay paired.
    ''' </summary>
    Private Sub cboOutTenpo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOutTenpo.DropDown
        cboOutTenpo.Width += lblOutTenpoNM.Width
    End Sub

    ''' <summary>
    ''' Closing the list also moves focus on to the next header field, the incoming store.
    ''' </summary>
    Private Sub cboOutTenpo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOutTenpo.DropDownClosed
        cboOutTenpo.Width -= lblOutTenpoNM.Width
        txtInTenpo.Focus()
    End Sub

    ''' <summary>
    ''' SelectedIndex is used directly as a row index into gdtbTENPO, so the combo items must be in
    ''' the same order as the table rows, which supply the CD and NM columns.
    ''' </summary>
    Private Sub cboOutTenpo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOutTenpo.SelectionChangeCommitted
        txtOutTenpo.Text = gdtbTENPO.Rows(cboOutTenpo.SelectedIndex).Item("CD").ToString
        lblOutTenpoNM.Text = gdtbTENPO.Rows(cboOutTenpo.SelectedIndex).Item("NM").ToString
    End Sub

    Private Sub cboInTenpo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInTenpo.DropDown
        cboInTenpo.Width += lblInTenpoNM.Width
    End Sub

    Private Sub cboInTenpo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInTenpo.DropDownClosed
        cboInTenpo.Width -= lblInTenpoNM.Width
        txtTanto.Focus()
    End Sub

    Private Sub cboInTenpo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInTenpo.SelectionChangeCommitted
        txtInTenpo.Text = gdtbTENPO.Rows(cboInTenpo.SelectedIndex).Item("CD").ToString
        lblInTenpoNM.Text = gdtbTENPO.Rows(cboInTenpo.SelectedIndex).Item("NM").ToString
    End Sub

    Private Sub cboTanto_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDown
        cboTanto.Width += lblTantoNM.Width
    End Sub

    Private Sub cboTanto_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.DropDownClosed
        cboTanto.Width -= lblTantoNM.Width
        txtBiko.Focus()
    End Sub

    ''' <summary>
    ''' Same row-index rule as the store combos, here against gdtbTANTO.
    ''' </summary>
    Private Sub cboTanto_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.SelectionChangeCommitted
        txtTanto.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("CD").ToString
        lblTantoNM.Text = gdtbTANTO.Rows(cboTanto.SelectedIndex).Item("NM").ToString
    End Sub

#End Region

#Region "日付検索　ＤｏｕｂｌｅＣｌｉｃｋ "

    ''' <summary>
    ''' The calendar is opened on this text box. Focus moves on to the slip date only when the
    ''' calendar's mblnOutFlag is set after it closes.
    ''' </summary>
    Private Sub txtSDate_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                  Handles txtSDate.DoubleClick

        subShowCalendar(sender)

        If mFrmMCalender.mblnOutFlag Then txtDDate.Focus()

    End Sub
    ''' <summary>
    ''' The label click opens the same calendar for the processing date.
    ''' </summary>
    Private Sub lblSDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblSDate.Click

        subShowCalendar(txtSDate)

        If mFrmMCalender.mblnOutFlag Then txtDDate.Focus()

    End Sub

    Private Sub txtSDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate.KeyDown

        If e.KeyCode = Keys.Home Then

            subShowCalendar(sender)

            If mFrmMCalender.mblnOutFlag Then txtDDate.Focus()

        End If

    End Sub

    Private Sub txtDDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtDDate.DoubleClick

        ' After a date is taken from the calendar, focus moves on to the slip number.
        subShowCalendar(sender)

        If mFrmMCalender.mblnOutFlag Then txtDenp.Focus()

    End Sub

    Private Sub lblDDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDDate.Click

        subShowCalendar(txtDDate)

        If mFrmMCalender.mblnOutFlag Then txtDenp.Focus()

    End Sub

    Private Sub txtDDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDDate.KeyDown

        ' Home opens the calendar. Enter finishes the slip date: in new mode without hand-typed
        ' numbers the header is complete here, so entry starts directly. Otherwise focus goes to
        ' the slip number, whose own Enter handler does the rest.
        If e.KeyCode = Keys.Home Then
            '日付カレンダー
            subShowCalendar(txtDDate)
            If mFrmMCalender.mblnOutFlag Then txtDenp.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            '日付入力後の処理

            If gbln伝票番号入力 = False And genmMode = 処理Mode.新規 Then
                ' Pending window messages are processed before new-slip entry starts.
                My.Application.DoEvents()
                sub新規表入力()
            Else
                txtDenp.Focus()
            End If

        End If

    End Sub

#End Region

#Region "テキストボックス　MouseClick イベント"

    Private Sub txtOutTenpo_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOutTenpo.MouseClick

    End Sub

    Private Sub txtOutTenpo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtOutTenpo.MouseDown

    End Sub

    ''' <summary>
    ''' Marks that the mouse is over the outgoing store field or combo. txtInTenpo_Validated reads
    ''' this to hold back its warning, and MouseLeave clears it.
    ''' </summary>
    Private Sub txtOutTenpo_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutTenpo.MouseEnter, cboOutTenpo.MouseEnter
        mblnFlagTenpoOutMouse = True
    End Sub

    Private Sub txtOutTenpo_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutTenpo.MouseLeave, cboOutTenpo.MouseLeave
        mblnFlagTenpoOutMouse = False
    End Sub

#End Region

#End Region

#Region " 明細部 "
#Region "呼出スプレッド　CellNotify イベント"
    ''' <summary>
    ''' On the F検索 notification the active row's chkDelete value is toggled between 0 and 1. The
    ''' same value is copied into gudtMeisai at the row index plus one, for example grid row 0 into
    ''' gudtMeisai(1), and then subTotal_Mrs recalculates the totals.
    ''' </summary>
    Private Sub mrsMEISAI_CellNotify(sender As Object, e As MCellNotifyEventArgs) Handles mrsMEISAI.CellNotify

        Dim lngRowIndx As Integer

        lngRowIndx = mrsMEISAI.ActiveMRowIndex

        Select Case e.Name

            Case CellNotifyEvents.ActiveCellMessage
            Case F検索
                If CInt(mrsMEISAI.Item(lngRowIndx, "chkDelete").Value) = 0 Then
                    mrsMEISAI.Item(lngRowIndx, "chkDelete").Value = 1
                    gudtMeisai(lngRowIndx + 1).intchkDelete = 1
                Else
                    mrsMEISAI.Item(lngRowIndx, "chkDelete").Value = 0
                    gudtMeisai(lngRowIndx + 1).intchkDelete = 0
                End If
                subTotal_Mrs()
        End Select

    End Sub
#End Region
    ''' <summary>
    ''' mblnBUMON is a one-shot redirect that moves editing into the BUMON column once and is then
    ''' cleared. Afterwards the guide text is chosen by column: for chkDelete, new mode asks whether
    ''' to cancel the row, and other modes ask whether to delete it. Columns not listed keep the
    ''' previous message, which is shown again.
    ''' </summary>
    Private Sub mrsMEISAI_EnterEdit(sender As Object, e As MEnterEditEventArgs) Handles mrsMEISAI.EnterEdit

        If mblnBUMON = True Then
            mrsMEISAI.ActiveCellKey = "BUMON"
            mblnBUMON = False
        End If

        Select Case mrsMEISAI.ActiveCellKey

            Case "JAN"
                CntFP.mcntFPstrMsg = mXml画面定義.XmlSYOHN & "コードを入力して下さい。 Homeｷｰ 又は ﾀﾞﾌﾞﾙｸﾘｯｸ で商品検索"

            Case "BUMON"
                CntFP.mcntFPstrMsg = mXml画面定義.XmlBUMON & "コードを入力して下さい"

            Case "KOSU"
                CntFP.mcntFPstrMsg = "数量を入力して下さい"

            Case "DKIN"
                CntFP.mcntFPstrMsg = "原単価を確認、入力して下さい"

            Case "UKIN"
                CntFP.mcntFPstrMsg = "売単価を確認、入力して下さい"

            Case "chkDelete"
                If genmMode = 処理Mode.新規 Then
                    CntFP.mcntFPstrMsg = "この行を取り消す（登録しない）場合、チェックして下さい"
                Else
                    CntFP.mcntFPstrMsg = "この行を削除する場合、チェックして下さい"
                End If

        End Select
        CntFP.cntsubFP_Disp(5)

    End Sub

    Private Sub mrsMEISAI_MRowInserted(sender As Object, e As MRowInsertedEventArgs) Handles mrsMEISAI.MRowInserted

    End Sub

#End Region

End Class

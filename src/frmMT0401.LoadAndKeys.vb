' Runs the load, key-handling and function-key logic of a stock transfer slip form that moves
' goods between an issuing store and a receiving store. Load reads the screen-definition XML and
' sets grid and panel defaults. Shown clears the screen and then runs subInitDB, which fetches
' master tables, the staff member and the slip number. After that, the F-key handler switches the
' shared genmMode among 新規, 変更 and 削除. sub処理区分画面設定 and mblnFkeyUse then decide colours, enabled
' fields and available keys. The mblnChk_Cancel flag is raised around screen resets and
' cancel-type mouse presses so that subTANTO_Get skips its staff lookup.
Imports NnsTextBox.NnsTextBox
Imports GrapeCity.Win.MultiRow
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

#Region " 共通定数・変数 "

#End Region

#Region " マスターサーチ項目変数 "
    ''' <summary>
    ''' Puts a default caption into each master label the screen-definition XML left empty. Only a
    ''' label that the XML supplies rebuilds the matching "未登録" or "扱い" message globals. When a
    ''' label falls back to its default, those messages keep whatever value they already had. The
    ''' supplier label has no message to rebuild.
    ''' </summary>
    Private Sub subCheckMasterName()
        If mXml画面定義.XmlTENPO Is Nothing Then
            mXml画面定義.XmlTENPO = "店舗"
        Else
            gstrMsg店舗未登録 = mXml画面定義.XmlTENPO & " 未登録"
        End If

        If mXml画面定義.XmlBUMON Is Nothing Then
            mXml画面定義.XmlBUMON = "部門"
        Else
            gstrMsg部門未登録 = mXml画面定義.XmlBUMON & " 未登録"
            gstrMsg部門扱い = mXml画面定義.XmlBUMON & "扱い"
        End If

        If mXml画面定義.XmlSIIRE Is Nothing Then
            mXml画面定義.XmlSIIRE = "仕入先"
        End If

        If mXml画面定義.XmlSYOHN Is Nothing Then
            mXml画面定義.XmlSYOHN = "商品"
        Else
            gstrMsg商品未登録 = mXml画面定義.XmlSYOHN & " 未登録"
        End If

        If mXml画面定義.XmlTANTO Is Nothing Then
            mXml画面定義.XmlTANTO = "担当者"
        Else
            gstrMsg担当者未登録 = mXml画面定義.XmlTANTO & " 未登録"
        End If

    End Sub
#End Region

    ''' <summary>
    ''' The call order matters: the screen-definition XML must be read before subCheckMasterName and
    ''' the panel and grid setup, because they all read mXml画面定義.
    ''' </summary>
    Private Sub frmMT0401_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Reuses the shared DB object if another form already created it, so its connection is
        ' shared.
        If gobjCommDB Is Nothing Then gobjCommDB = New clsCommDB.mclsCommDB

        ' Records whether the connection was closed at load, so FormClosed closes it only in that
        ' case and leaves a caller's open connection alone.
        mIniCnnState = gobjCommDB.mcnnMate.State
        genmMode = 処理Mode.新規

        ' A failed start-up ends the whole process with End, not just this form.
        If fncStartMain() = False Then
            End
        End If

        subXml_画面定義_Read()

        'サーチ系のマスターで項目名称が変わるものをチェックする
        Call subCheckMasterName()

        subInit_HeadPanel()

        '初期画面表示時のFキー制御
        subInit_FuncPanel(mblnFkeyUse)

        'グリッド属性設定
        subSet_MrsPropaty()

        ' ASP mode is off unless the clsCommDB.dll version check below enables it; sub画面初期化 uses
        ' it to disable the F設定 key.
        Me.mblnModeASP = False
        Dim verinfo As System.Diagnostics.FileVersionInfo
        Dim vername As String
        Dim vernumber As Double

        verinfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(gstrAPL_PATH & "\clsCommDB.dll")
        vername = verinfo.ProductVersion.Replace(".", "")
        vernumber = Val(vername)

        If vernumber >= 2050 Then
            If gobjCommDB.gintSYS_TYPE = 1 Then
                Me.mblnModeASP = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' The screen is cleared with key reset first, and subInitDB runs only after the form is
    ''' visible, so its progress message can be painted.
    ''' </summary>
    Private Sub frmMT0401_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        sub画面初期化(True)

        '初期画面表示時のFキー制御
        subFkey_Function()

        '１ページの行数を表示
        CntHP.mcntHP_Disp()

        '再描画（ステータスが残る現象対応）
        Refresh()

        subInitDB()

    End Sub

    Private Sub frmMT0401_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Writes back the staff member and level chosen during this session, plus the last CSV
        ' path, before the common shutdown routine runs.
        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        '---------------------------------------------------------------------------------------------
        ' 機能    : Xmlファイルに書きこむ
        ' 返り値  : None
        '
        ' 機能説明: 今回の起動中に変更された値を書きこむ
        '
        ' 備考    : なにも変更しないのであれば、Xmlファイルは存在する必要はない。
        '---------------------------------------------------------------------------------------------
        gobjCommDB.psb共通終了()
        If mIniCnnState = ConnectionState.Closed Then
            gobjCommDB.mcnnMate.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads master data, the staff member and the slip number, then sets the store fields for the
    ''' current in/out mode. An error text from fncInitDB ends the application after it is shown.
    ''' </summary>
    Private Sub subInitDB()
        Dim strMsg As String

        CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(5)
        ' Forces the footer to repaint now, because fncInitDB runs on the UI thread and the
        ' message would otherwise not appear until it returns.
        Me.CntFP.Refresh()
        strMsg = fncInitDB()
        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        subMF_Index_Get_Tenpo(Me.cboOutTenpo)
        subMF_Index_Get_Tanto(Me.cboTanto)
        subMF_Index_Get_Bumon(Nothing)

        ' The receiving-store combo is bound straight to the shared store table and shows its NM
        ' column.
        With Me.cboInTenpo
            .DataSource = gdtbTENPO
            .DisplayMember = "NM"
        End With


        Me.lblPrinter.Text = fncCheckPrinter(mXml画面定義.XmlMyPrinter.Trim)


        ' Validates the saved staff code without asking for a password. The loop repeats the check
        ' until the header holds a positive staff code.
        subTANTO_Get(False)
        CntHP.mcntHP_NAME(8) = glngIni担当者.ToString
        Do Until CLng(CntHP.mcntHP_NAME(8)) > 0
            subTANTO_Get(False)
        Loop

        '1ページの行数を表示
        CntHP.mcntHP_Disp()

        ' With decimal quantities enabled, template cell (3,1) gets a number editor with two
        ' decimals, so 1234.5 is shown as 1,234.50. The edited template is assigned back to the
        ' grid.
        If gbln数量小数桁 = True Then
            Dim editor1 As GrapeCity.Win.ElTabelle.Editors.NumberEditor
            Dim objTemplate As GrapeCity.Win.ElTabelle.Template
            objTemplate = Me.mrsMEISAI.Template
            editor1 = New GrapeCity.Win.ElTabelle.Editors.NumberEditor
            editor1.SpinOnKeys = False
            editor1.Format = New GrapeCity.Win.ElTabelle.Editors.NumberFormat("###,###,##0.00", "", "", "-", "", "", "")
            editor1.DisplayFormat = New GrapeCity.Win.ElTabelle.Editors.NumberFormat("###,###,##0.00", "", "", "-", "", "", "")
            objTemplate.Cells(3, 1).Editor = editor1
            mrsMEISAI.Template = objTemplate
        End If


        With mrsMEISAI
            ' Column captions follow the master labels. With the default label 商品, column 0 reads
            ' "商品コード*".
            .ColumnHeaders(0, 0).Caption = mXml画面定義.XmlSYOHN & "コード*"
            .ColumnHeaders(1, 0).Caption = mXml画面定義.XmlSYOHN & "名称"
            .ColumnHeaders(4, 0).Caption = mXml画面定義.XmlBUMON & "*"
            .ColumnHeaders(5, 0).Caption = mXml画面定義.XmlBUMON & "名称"
            If gblnUseZAIKO Then .ColumnHeaders(7, 0).Caption = "移動元 在庫数"
        End With

        ' A second reset with blnKeyInit False re-enables key fields, sets the F keys and empties
        ' the detail grid and arrays.
        sub画面初期化(False)
        Me.txtTanto.Text = glngIni担当者.ToString
        Me.lblTantoNM.Text = fncGetNM_MyTable(gdtbTANTO, glngIni担当者)

        ' When slip numbers are not typed by hand, the next sequence number is fetched now. It is
        ' kept in mintNewDenp so mode switches can clear it and 中止, 新規 and 実行 can restore it.
        If Not gbln伝票番号入力 Then
            gobjCommDB.pfcGetIdotzSEQ_999()
            mintNewDenp = gobjCommDB.mintIdotzSEQ_999
            Me.txtDenp.Text = mintNewDenp.ToString
        End If

        ' In receiving mode, a branch's own store is fixed as the receiving store and locked, and
        ' focus starts on the issuing store. Head office may choose both stores.
        If gint出庫入庫Mode = 入出庫Mode.入庫処理Mode Then
            If gintIni処理店舗 <> C_本部店舗 Then
                Me.txtInTenpo.Text = gintIni処理店舗.ToString
                Me.txtInTenpo.Enabled = False
                Me.cboInTenpo.Enabled = False
                Me.lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
            Else
                Me.txtInTenpo.Text = gintIni店舗.ToString
                Me.lblInTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
            End If

            ' The issuing store starts from its configured default, and its name label is left
            ' blank.
            Me.txtOutTenpo.Text = gudt項目Data(KeyCtrl.出荷店舗).strNewSet
            Me.lblOutTenpoNM.Text = ""
            Me.txtOutTenpo.Focus()
        Else
            ' In issuing mode, a branch's store is fixed as the issuing store and focus moves to
            ' the receiving store. In any other case the issuing store defaults to gintIni店舗.
            If (gintIni処理店舗 <> C_本部店舗) And _
               gint出庫入庫Mode = 入出庫Mode.出庫処理Mode Then
                Me.txtOutTenpo.Text = gintIni処理店舗.ToString
                Me.txtOutTenpo.Enabled = False
                Me.cboOutTenpo.Enabled = False
                Me.lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                Me.txtInTenpo.Focus()
            Else
                Me.txtOutTenpo.Text = gintIni店舗.ToString
                Me.lblOutTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                Me.txtOutTenpo.Focus()
            End If
        End If

        ' Clears the flag that sub画面初期化 raised, so later staff checks run again.
        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Copies every entry of mblnFkeyUse from 1 to C_MAX_Fkey into the function panel and redraws
    ''' it with display mode 1. Set the flags first, then call this.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim i As Integer
        For i = 1 To C_MAX_Fkey
            CntFP.mcntFPintF_FUNC(i) = mblnFkeyUse(i)
        Next
        CntFP.cntsubFP_Disp(1)
    End Sub

    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

#Region "subroutine"

    ''' <summary>
    ''' blnKeyInit True only resets the key fields and totals. False also re-enables key controls,
    ''' resets the F-key set, clears the grid and resizes the detail arrays. mblnChk_Cancel is held
    ''' True for the whole routine so that subTANTO_Get does nothing while fields are being reset.
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)

        mblnChk_Cancel = True
        subInit_KeyControl(blnKeyInit)

        '終計の初期化
        With Me
            Me.lblTkosu.Text = "0"
            Me.lblTDkei.Text = "0"
            Me.lblTUkei.Text = "0"
        End With

        sub処理区分画面設定(genmMode)
        If blnKeyInit = False Then
            With Me

                If Not .pnlKey.Enabled Then .pnlKey.Enabled = True

                ' The re-enabling matches the locks set in subInitDB. In receiving mode the
                ' receiving store unlocks only for head office, and the issuing store always
                ' unlocks.
                If gint出庫入庫Mode = 入出庫Mode.入庫処理Mode Then

                    If gintIni処理店舗 = C_本部店舗 Then
                        If Not .txtInTenpo.Enabled Then .txtInTenpo.Enabled = True
                        If Not .cboInTenpo.Enabled Then .cboInTenpo.Enabled = True
                    End If

                    If Not .txtOutTenpo.Enabled Then .txtOutTenpo.Enabled = True
                    If Not .cboOutTenpo.Enabled Then .cboOutTenpo.Enabled = True
                Else
                    ' The issuing store unlocks only for head office or in transfer mode. The
                    ' receiving store always unlocks here.
                    If gintIni処理店舗 = C_本部店舗 Or gint出庫入庫Mode = 入出庫Mode.移動処理Mode Then
                        If Not .txtOutTenpo.Enabled Then .txtOutTenpo.Enabled = True
                        If Not .cboOutTenpo.Enabled Then .cboOutTenpo.Enabled = True
                    End If

                    If Not .txtInTenpo.Enabled Then .txtInTenpo.Enabled = True
                    If Not .cboInTenpo.Enabled Then .cboInTenpo.Enabled = True
                End If

                If Not .txtSDate.Enabled Then .txtSDate.Enabled = True
                If Not .txtDDate.Enabled Then .txtDDate.Enabled = True
                If gbln伝票番号入力 Then
                    If Not .txtDenp.Enabled Then .txtDenp.Enabled = True
                End If

                ' Restores the name-label colour; presumably validation recolours these labels
                ' elsewhere.
                .lblOutTenpoNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblInTenpoNM.BackColor = Color.FromArgb(192, 255, 255)
                .lblTantoNM.BackColor = Color.FromArgb(192, 255, 255)
            End With

            mblnFkeyUse(F終了) = True
            mblnFkeyUse(F中止) = True
            mblnFkeyUse(F新規) = True
            mblnFkeyUse(F変更) = True
            mblnFkeyUse(F削除) = True
            mblnFkeyUse(F印刷) = True
            ' Search is offered only in 変更 and 削除, because new slips have nothing to look up. F設定
            ' is hidden in ASP mode.
            If genmMode = 処理Mode.新規 Then
                mblnFkeyUse(F検索) = False
            Else
                mblnFkeyUse(F検索) = True
            End If
            mblnFkeyUse(F実行) = False
            mblnFkeyUse(F担当) = True
            mblnFkeyUse(F設定) = Not Me.mblnModeASP
            Me.subFkey_Function()

            ' The grid is cleared only when it holds rows. The detail and initial-value arrays are
            ' always reallocated at C_SIZE_INIT.
            If 0 < Me.mrsMEISAI.MaxMRows Then
                Me.mrsMEISAI.Clear()
                Me.mrsMEISAI.MaxMRows = 0
            End If
            ReDim gudtMeisai(C_SIZE_INIT)
            ReDim gudtIniValue(C_SIZE_INIT)

        End If
        mblnChk_Cancel = False

        Me.mblnFlagTenpoOutMouse = False

    End Sub

    ''' <summary>
    ''' Checks the staff code shown in header slot 8. When blnCheck is False, or the staff member
    ''' has password 0, the code is accepted directly. Otherwise the password dialog must return the
    ''' matching value. mblnERR_On stays True unless subTANTO_OK runs. The whole check is skipped
    ''' while mblnChk_Cancel is set, and the flag is always cleared at the end.
    ''' </summary>
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        Dim lngTanto As Long
        Dim intRec As Integer
        Dim blnExistMaster As Boolean

        ' The same selector, -14, is passed to fnc検索ByMasterGet by the F担当 key.
        intRec = -14

        mblnERR_On = True

        If mblnChk_Cancel = False Then
            lngTanto = CType(CntHP.mcntHP_NAME(8), Long)
            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTanto
            blnExistMaster = gobjTanto.fncTANTO_Check

            If blnExistMaster Then

                If blnCheck = False Then
                    subTANTO_OK(lngTanto)

                ElseIf gobjTanto.mintPassWord = 0 Then
                    subTANTO_OK(lngTanto)

                Else
                    gobjPassWord.ShowDialog()
                    If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                        subTANTO_OK(lngTanto)
                    Else
                        Dim strMsg As String

                        strMsg = "パスワードが違います。" & mXml画面定義.XmlTANTO & "入力できません"

                        Call MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        mblnERR_On = True
                        fnc検索ByMasterGet(intRec, Nothing)
                    End If

                End If
            Else
                ' An unknown code shows the "未登録" text in the name slot and opens the master
                ' search.
                CntHP.mcntHP_NAME(9) = mXml画面定義.XmlTANTO & "未登録"

                mblnERR_On = True
                fnc検索ByMasterGet(intRec, Nothing)

            End If
        End If

        '1ページの行数を表示
        CntHP.mcntHP_Disp()
        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Accepts a staff member: the header shows the code padded to five digits (42 becomes 00042)
    ''' with the name. The session globals that FormClosed saves are updated, and the error flag is
    ''' cleared.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False

    End Sub

    'Xmlファイル変換サブルーチン（追加）　2006/11/10
    Private Sub subSaveMyXML()

        Dim xmlStreamW As System.IO.StreamWriter
        Dim xmlSerialzr As System.Xml.Serialization.XmlSerializer

        Dim strCurrentDir As String
        strCurrentDir = gstrAPL_PATH & C_FILE_MyXML

        ' Overwrites the file (append False) in the system default ANSI encoding.
        xmlStreamW = New StreamWriter(strCurrentDir, False, System.Text.Encoding.Default)
        xmlSerialzr = New XmlSerializer(GetType(XmlData))

        ' Each key-field setting is folded into one line and stored on mXml画面定義 before the whole
        ' object is serialised. F設定 reads the file straight back afterwards.
        mXml画面定義.Xml伝票印刷 = fncMake1Line(gudt項目Data(KeyCtrl.伝票印刷))
        mXml画面定義.Xml出荷店舗 = fncMake1Line(gudt項目Data(KeyCtrl.出荷店舗))
        mXml画面定義.Xml入荷店舗 = fncMake1Line(gudt項目Data(KeyCtrl.入荷店舗))
        mXml画面定義.Xml担当者 = fncMake1Line(gudt項目Data(KeyCtrl.担当者))
        mXml画面定義.Xml備考 = fncMake1Line(gudt項目Data(KeyCtrl.備考))
        mXml画面定義.Xml処理日付 = fncMake1Line(gudt項目Data(KeyCtrl.処理日付))
        mXml画面定義.Xml伝票日付 = fncMake1Line(gudt項目Data(KeyCtrl.伝票日付))
        mXml画面定義.Xml伝票番号 = fncMake1Line(gudt項目Data(KeyCtrl.伝票番号))
        xmlSerialzr.Serialize(xmlStreamW, mXml画面定義)

        xmlStreamW.Close()

    End Sub

    ''' <summary>
    ''' Sets colours, the mode caption and the grid edit type for a mode. In 新規 an automatic slip
    ''' number is locked.
    ''' </summary>
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)
        Select Case enmMode
            Case 処理Mode.新規
                Me.BackColor = gcolB新規
                pnlKey.BackColor = gcolB新規
                pnlTAIL.BackColor = gcolB新規

                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF新規
                Me.lbl処理区分.Text = gstr新規処理
                Me.mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.Edit

                If Not gbln伝票番号入力 Then
                    If Me.txtDenp.Enabled Then Me.txtDenp.Enabled = False
                End If

            Case 処理Mode.変更
                Me.BackColor = gcolB変更
                pnlKey.BackColor = gcolB変更
                pnlTAIL.BackColor = gcolB変更

                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF変更
                Me.lbl処理区分.Text = gstr変更処理
                Me.mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.Edit
                ' In 変更 and 削除 the slip number must name an existing slip. The unused automatic
                ' number is cleared if it is still shown, and typed values are kept.
                If Not Me.txtDenp.Enabled Then Me.txtDenp.Enabled = True
                If Not gbln伝票番号入力 Then
                    If Me.txtDenp.Text = mintNewDenp.ToString Then Me.txtDenp.Text = ""
                End If

            Case 処理Mode.削除
                Me.BackColor = gcolB削除
                pnlKey.BackColor = gcolB削除
                pnlTAIL.BackColor = gcolB削除

                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF削除
                Me.lbl処理区分.Text = gstr削除処理
                ' Delete mode switches the grid edit type to Delete rather than Edit.
                Me.mrsMEISAI.EditType = GrapeCity.Win.ElTabelle.EditType.Delete
                If Not Me.txtDenp.Enabled Then Me.txtDenp.Enabled = True
                If Not gbln伝票番号入力 Then
                    If Me.txtDenp.Text = mintNewDenp.ToString Then Me.txtDenp.Text = ""
                End If
        End Select
    End Sub

    '-------------------------------------------------------------------------------
    '   機能　処理区分によって、画面制御するサブルーチン
    '   引数　処理モード　内部定数
    '   戻値　なし
    '-------------------------------------------------------------------------------
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)

        ' Once a slip is being entered, only 中止 and 実行 stay on, plus 印刷 for an existing slip. The
        ' panel is redrawn at the end.
        Select Case enmMode

            Case 処理Mode.新規
                mblnFkeyUse(F終了) = False
                mblnFkeyUse(F中止) = True
                mblnFkeyUse(F新規) = False
                mblnFkeyUse(F変更) = False
                mblnFkeyUse(F削除) = False
                mblnFkeyUse(F印刷) = False
                mblnFkeyUse(F検索) = False

                mblnFkeyUse(F実行) = True
                mblnFkeyUse(F担当) = False
                mblnFkeyUse(F設定) = False

            Case 処理Mode.変更, 処理Mode.削除
                mblnFkeyUse(F終了) = False
                mblnFkeyUse(F中止) = True
                mblnFkeyUse(F新規) = False
                mblnFkeyUse(F変更) = False
                mblnFkeyUse(F削除) = False
                mblnFkeyUse(F印刷) = True

                mblnFkeyUse(F検索) = False

                mblnFkeyUse(F実行) = True
                mblnFkeyUse(F担当) = False
                mblnFkeyUse(F設定) = False
        End Select
        subFkey_Function()
    End Sub


#End Region

#Region " キー関連（キーダウン、キーアップ、Fキー） "

    Private Sub frmMT0401_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.ShiftKey
                ' Holding Shift shows the alternate key captions with mode 2, and KeyUp restores
                ' mode 1.
                CntFP.cntsubFP_Disp(2)

            Case Keys.F1 To Keys.F24

                ' Keys.F1 has the value 112, so subtracting 111 turns F1 into 1 and F24 into 24,
                ' matching the panel's key numbers.
                Call CntFP.cntFkey_Down_Chk(e.KeyCode - 111)

            Case Keys.Up
                ' グリッドからテキストにフォーカスがきた時のみ
                If Me.ActiveControl Is mrsMEISAI Then
                    Exit Sub
                End If

                If Me.ActiveControl Is txtOutTenpo Then
                    Exit Sub

                ElseIf Me.ActiveControl Is txtInTenpo Then
                    If txtOutTenpo.Enabled = False Then
                        Exit Sub
                    End If
                End If
                ' The flag is True only while focus moves, so Enter and Leave handlers that run
                ' during SelectNextControl can tell a backward move.
                blnFlgUpKey = True
                Call Me.SelectNextControl(Me.ActiveControl, False, True, True, True)

                blnFlgUpKey = False

            Case Keys.Down
                ' グリッドから伝票にフォーカスがきた時のみ無視
                If Me.ActiveControl Is mrsMEISAI OrElse _
                   Me.ActiveControl Is txtDenp Then
                    Exit Sub
                End If

                Call Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

            Case Keys.PageUp

            Case Keys.PageDown

        End Select
    End Sub

    Private Sub frmMT0401_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            ' シフトキー解除
            CntFP.cntsubFP_Disp(1)

        End If

    End Sub

#End Region

#Region " fキー関連 "

    ''' <summary>
    ''' Fires on a mouse press or release over a function key. Pressing 終了, 中止 or 担当 sets
    ''' mblnChk_Cancel and turns off the text boxes' exit check, so leaving the current field does
    ''' not trigger validation before the key runs. Release (e False) turns both back.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        If e = False Then
            mblnChk_Cancel = False
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True

        Else
            Select Case intI
                Case F終了, F中止, F担当
                    NnsTextBox.NnsTextBox.NnsExitCheckSh = False
                    mblnChk_Cancel = True

            End Select
        End If
    End Sub

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Select Case e
            Case F終了
                Me.Close()
            Case F中止
                ' Cancel discards the slip but keeps the mode. In 新規 the automatic number is put
                ' back, because the reset does not restore it.
                sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                If Not gbln伝票番号入力 AndAlso genmMode = 処理Mode.新規 Then
                    Me.txtDenp.Text = mintNewDenp.ToString
                End If
                subSetFocus_KeyControl()

            Case F新規
                ' New mode resets only the key fields and gives a blank number when numbers are
                ' typed by hand, or otherwise the number reserved earlier.
                subInit_KeyControl(True)
                If gbln伝票番号入力 Then
                    Me.txtDenp.Text = ""
                Else
                    Me.txtDenp.Text = mintNewDenp.ToString
                End If
                genmMode = 処理Mode.新規
                sub処理区分画面設定(genmMode)
                mblnFkeyUse(F検索) = False
                Me.subFkey_Function()

                subSetFocus_KeyControl()

            Case F変更
                'PassCheckCode
                Dim fPassW As FrmPassWard.frmPassW = Nothing
                ' A password dialog appears only when gintIni伝票変更Pass is above 0. OrElse means a
                ' zero setting never reads the dialog result, and ?. disposes the dialog only if
                ' one was made.
                If gintIni伝票変更Pass > 0 Then
                    fPassW = New FrmPassWard.frmPassW
                    fPassW.ShowDialog()
                End If
                If gintIni伝票変更Pass = 0 OrElse fPassW.DialogResult = Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.変更
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(F検索) = True
                    Me.subFkey_Function()
                    subSetFocus_KeyControl()
                End If
                fPassW?.Dispose()
            Case F削除
                'PassCheckCode
                Dim fPassW As FrmPassWard.frmPassW = Nothing
                If gintIni伝票変更Pass > 0 Then
                    fPassW = New FrmPassWard.frmPassW
                    fPassW.ShowDialog()
                End If
                If gintIni伝票変更Pass = 0 OrElse fPassW.DialogResult = Windows.Forms.DialogResult.Yes Then
                    genmMode = 処理Mode.削除
                    sub処理区分画面設定(genmMode)
                    mblnFkeyUse(F検索) = True
                    Me.subFkey_Function()
                    subSetFocus_KeyControl()
                End If
                fPassW?.Dispose()
            Case F印刷
                Dim strPrintSQL As String
                Dim intKbn As Integer

                intKbn = 1
                ' Both branches pass the same kind value 1. A new slip builds its print SQL with
                ' fncMakePrintSQL. An existing slip must be on screen first and uses
                ' fncMakeNowSQL.
                If genmMode = 処理Mode.新規 Then
                    strPrintSQL = fncMakePrintSQL(intKbn)
                Else
                    If Me.mrsMEISAI.MaxMRows < 1 Then
                        Dim Msg As String
                        Msg = "印刷する伝票データを検索、選択し、" _
                            & " 表示してから行います。"
                        MessageBox.Show(Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    strPrintSQL = fncMakeNowSQL(intKbn)
                End If

                ' The printed flag is updated only when printing succeeds. Afterwards the cursor,
                ' progress bar and message are reset either way.
                If fncPrint(strPrintSQL) Then
                    fncUpdatePrintFlg(intKbn)
                End If

                Me.Cursor = Cursors.Default
                CntFP.mcntFPintPbar(0) = 0
                CntFP.cntsubFP_Disp(6)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                subSetFocus_KeyControl()
            Case F検索
                ' Search works only in 変更 and 削除. The slip shows only if both the search dialog
                ' and the data fetch succeed.
                If genmMode = 処理Mode.変更 _
                 Or genmMode = 処理Mode.削除 Then

                    If fnc検索_FrmDENP_GET() Then
                        If gobjIDOTZ.FncIdotz_DATA_Get() Then
                            ' 一伝票表示
                            sub表示_1伝票()
                        End If
                        subSetFocus_KeyControl()
                    End If
                End If
            Case F実行
                ' A second press is ignored while an execution is running. The guard is cleared on
                ' every path that reaches the end of this case.
                If Me.mblnDoubleAction Then Exit Sub

                ' After a successful 新規 save the next sequence number is fetched, so each saved
                ' slip takes a new number.
                If fnc実行処理(genmMode) Then           ' 実行可否については、中で判断している
                    If genmMode = 処理Mode.新規 Then
                        If gbln伝票番号入力 Then
                            Me.txtDenp.Text = ""
                        Else
                            gobjCommDB.pfcGetIdotzSEQ_999()
                            mintNewDenp = gobjCommDB.mintIdotzSEQ_999
                            Me.txtDenp.Text = mintNewDenp.ToString
                        End If
                    End If

                    sub画面初期化(False)
                    gblnFlgGuidMsg残す = True        '内部で必要なレベルでcntsubFP_Dispする
                    subSetFocus_KeyControl()
                End If

                Me.mblnDoubleAction = False

            Case F担当
                mblnChk_Cancel = False
                ' Clears the cancel flag that the mouse press raised, then opens the staff lookup.
                fnc検索ByMasterGet(-14, Nothing)
                CntFP.cntsubFP_Disp(1)

            Case F印刷ｸﾘｱ
                Dim dlgres As DialogResult
                ' Button2 makes "No" the default, so pressing Enter does not clear the print
                ' targets.
                dlgres = MessageBox.Show( _
                         "伝票印刷対象となっているデータを" & Chr(13) & Chr(10) & _
                         "　　印刷対象外に変更します。よろしいですか？", _
                         "確認", _
                         MessageBoxButtons.YesNo, _
                         MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If dlgres = Windows.Forms.DialogResult.Yes Then
                    If fncUpdatePrintFlg(1) Then
                        CntFP.mcntFPstrMsg = " 伝票印刷対象データを対象外に変更しました"
                    Else
                        CntFP.mcntFPstrMsg = " 印刷済フラグの更新処理に失敗しました"
                    End If
                    CntFP.cntsubFP_Disp(5)
                    Me.CntFP.Refresh()
                End If

                CntFP.cntsubFP_Disp(1)

            Case F設定
                Dim dlgx As frmMT0401_設定
                dlgx = New frmMT0401_設定
                dlgx.ShowDialog()
                ' On Yes the edited settings are saved, read back, converted to field data and
                ' applied to the screen. The key fields are then reset, with the automatic number
                ' restored in 新規.
                If dlgx.DialogResult = Windows.Forms.DialogResult.Yes Then
                    subSaveMyXML()
                    subXml_画面定義_Read()
                    subXml_to_項目Data()
                    sub画面項目セット処理()
                    sub画面初期化(True)

                    If Not gbln伝票番号入力 AndAlso genmMode = 処理Mode.新規 Then
                        Me.txtDenp.Text = mintNewDenp.ToString
                    End If
                End If
                dlgx.Dispose()
                dlgx = Nothing
                CntFP.cntsubFP_Disp(1)
                Me.subSetFocus_KeyControl()

        End Select

    End Sub

#End Region

End Class

' Implements a settings maintenance dialog that lets the user edit the per-item settings held in
' the shared gudt項目Data array and write them back. Load gathers the numbered controls into arrays
' indexed by item number and fills them from gudt項目Data through subLoad設定. Shown sets up the
' header and the F1/F3/F12 keys, then asks for a password and closes the form if it does not
' match. Key presses go through CntFP, which raises cntFkey_Down. F3 reloads the shown values, and
' F12 confirms, copies the controls back into gudt項目Data and sets DialogResult.
Imports MT0401.modMyTool

Public Class frmMT0401_設定
    ''' <summary>
    ''' Holds each function key's enabled flag as set in Shown, for indices 1 to C_MAX_Fkey.
    ''' </summary>
    Private Fkey(C_MAX_Fkey) As Boolean
    ''' <summary>
    ''' The control arrays are filled only at indices 2 to 9, so the KeyCtrl range walked by the
    ''' loops must stay within those slots.
    ''' </summary>
    Private mrbn(C_MAX_項目) As System.Windows.Forms.RadioButton
    Private mcboUse(C_MAX_項目) As System.Windows.Forms.ComboBox
    Private mcboInit(C_MAX_項目) As System.Windows.Forms.ComboBox
    Private mtxtValue(C_MAX_項目) As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These are function-key indices as CntFP numbers them, with F1 as 1 and F12 as 12.
    ''' </summary>
    Const F終了 = 1
    Const F中止 = 3
    Const F実行 = 12

    Private Sub frmMT0401_設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Slot N holds the control whose name ends in N+1, so rbn3 becomes item 2.
        mrbn(2) = rbn3
        mrbn(3) = rbn4
        mrbn(4) = rbn5
        mrbn(5) = rbn6
        mrbn(6) = rbn7
        mrbn(7) = rbn8
        mrbn(8) = rbn9
        mrbn(9) = rbn10

        mcboUse(2) = cboUse3
        mcboUse(3) = cboUse4
        mcboUse(4) = cboUse5
        mcboUse(5) = cboUse6
        mcboUse(6) = cboUse7
        mcboUse(7) = cboUse8
        mcboUse(8) = cboUse9
        mcboUse(9) = cboUse10

        mcboInit(2) = cboInit3
        mcboInit(3) = cboInit4
        mcboInit(4) = cboInit5
        mcboInit(5) = cboInit6
        mcboInit(6) = cboInit7
        mcboInit(7) = cboInit8
        mcboInit(8) = cboInit9
        mcboInit(9) = cboInit10

        mtxtValue(2) = txtValue3
        mtxtValue(3) = txtValue4
        mtxtValue(4) = txtValue5
        mtxtValue(5) = txtValue6
        mtxtValue(6) = txtValue7
        mtxtValue(7) = txtValue8
        mtxtValue(8) = txtValue9
        mtxtValue(9) = txtValue10

        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = FormStartPosition.CenterScreen
            .KeyPreview = True
        End With
        '初期表示処理
        Call subLoad設定()

    End Sub

    Private Sub frmMT0401_設定_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intI As Integer

        'ヘッダー部の表示(専用)
        Me.CntHP.mcntHP_Init()
        'Fキーの初期化
        Me.CntFP.mcntFP_Init()

        ' メニューの初期化
        Me.CntHP.mcntHP_NAME(0) = gudt項目Data(0).strName + " メンテナンス"
        ' The header title is built from item 0's name, which this form never edits.
        Me.CntHP.mcntHP_Disp()

        'Fキーの設定
        Me.CntFP.mcntFPintF_FUNC(0) = True
        Me.CntFP.mcntFPintF_FUNC(F終了) = True
        Me.CntFP.mcntFPstrL_NAME(F終了) = "F1"
        Me.CntFP.mcntFPstrB_NAME(F終了) = "終了"
        Me.CntFP.mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
        Me.CntFP.mcntFPcolFColor(F終了) = System.Drawing.Color.Black
        Me.CntFP.mcntFPintF_FUNC(F中止) = True
        Me.CntFP.mcntFPstrL_NAME(F中止) = "F3"
        Me.CntFP.mcntFPstrB_NAME(F中止) = "中止"
        Me.CntFP.mcntFPcolBColor(F中止) = System.Drawing.Color.LightPink
        Me.CntFP.mcntFPcolFColor(F中止) = System.Drawing.Color.Red
        Me.CntFP.mcntFPintF_FUNC(F実行) = True
        Me.CntFP.mcntFPstrL_NAME(F実行) = "F12"
        Me.CntFP.mcntFPstrB_NAME(F実行) = "実行"
        Me.CntFP.mcntFPcolBColor(F実行) = System.Drawing.Color.WhiteSmoke
        Me.CntFP.mcntFPcolFColor(F実行) = System.Drawing.Color.DarkGreen
        'Fキーのデフォルトの状態を保存
        For intI = 1 To C_MAX_Fkey
            ' This copies the enabled flags after every key above is configured, so the copy
            ' reflects F1, F3 and F12 as enabled.
            Fkey(intI) = Me.CntFP.mcntFPintF_FUNC(intI)
        Next

        Me.CntFP.cntsubFP_Disp(1)

        ' The password prompt runs only after the header and keys have been drawn.
        Call Me.sub処理開始()

    End Sub

    Private Sub frmMT0401_設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F12 Then
            ' Keys.F1 is 112, so F1 maps to index 1 and F12 (123) maps to 12, matching the
            ' constants above.
            Call Me.CntFP.cntFkey_Down_Chk(e.KeyCode - 111)
        End If
    End Sub

    Private Sub frmMT0401_設定_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub


    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        '-------------------------------------------------------------------------------
        '　機能：F Key Down
        '　引数：
        '  戻値：なし
        '-------------------------------------------------------------------------------
        Select Case e
            Case F終了
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Call Me.Close()
            Case F中止
                ' This rereads gudt項目Data, which changes only on a confirmed F12, so unsaved edits
                ' are discarded.
                Call subLoad設定()
            Case F実行
                ' If the user declines the confirmation, the form still closes, with Cancel.
                If fnc設定実行() = True Then
                    Me.DialogResult = Windows.Forms.DialogResult.Yes
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
                Call Me.Close()
        End Select
    End Sub

    Private Sub sub処理開始()

        gobjPassWord.ShowDialog()

        ' On a mismatch the form closes without saving anything.
        If gobjPassWord.mintPassWord <> gintIniSuperPassWord Then
            Dim strMsg As String = "パスワードが違います。処理を終了します。"
            Call MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Call Me.Close()
        End If
    End Sub

    Private Sub subLoad設定()
        Dim intI As Integer
        For intI = KeyCtrl.伝票印刷 To KeyCtrl.伝票番号
            Call subSetComboBox(mcboUse(intI), gudt項目Data(intI).intLevel)
            Call subSetComboBox(mcboInit(intI), gudt項目Data(intI).intInit)
            ' The parsed value is used only for the 伝票印刷 case.
            Dim intValue As Integer = fncCheck_CInt(gudt項目Data(intI).strNewSet.Trim)
            Select Case intI
                Case KeyCtrl.伝票印刷
                    ' Any non-zero value is shown as "1", so a stored 5 appears as "1".
                    If intValue = 0 Then
                        mtxtValue(intI).Text = "0"
                    Else
                        mtxtValue(intI).Text = "1"
                    End If
                Case KeyCtrl.出荷店舗
                    ' The store and staff items show the ini values rather than their stored
                    ' strNewSet.
                    mtxtValue(intI).Text = gintIni処理店舗.ToString
                Case KeyCtrl.担当者
                    mtxtValue(intI).Text = glngIni担当者.ToString
                Case Else
                    mtxtValue(intI).Text = gudt項目Data(intI).strNewSet
            End Select

            ' Radio buttons are only checked here and never cleared, so a reload does not uncheck
            ' a button that is already selected.
            If 0 < gudt項目Data(intI).intFocus Then
                mrbn(intI).Checked = True
            End If

        Next
    End Sub

    Private Sub subSetComboBox(ByVal cmb As ComboBox, ByVal intValue As Integer)
        ' A non-zero value selects the first entry and zero selects the second, so fnc設定実行 must
        ' invert the index when saving.
        If intValue <> 0 Then
            cmb.SelectedIndex = 0
        Else
            cmb.SelectedIndex = 1
        End If
    End Sub

    Private Function fnc設定実行() As Boolean
        fnc設定実行 = False

        Dim strMsg As String = ""
        Dim intI As Integer

        strMsg = "この設定に更新してもよろしいですか？　"

        If Windows.Forms.DialogResult.Yes <> MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Function
        End If

        For intI = KeyCtrl.伝票印刷 To KeyCtrl.伝票番号
            With gudt項目Data(intI)
                ' Xor 1 undoes subSetComboBox: index 0 saves 1 and index 1 saves 0, so a stored 5
                ' comes back as 1.
                .intLevel = mcboUse(intI).SelectedIndex Xor 1
                .intInit = mcboInit(intI).SelectedIndex Xor 1
                .intFocus = CInt(IIf(mrbn(intI).Checked, 1, 0))
                ' The text is stored exactly as typed, so a 伝票印刷 value that was shown as "1" is
                ' written back as "1".
                .strNewSet = mtxtValue(intI).Text
            End With
        Next

        Return True
    End Function

End Class

Namespace cntFkeyPanel

    ''' <summary>
    ''' ファンクションキーパネル：F1～F12 のボタン（シフト中は F13～F24）、メッセージ行、進捗バー。
    ''' 画面側は mcntFP* 配列に設定して cntsubFP_Disp で表示し、キーは cntFkey_Down で受け取る。
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>キー n のボタンが押された（シフト中は n + 12）。</summary>
        Public Event cntFkey_Down(ByVal e As Integer)
        ''' <summary>ボタンのクリックの前(True)と後(False)。intI はキー番号。</summary>
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        ''' <summary>
        ''' A key is usable only when element 0 and its own element are both True. Setting element 0
        ''' to False disables the whole panel without touching the per-key flags.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean       '使用可否(0:パネル全体 1～24:キー)
        Public mcntFPstrL_NAME(24) As String        'キー名("F1" 等)
        Public mcntFPstrB_NAME(24) As String        'ボタン名称
        Public mcntFPcolBColor(24) As Color         '背景色
        Public mcntFPcolFColor(24) As Color         '文字色
        Public mcntFPstrMsg As String = ""          'メッセージ行
        Public mcntFPintPbar(1) As Integer          '進捗バー(0:最大値 1:現在値)

        ''' <summary>
        ''' The same twelve buttons show either F1–F12 or F13–F24 depending on mblnShift: button i
        ''' shows key i+1 or i+13.
        ''' </summary>
        Private mbtnKey(11) As cntFkeyButton
        Private mlblMsg As Label
        Private mpbrBar As ProgressBar
        Private mblnShift As Boolean                'True:F13～F24 を表示中
        ''' <summary>
        ''' This is set on the mouse press and cleared by the click or the release, so each press
        ''' raises at most one Mouse(False).
        ''' </summary>
        Private mintMouseKey As Integer             'クリック中のキー番号(0:なし)

        Public Sub New()
            Dim intI As Integer

            Me.SuspendLayout()
            mlblMsg = New Label
            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mlblMsg.Font = New Font("ＭＳ ゴシック", 11.25!)
            Me.Controls.Add(mlblMsg)

            mpbrBar = New ProgressBar
            Me.Controls.Add(mpbrBar)

            For intI = 0 To 11
                mbtnKey(intI) = New cntFkeyButton(Me)
                ' Keeps the keys out of the Tab order.
                mbtnKey(intI).TabStop = False
                mbtnKey(intI).Font = New Font("ＭＳ ゴシック", 9.75!)
                AddHandler mbtnKey(intI).Click, AddressOf subButton_Click
                Me.Controls.Add(mbtnKey(intI))
            Next

            Me.Size = New Size(1012, 100)
            Me.ResumeLayout()
            mcntFP_Init()
        End Sub

        '概要：全キー・メッセージ・進捗バーを初期状態に戻して表示する
        Public Sub mcntFP_Init()
            Dim intI As Integer

            For intI = 0 To 24
                ' Every flag starts False, so no key works until the screen enables both element 0
                ' and that key.
                mcntFPintF_FUNC(intI) = False
                mcntFPstrL_NAME(intI) = ""
                mcntFPstrB_NAME(intI) = ""
                mcntFPcolBColor(intI) = SystemColors.Control
                mcntFPcolFColor(intI) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            mblnShift = False

            cntsubFP_Disp(1)
            cntsubFP_Disp(5)
            cntsubFP_Disp(6)
        End Sub

        '概要：表示 1:F1～F12 2:F13～F24(シフト中) 5:メッセージ 6:進捗バー
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    ' Mode 2 turns the shift on and mode 1 turns it off. The arrays must already
                    ' hold the settings for the bank being shown.
                    mblnShift = (intMode = 2)
                    subDispKeys()

                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                    mlblMsg.Refresh()

                Case 6
                    ' Example: with a maximum of 100, a current value of 150 shows 100 and -5
                    ' shows 0. A maximum of 0 or less empties the bar and leaves Maximum
                    ' unchanged.
                    If mcntFPintPbar(0) > 0 Then
                        mpbrBar.Maximum = mcntFPintPbar(0)
                        mpbrBar.Value = Math.Max(0, Math.Min(mcntFPintPbar(1), mcntFPintPbar(0)))
                    Else
                        mpbrBar.Value = 0
                    End If
                    mpbrBar.Refresh()
            End Select
        End Sub

        '概要：キー n が使用可なら cntFkey_Down を起こす（シフト中の 1～12 は n + 12）
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            ' Example: with the shift on, 3 becomes 15. A value of 15 stays 15 either way, and 0
            ' or 25 is ignored.
            intKey = fncKeyNo(intKey)
            If intKey = 0 Then Exit Sub

            RaiseEvent cntFkey_Down(intKey)
        End Sub

        '概要：キー n のボタンにフォーカスを移す
        Public Sub cntsubFP_Focus(ByVal intKey As Integer)
            If intKey < 1 Or intKey > 24 Then Exit Sub

            ' Keys n and n+12 share one button; for example, 3 and 15 both focus the third button.
            mbtnKey((intKey - 1) Mod 12).Focus()
        End Sub

        '概要：押されたキーの番号（使えないキーは 0）
        Private Function fncKeyNo(ByVal intKey As Integer) As Integer
            If intKey < 1 Or intKey > 24 Then Return 0
            If mblnShift And intKey <= 12 Then intKey += 12

            ' This is checked after the shift, so the flag of the key actually shown decides.
            If Not mcntFPintF_FUNC(0) Or Not mcntFPintF_FUNC(intKey) Then Return 0

            Return intKey
        End Function

        Private Sub subDispKeys()
            Dim intI As Integer
            Dim intKey As Integer

            For intI = 0 To 11
                intKey = intI + 1
                If mblnShift Then intKey += 12

                With mbtnKey(intI)
                    .Text = mcntFPstrL_NAME(intKey) & vbCrLf & mcntFPstrB_NAME(intKey)
                    .BackColor = mcntFPcolBColor(intKey)
                    .ForeColor = mcntFPcolFColor(intKey)
                    ' This is the same both-flags rule as in fncKeyNo, so a button is disabled
                    ' exactly when its key would be ignored.
                    .Enabled = mcntFPintF_FUNC(0) And mcntFPintF_FUNC(intKey)
                End With
            Next
        End Sub

        '概要：マウスボタンが押された（フォーカスが移る前）：キーの Mouse(True)
        Friend Sub subMouseDown(ByVal btn As cntFkeyButton)
            ' A button not found in the array gives IndexOf -1 and so key 0, and no event is
            ' raised.
            mintMouseKey = fncKeyNo(Array.IndexOf(mbtnKey, btn) + 1)
            If mintMouseKey > 0 Then RaiseEvent cntFkey_Mouse(True, mintMouseKey)
        End Sub

        '概要：マウスボタンが離された：クリックにならなかった時も Mouse(False) で戻す
        Friend Sub subMouseUp()
            If mintMouseKey > 0 Then RaiseEvent cntFkey_Mouse(False, mintMouseKey)
            mintMouseKey = 0
        End Sub

        Private Sub subButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' For a mouse click, the key was already taken at press time by subMouseDown.
            Dim intKey As Integer = mintMouseKey

            ' Enter / Space や PerformClick のクリックはマウスボタンを通らない
            If intKey = 0 Then
                intKey = fncKeyNo(Array.IndexOf(mbtnKey, sender) + 1)
                If intKey = 0 Then Exit Sub
                ' Raising it here gives a keyboard click the same Mouse(True), Down, Mouse(False)
                ' order as a mouse click.
                RaiseEvent cntFkey_Mouse(True, intKey)
            End If

            ' Clearing it before raising means the subMouseUp that follows the click finds 0 and
            ' does not raise a second Mouse(False).
            mintMouseKey = 0
            RaiseEvent cntFkey_Down(intKey)
            RaiseEvent cntFkey_Mouse(False, intKey)
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            Dim intI As Integer
            Dim intX As Integer
            Dim intW As Integer
            Dim intTop As Integer = 28

            MyBase.OnLayout(e)
            ' Layout can be requested while the constructor is still adding controls. Button 11 is
            ' created last, so its presence means all the controls exist.
            If mbtnKey(11) Is Nothing Then Exit Sub

            ' The message runs from x 4 to Width-208, and the 200-pixel bar runs from Width-204 to
            ' 4 pixels from the right edge.
            mlblMsg.SetBounds(4, 2, Me.Width - 212, 24)
            mpbrBar.SetBounds(Me.Width - 204, 4, 200, 20)

            ' 12 等分し、4 キーごとに少し間を空ける
            intW = Me.Width - 8 - 2 * 12
            For intI = 0 To 11
                ' Example at the default width 1012: intW is 980, and buttons 0, 4 and 11 start at
                ' 4, 342 and 926. Widths are differences of cumulative positions, so rounding
                ' never accumulates, and each button leaves a 2-pixel gap.
                intX = 4 + (intI * intW) \ 12 + (intI \ 4) * 12
                ' Each button fills the height below the message row, at least 20 pixels; at the
                ' default height this is 100 - 28 - 8 = 64.
                mbtnKey(intI).SetBounds(intX, intTop, ((intI + 1) * intW) \ 12 - (intI * intW) \ 12 - 2, _
                                        Math.Max(Me.Height - intTop - 8, 20))
            Next
        End Sub
    End Class

    ''' <summary>
    ''' パネルのボタン：マウスボタンの押下をフォーカス移動（入力チェック）より先にパネルへ知らせる。
    ''' </summary>
    Friend Class cntFkeyButton
        Inherits Button

        ''' <summary>
        ''' These are the Win32 left-button press and release messages.
        ''' </summary>
        Private Const WM_LBUTTONDOWN As Integer = &H201
        Private Const WM_LBUTTONUP As Integer = &H202

        Private mobjPanel As cntFkeyPanel

        Public Sub New(ByVal objPanel As cntFkeyPanel)
            mobjPanel = objPanel
        End Sub

        Protected Overrides Sub WndProc(ByRef m As Message)
            Select Case m.Msg
                Case WM_LBUTTONDOWN
                    ' This runs before MyBase.WndProc, whose handling of the press moves focus.
                    ' Mouse(True) therefore comes before the focus change and any validation that
                    ' change causes.
                    mobjPanel.subMouseDown(Me)
                    MyBase.WndProc(m)
                    ' 抜けた項目のメッセージ中にボタンが離された時は、ここへ WM_LBUTTONUP が来ない
                    If (Control.MouseButtons And MouseButtons.Left) = 0 Then mobjPanel.subMouseUp()
                Case WM_LBUTTONUP
                    MyBase.WndProc(m)
                    ' This runs after the base call, whose release handling raises Click.
                    ' subButton_Click has then already cleared mintMouseKey.
                    mobjPanel.subMouseUp()
                Case Else
                    MyBase.WndProc(m)
            End Select
        End Sub
    End Class

End Namespace

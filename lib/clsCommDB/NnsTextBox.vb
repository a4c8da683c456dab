Imports System.ComponentModel

Namespace NnsTextBox

    ''' <summary>
    ''' 入力チェック付きテキストボックス。
    ''' 数値・日付モードは抜ける時に値をチェックし、誤りなら NnsMsg を出してフォーカスを残す
    ''' （NnsExitCheck か共有の NnsExitCheckSh が False の間はチェックしない）。
    ''' NnsNextFocus なら Enter で次の項目へ、NnsSelAll なら入った時に全選択する。
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        Public Enum CHAR_MODE
            NOMAL
            ALL_CHAR
        End Enum

        ''' <summary>
        ''' NUMBER_MODE and Number behave the same: both turn on the numeric key filter and the
        ''' numeric exit check through mblnNumber. NOMAL and Name get neither.
        ''' </summary>
        Public Enum USE_MODE
            NOMAL           '文字
            NUMBER_MODE     '数値
            DATE_MODE       '日付(yyyymmdd / yyyy/MM/dd)
            Number          '数値
            Name            '名称(文字)
        End Enum

        ''' <summary>全 NnsTextBox 共通：False の間は抜ける時のチェックをしない。</summary>
        Public Shared NnsExitCheckSh As Boolean = True

        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.NOMAL
        Public Property NnsMode As USE_MODE = USE_MODE.NOMAL
        ''' <summary>
        ''' Also controls the '.' key: a decimal point can be typed only when this is above 0. On
        ''' exit, fncCheck rejects values with more fraction digits than this.
        ''' </summary>
        Public Property NnsDecimal As Integer = 0           '小数桁数
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean = False
        Public Property NnsExitCheck As Boolean = True      '抜ける時のチェック
        Public Property NnsFormat As String = ""            '抜ける時の表示書式
        ''' <summary>
        ''' The byte limit applies only for values from 1 to 32766. A value of 0, or the default
        ''' 32767, turns it off.
        ''' </summary>
        Public Property NnsMaxByte As Integer = 32767       '最大バイト数(Shift_JIS)
        ''' <summary>
        ''' Both bounds default to 0, so until a range is set a number box passes only 0 or blank.
        ''' In date mode, the value compared against the range is the eight-digit yyyyMMdd number.
        ''' </summary>
        Public Property NnsMaxValue As Decimal = 0D
        Public Property NnsMinValue As Decimal = 0D
        Public Property NnsMsg As String = ""               '誤り時のメッセージ
        Public Property NnsNextFocus As Boolean = False     'Enter で次の項目へ
        Public Property NnsOnlyChar As String = ""          '入力できる文字(空:制限なし)
        Public Property NnsSelAll As Boolean = False        '入った時に全選択
        Public Property Nnsﾏｲﾅｽ As Boolean = False          'マイナス入力可

        Private ReadOnly Property mblnNumber As Boolean
            Get
                Return NnsMode = USE_MODE.NUMBER_MODE Or NnsMode = USE_MODE.Number
            End Get
        End Property

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            ' The base call runs first, so form Enter handlers still fire. Selecting everything
            ' lets the first keystroke replace the whole value.
            If NnsSelAll Then Me.SelectAll()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            ' 画面側の KeyDown(Enter での処理) を先に通す
            MyBase.OnKeyDown(e)

            ' The key is suppressed only when no KeyDown handler raised by MyBase has set Handled,
            ' so the form's own Enter handling takes priority. SuppressKeyPress also stops the
            ' KeyPress event for this key.
            If e.KeyCode = Keys.Enter And Not e.Handled Then
                e.SuppressKeyPress = True
                ' Focused skips the move when a handler has already moved focus. The form is
                ' preferred as the search root so the tab order crosses containers, with the
                ' parent as fallback. The move is forward, tab stops only, nested, and wraps
                ' around.
                If NnsNextFocus And Me.Focused Then
                    Dim ctlParent As Control = Me.FindForm()
                    If ctlParent Is Nothing Then ctlParent = Me.Parent
                    If ctlParent IsNot Nothing Then ctlParent.SelectNextControl(Me, True, True, True, True)
                End If
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled Then Exit Sub

            ' A carriage return that reaches this point is always eaten, so Enter never becomes
            ' text.
            If e.KeyChar = vbCr Then
                e.Handled = True
                Exit Sub
            End If
            ' Backspace and other control keys pass before any filter, so editing works in every
            ' mode, even when NnsOnlyChar is set.
            If Char.IsControl(e.KeyChar) Then Exit Sub

            ' When NnsOnlyChar is set, it replaces the mode filters: a listed character passes
            ' even in number or date mode. The byte limit below still applies.
            If NnsOnlyChar <> "" AndAlso NnsOnlyChar.IndexOf(e.KeyChar) < 0 Then
                e.Handled = True
            ElseIf mblnNumber Then
                ' Only where a character may appear is left unchecked here. Keys such as '1-2' or
                ' '1.2.3' get through and are rejected later by fncCheck.
                If Not (Char.IsDigit(e.KeyChar) _
                        Or (e.KeyChar = "-"c And Nnsﾏｲﾅｽ) _
                        Or (e.KeyChar = "."c And NnsDecimal > 0)) Then e.Handled = True
            ElseIf NnsMode = USE_MODE.DATE_MODE Then
                ' Digits and '/' are exactly the characters of the two formats fncCheck accepts.
                If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "/"c) Then e.Handled = True
            End If
            If e.Handled Then Exit Sub

            ' 選択部分を置き換えた後のバイト数
            If NnsMaxByte > 0 And NnsMaxByte < 32767 Then
                ' Simulates the text after the key: the selection is removed and the character is
                ' added at the end. The position does not change the byte count. Example: 'ABCD'
                ' with selection start 1, length 2, and key 'X' gives 'ADX'.
                Dim strNew As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength) & e.KeyChar
                ' Counts the encoded bytes in encoding 932. A key that would push the total past
                ' NnsMaxByte is dropped.
                If System.Text.Encoding.GetEncoding(932).GetByteCount(strNew) > NnsMaxByte Then e.Handled = True
            End If
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
            ' Both the instance flag and the shared NnsExitCheckSh must be True. Setting the
            ' shared one to False turns off the check for every box at once.
            If NnsExitCheck And NnsExitCheckSh Then
                If Not fncCheck() Then
                    If NnsMsg <> "" Then
                        MessageBox.Show(NnsMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    ' Cancel keeps focus in the box. The base OnValidating is skipped on failure,
                    ' so Validating handlers only ever see values that passed.
                    e.Cancel = True
                    Me.SelectAll()
                    Exit Sub
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        '概要：数値・日付の値をチェックし、正しければ NnsFormat で表示し直す（空は正しいとする）
        Private Function fncCheck() As Boolean
            Dim strValue As String = Me.Text.Trim
            Dim decValue As Decimal
            Dim dteValue As Date

            ' A blank value passes in every mode, regardless of the min/max range.
            If strValue = "" Then Return True

            If mblnNumber Then
                ' Commas are removed so a value already shown as '1,234' by NnsFormat passes again
                ' when the user re-enters and leaves.
                strValue = strValue.Replace(",", "")
                ' Invariant culture, leading sign and decimal point only: '12.5' and '-3' parse,
                ' while '1e3' and '(3)' do not.
                If Not Decimal.TryParse(strValue, Globalization.NumberStyles.AllowLeadingSign Or _
                                        Globalization.NumberStyles.AllowDecimalPoint, _
                                        Globalization.CultureInfo.InvariantCulture, decValue) Then Return False
                If decValue < 0 And Not Nnsﾏｲﾅｽ Then Return False
                ' Checks the fraction digits. With NnsDecimal 1, 12.34 rounds to 12.3 and fails.
                ' 12.30 equals 12.3 and passes.
                If decValue <> Math.Round(decValue, NnsDecimal) Then Return False
                If decValue < NnsMinValue Or decValue > NnsMaxValue Then Return False
                ' Uses the VB Format function. For example, '#,##0' shows 1234 as '1,234'.
                If NnsFormat <> "" Then Me.Text = Format(decValue, NnsFormat)
                Return True

            ElseIf NnsMode = USE_MODE.DATE_MODE Then
                ' Accepts eight digits or the slash form, where M and d take one or two digits. A
                ' day that does not exist fails to parse.
                If Not Date.TryParseExact(strValue, New String() {"yyyyMMdd", "yyyy/M/d"}, _
                                          Globalization.CultureInfo.InvariantCulture, _
                                          Globalization.DateTimeStyles.None, dteValue) Then Return False
                ' The date becomes an eight-digit number, so the same min/max range and number
                ' Format apply.
                decValue = CDec(dteValue.ToString("yyyyMMdd"))
                If decValue < NnsMinValue Or decValue > NnsMaxValue Then Return False
                If NnsFormat <> "" Then
                    Me.Text = Format(decValue, NnsFormat)
                Else
                    ' Without a format, the slash form is rewritten as the plain eight digits.
                    Me.Text = decValue.ToString
                End If
                Return True
            End If

            ' Text modes have no exit check here.
            Return True
        End Function
    End Class

End Namespace

Option Explicit On

Namespace cls共通

    ''' <summary>
    ''' パスワード（数字）入力画面。ShowDialog の後 mintPassWord に入力された数値が入る
    ''' （中止・未入力は 0）。Enter で確定、Esc で中止。閉じる時の DialogResult は fncResult。
    ''' </summary>
    Public Class mFrmPassWord
        Inherits clsCommDB.mFrmDialog

        ''' <summary>
        ''' This is 0 after a cancel and also after confirming an empty box.
        ''' </summary>
        Public mintPassWord As Integer = 0

        Private mtxtPassWord As TextBox

        Public Sub New()
            MyBase.New("パスワード入力", 300, 130)
            Dim lblMsg As New Label With {.Text = "パスワードを入力してください", .Location = New Point(16, 12), .AutoSize = True}
            ' MaxLength 9 keeps a digits-only entry at or below 999,999,999, which is inside the
            ' Integer range, so such an entry always parses.
            mtxtPassWord = New TextBox With {.Location = New Point(16, 40), .Width = 268, .PasswordChar = "*"c, .MaxLength = 9, _
                                             .Font = New Font("ＭＳ ゴシック", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))}
            subButtons("OK", "中止(Esc)", New Point(84, 84), New Size(96, 32))
            Me.Controls.AddRange(New Control() {lblMsg, mtxtPassWord, mbtnOK, mbtnCancel})

            AddHandler mtxtPassWord.KeyPress, AddressOf mtxtPassWord_KeyPress
        End Sub

        Protected Overrides Sub subShow()
            ' Both are cleared, so a value or text from an earlier showing does not carry over.
            mintPassWord = 0
            mtxtPassWord.Text = ""
            mtxtPassWord.Focus()
        End Sub

        Protected Overrides Sub subOK()
            Dim intValue As Integer = 0

            ' The TryParse result is not checked. Empty text leaves intValue at 0, text that does
            ' not parse also gives 0, and "0123" gives 123.
            Integer.TryParse(mtxtPassWord.Text, intValue)
            mintPassWord = intValue
            ' The value is stored before closing, so the caller can read it once ShowDialog
            ' returns.
            Me.DialogResult = fncResult(True)
            Me.Close()
        End Sub

        Protected Overrides Sub subCancel()
            mintPassWord = 0
            Me.DialogResult = fncResult(False)
            Me.Close()
        End Sub

        '概要：閉じる時の DialogResult(確定は OK、中止は Cancel)
        Protected Overridable Function fncResult(ByVal blnOK As Boolean) As DialogResult
            Return If(blnOK, DialogResult.OK, DialogResult.Cancel)
        End Function

        '数字と BackSpace のみ受け付ける
        Private Sub mtxtPassWord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            ' Every other character is marked handled and dropped, including control characters
            ' other than BackSpace.
            If (e.KeyChar < "0"c OrElse e.KeyChar > "9"c) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
        End Sub

    End Class

End Namespace

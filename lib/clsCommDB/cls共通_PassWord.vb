Option Explicit On

Namespace cls共通

    ''' <summary>
    ''' パスワード（数字）入力画面。ShowDialog の後 mintPassWord に入力された数値が入る
    ''' （中止・未入力は 0）。Enter で確定、Esc で中止。
    ''' </summary>
    Public Class mFrmPassWord
        Inherits System.Windows.Forms.Form

        Public mintPassWord As Integer = 0

        Private mtxtPassWord As TextBox
        Private mbtnOK As Button
        Private mbtnCancel As Button

        Public Sub New()
            Me.Text = "パスワード入力"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(300, 130)
            Me.Font = New Font("MS UI Gothic", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            Dim lblMsg As New Label With {.Text = "パスワードを入力してください", .Location = New Point(16, 12), .AutoSize = True}
            mtxtPassWord = New TextBox With {.Location = New Point(16, 40), .Width = 268, .PasswordChar = "*"c, .MaxLength = 9, _
                                             .Font = New Font("ＭＳ ゴシック", 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))}
            mbtnOK = New Button With {.Text = "OK", .Location = New Point(84, 84), .Size = New Size(96, 32)}
            mbtnCancel = New Button With {.Text = "中止(Esc)", .Location = New Point(188, 84), .Size = New Size(96, 32)}
            Me.Controls.AddRange(New Control() {lblMsg, mtxtPassWord, mbtnOK, mbtnCancel})

            AddHandler mtxtPassWord.KeyPress, AddressOf mtxtPassWord_KeyPress
            AddHandler mbtnOK.Click, AddressOf mbtnOK_Click
            AddHandler mbtnCancel.Click, AddressOf mbtnCancel_Click
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Me.Visible Then Exit Sub

            mintPassWord = 0
            mtxtPassWord.Text = ""
            mtxtPassWord.Focus()
        End Sub

        Private Sub subOK()
            Dim intValue As Integer = 0

            Integer.TryParse(mtxtPassWord.Text, intValue)
            mintPassWord = intValue
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Private Sub subCancel()
            mintPassWord = 0
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Escape
                    subCancel()
                    Return True
                Case Keys.Enter
                    If Me.ActiveControl Is mbtnCancel Then
                        subCancel()
                    Else
                        subOK()
                    End If
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        '数字と BackSpace のみ受け付ける
        Private Sub mtxtPassWord_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If (e.KeyChar < "0"c OrElse e.KeyChar > "9"c) AndAlso e.KeyChar <> ControlChars.Back Then e.Handled = True
        End Sub

        Private Sub mbtnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
            subOK()
        End Sub

        Private Sub mbtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
            subCancel()
        End Sub

    End Class

End Namespace

Option Explicit On

Namespace Global.FrmPassWard

    ''' <summary>
    ''' 伝票変更・削除のパスワード入力。入力した番号が gintIni伝票変更Pass と一致したときだけ
    ''' DialogResult.Yes で閉じる。違えば「パスワードが違います。」を出して No、中止も No。
    ''' </summary>
    Public Class frmPassW
        Inherits System.Windows.Forms.Form

        Private mtxtPass As TextBox
        Private mbtnOK As Button
        Private mbtnCancel As Button

        Public Sub New()
            Me.Text = "パスワード"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ControlBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(300, 110)
            Me.Font = New Font("MS UI Gothic", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))

            Dim lblPass As New Label With {.Text = "パスワード", .Location = New Point(12, 18), .Size = New Size(90, 24), _
                                           .TextAlign = ContentAlignment.MiddleRight}
            mtxtPass = New TextBox With {.Location = New Point(110, 16), .Width = 160, .PasswordChar = "*"c, .MaxLength = 9, _
                                         .ImeMode = ImeMode.Disable, .TextAlign = HorizontalAlignment.Right}
            mbtnOK = New Button With {.Text = "OK", .Location = New Point(60, 64), .Size = New Size(100, 32)}
            mbtnCancel = New Button With {.Text = "キャンセル", .Location = New Point(170, 64), .Size = New Size(100, 32)}
            Me.Controls.AddRange(New Control() {lblPass, mtxtPass, mbtnOK, mbtnCancel})
            Me.AcceptButton = mbtnOK
            Me.CancelButton = mbtnCancel

            AddHandler mtxtPass.KeyPress, AddressOf mtxtPass_KeyPress
            AddHandler mbtnOK.Click, AddressOf mbtnOK_Click
            AddHandler mbtnCancel.Click, AddressOf mbtnCancel_Click
        End Sub

        '数字だけを受け付ける
        Private Sub mtxtPass_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub mbtnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim intPass As Integer
            If Integer.TryParse(mtxtPass.Text, intPass) AndAlso intPass = MT0401.modMT0401.gintIni伝票変更Pass Then
                Me.DialogResult = DialogResult.Yes
            Else
                MessageBox.Show("パスワードが違います。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.No
            End If
        End Sub

        Private Sub mbtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
            Me.DialogResult = DialogResult.No
        End Sub

    End Class

End Namespace

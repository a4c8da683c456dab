Option Explicit On

Namespace Global.FrmPassWard

    ''' <summary>
    ''' 伝票変更・削除のパスワード入力(数字入力は cls共通.mFrmPassWord)。入力した番号が gintIni伝票変更Pass と
    ''' 一致したときだけ DialogResult.Yes で閉じる。違えば「パスワードが違います。」を出して No、中止も No。
    ''' </summary>
    Public Class frmPassW
        Inherits cls共通.mFrmPassWord

        Public Sub New()
            Me.Text = "パスワード"
        End Sub

        ''' <summary>
        ''' blnOK is False when the entry is cancelled, which returns No with no message.
        ''' </summary>
        Protected Overrides Function fncResult(ByVal blnOK As Boolean) As DialogResult
            ' Yes needs both a confirmed entry and mintPassWord equal to gintIni伝票変更Pass.
            If blnOK AndAlso mintPassWord = MT0401.modMT0401.gintIni伝票変更Pass Then Return DialogResult.Yes
            ' Only a confirmed but wrong entry shows the warning.
            If blnOK Then MessageBox.Show("パスワードが違います。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return DialogResult.No
        End Function

    End Class

End Namespace

Namespace cntFkeyPanel86

    ''' <summary>
    ''' 設定画面用のファンクションキーパネル（cntFkeyPanel と同じもの）。
    ''' </summary>
    Public Class cntFkeyPanel86
        Inherits Global.cntFkeyPanel.cntFkeyPanel
    End Class

End Namespace

Namespace cntHaedPanel86

    ''' <summary>
    ''' 設定画面用のヘッダーパネル（cntHeadPanel と同じもの）。
    ''' </summary>
    Public Class cntHeadPanel86
        Inherits Global.cntHaedPanel.cntHeadPanel
    End Class

End Namespace

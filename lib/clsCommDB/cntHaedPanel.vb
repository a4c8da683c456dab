Namespace cntHaedPanel

    ''' <summary>
    ''' 画面上部のヘッダーパネル。mcntHP_NAME(0～9) を mcntHP_Disp で表示する。
    ''' 0:タイトル 1:システム名 2:バージョン 3/4:店舗見出し/番号 5/6:端末見出し/番号
    ''' 7/8/9:担当者見出し/コード/名称
    ''' </summary>
    Public Class cntHeadPanel
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Screens write the texts here and then call mcntHP_Disp. Setting the array alone changes
        ''' nothing on screen.
        ''' </summary>
        Public mcntHP_NAME(9) As String

        ''' <summary>
        ''' Label i shows mcntHP_NAME(i).
        ''' </summary>
        Private mlblName(9) As Label

        '下段(3～9)の幅
        Private ReadOnly mintWidth() As Integer = {0, 0, 0, 110, 60, 90, 40, 90, 60, 220}

        Public Sub New()
            Dim intI As Integer

            Me.SuspendLayout()
            For intI = 0 To 9
                mlblName(intI) = New Label
                mlblName(intI).AutoSize = False
                mlblName(intI).Font = New Font("ＭＳ ゴシック", 9.75!)
                mlblName(intI).TextAlign = ContentAlignment.MiddleLeft
                Me.Controls.Add(mlblName(intI))
            Next
            ' Only the title label gets the large bold font and centred text.
            mlblName(0).Font = New Font("ＭＳ ゴシック", 20.25!, FontStyle.Bold)
            mlblName(0).TextAlign = ContentAlignment.MiddleCenter
            mlblName(2).TextAlign = ContentAlignment.MiddleRight
            mlblName(3).TextAlign = ContentAlignment.MiddleRight
            mlblName(5).TextAlign = ContentAlignment.MiddleRight
            mlblName(7).TextAlign = ContentAlignment.MiddleRight

            Me.Size = New Size(1013, 96)
            Me.ResumeLayout()
            mcntHP_Init()
        End Sub

        '概要：全項目を空にして表示する
        Public Sub mcntHP_Init()
            Dim intI As Integer

            For intI = 0 To 9
                mcntHP_NAME(intI) = ""
            Next
            mcntHP_Disp()
        End Sub

        '概要：mcntHP_NAME を表示する
        Public Sub mcntHP_Disp()
            Dim intI As Integer

            For intI = 0 To 9
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
            ' Refresh repaints at once, so new texts appear even while the screen is busy.
            Me.Refresh()
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            Dim intI As Integer
            Dim intX As Integer
            Dim intY As Integer

            MyBase.OnLayout(e)
            ' Layout can be requested before all ten labels exist. Label 9 is created last.
            If mlblName(9) Is Nothing Then Exit Sub

            ' 上段：システム名とバージョン、中段：タイトル、下段：店舗・端末・担当者
            mlblName(1).SetBounds(4, 4, 300, 18)
            ' The version label is right-aligned and ends 4 pixels from the right edge.
            mlblName(2).SetBounds(Me.Width - 304, 4, 300, 18)
            ' The bottom row sits 24 pixels above the panel's bottom edge.
            intY = Me.Height - 24
            ' The title fills the space from y 22 down to the bottom row, at least 20 pixels tall;
            ' at the default height it is 50.
            mlblName(0).SetBounds(4, 22, Me.Width - 8, Math.Max(intY - 22, 20))

            ' 下段は右寄せ（左下は画面側がプリンター名等に使う）
            intX = Me.Width - 4
            ' The start is found by subtracting every width. Example: widths 3–9 sum to 670, so at
            ' the default width 1013 the row starts at 1009 - 670 = 339.
            For intI = 3 To 9
                intX -= mintWidth(intI)
            Next
            For intI = 3 To 9
                ' Labels are laid out left to right in index order, so the row ends exactly 4
                ' pixels from the right edge.
                mlblName(intI).SetBounds(intX, intY, mintWidth(intI), 20)
                intX += mintWidth(intI)
            Next
        End Sub
    End Class

End Namespace

''' <summary>
''' A date-picker dialog that reports its result through public fields instead of a return value.
''' The caller reads mblnOutFlag, which is True only when a date was accepted with Enter or a
''' calendar click, and then reads mdtmOutDate, which is set from the calendar's SelectionEnd.
''' Escape, F3 and the cancel button set the flag to False. The arrow and page keys move
''' SelectionEnd by a day, a week or a month, and backward moves stop at 1900/01/01 rather than
''' going earlier. The constructor adjusts the width and position according to the OS name and
''' centres a 1024×768 area on larger screens.
''' </summary>
Public Class mFrmMCalender
    Public mstrInType As String
    Public mblnOutFlag As Boolean
    Public mdtmOutDate As Date



    Private Sub mFrmMCalender_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


    End Sub

    Private Sub mFrmMCalender_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub mFrmMCalender_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim dtmMINDT As Date = CType("1900/01/01", Date)

        'キー押下時イベント***************************************************
        Select Case e.KeyCode
            Case Keys.Escape
                mblnOutFlag = False
                Me.Close()
            Case Keys.F3
                mblnOutFlag = False
                Me.Close()
            Case Keys.Up
                '↑1週間戻す処理
                If mclMCalender1.SelectionEnd.AddDays(-7) < dtmMINDT Then
                    mclMCalender1.SelectionEnd = dtmMINDT
                Else
                    mclMCalender1.SelectionEnd = mclMCalender1.SelectionEnd.AddDays(-7)
                End If
            Case Keys.Down
                '↓1週間送る処理
                mclMCalender1.SelectionEnd = mclMCalender1.SelectionEnd.AddDays(7)
            Case Keys.PageUp
                'PgUp1ヶ月戻す処理
                If mclMCalender1.SelectionEnd.AddMonths(-1) < dtmMINDT Then
                    mclMCalender1.SelectionEnd = dtmMINDT
                Else
                    mclMCalender1.SelectionEnd = mclMCalender1.SelectionEnd.AddMonths(-1)
                End If
            Case Keys.PageDown
                'PgDn1ヶ月送る処理
                mclMCalender1.SelectionEnd = mclMCalender1.SelectionEnd.AddMonths(1)
            Case Keys.Right
                '→1日送る処理
                mclMCalender1.SelectionEnd = mclMCalender1.SelectionEnd.AddDays(1)
            Case Keys.Left
                '←1日戻す処理
                If mclMCalender1.SelectionEnd.AddDays(-1) < dtmMINDT Then
                    mclMCalender1.SelectionEnd = dtmMINDT
                Else
                    mclMCalender1.SelectionEnd = mclMCalender1.SelectionEnd.AddDays(-1)
                End If
            Case Keys.Return
                'ENTER押下時の処理
                mblnOutFlag = True
                mdtmOutDate = mclMCalender1.SelectionEnd
                Me.Close()
        End Select
        e.Handled = True
        '*********************************************************************
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'キャンセルボタンクリック時の処理

        mblnOutFlag = False
        Me.Close()
    End Sub


    Private Sub mclMCalender_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mclMCalender1.DateSelected
        'カレンダー日選択時の処理

        mblnOutFlag = True

        mdtmOutDate = mclMCalender1.SelectionEnd  'mclMCalendarに表示された日付を取得

        Me.Close()
    End Sub

    Private Sub mFrmMCalender_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '表示後の処理

        mclMCalender1.Focus()

    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If My.Computer.Info.OSFullName.IndexOf("Vista") > 0 Or _
            My.Computer.Info.OSFullName.IndexOf("7") > 0 Then
            Me.Width = 226
            Me.Left = Me.Left - 28
            Me.btnCancel.Left = 23
        ElseIf My.Computer.Info.OSFullName.IndexOf("2008") > 0 Then
            Me.Width = 282
            Me.Left = Me.Left - 84
            Me.btnCancel.Left = 52
        End If

        ' 画面サイズに合わせて表示位置を設定
        Dim WIntH As Integer = My.Computer.Screen.Bounds.Height
        If WIntH > 768 Then
            Me.Top = (WIntH - 768) \ 2
            Me.Left = Me.Left + (My.Computer.Screen.Bounds.Width - 1024) \ 2
        End If

    End Sub
End Class

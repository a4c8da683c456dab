' Shows a report in an ActiveReports viewer with a custom toolbar, and returns whether it was
' printed. The constructor removes two built-in toolbar tools and adds an F9 print button (Id 333)
' and an F1 close button (Id 444). Both the toolbar clicks and the F1/F9 keys lead to the same two
' actions. A successful print writes a log entry and closes the form with DialogResult.Yes, while
' closing without printing returns Cancel.
Option Strict On
Option Explicit On

Public Class frmViewMT0401

    ' フォームロード
    Private Sub frmViewMT0401_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ' 表示後に画面を更新する
    Private Sub frmViewMT0401_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The form sees these keys even when the viewer has focus because the constructor sets
    ''' KeyPreview to True.
    ''' </summary>
    Private Sub frmViewMT0401_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf e.KeyCode = Keys.F9 Then
            subPRINT_Go()
        End If
    End Sub

    '**********************************************************************
    '処 理 名：単票印刷処理
    '関 数 名：subPRINT_Go
    '退    避： 
    '機    能：
    '引    数：なし
    '戻 り 値：なし
    '処理説明：
    '備    考：
    '**********************************************************************
    Private Sub subPRINT_Go()

        Dim dlgPrintA As New PrintDialog

        '画面更新
        Me.Refresh()

        ' The dialog edits the viewer document's own printer, so the page range chosen here is
        ' what the later Print call uses.
        With dlgPrintA
            '印刷するドキュメント名を設定
            .Document = Me.Viewer1.Document.Printer
            '印刷ダイアログからファイルへ出力を無効にする
            .AllowPrintToFile = False
            '[ページ指定]ボタンを有効にする
            If Me.Viewer1.Document.Pages.Count > 1 Then
                ' The range is only preset when there is more than one page; for example, a 3-page
                ' report opens with pages 1 to 3 already filled in.
                .AllowSomePages = True
                '[開始ページ]に設定する値を指定
                .PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.SomePages
                .PrinterSettings.FromPage = 1
                '[終了ページ]に設定する値を指定
                .PrinterSettings.ToPage = Me.Viewer1.Document.Pages.Count

            End If
        End With

        '印刷ダイアログを表示
        If dlgPrintA.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            '画面のカーソルをビジー状態にする
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '画面更新
            Me.Refresh()

            '印刷実行
            Viewer1.Document.Print(False, False, False)

            '画面のカーソルを元に戻す
            Me.Cursor = System.Windows.Forms.Cursors.Default
            dlgPrintA = Nothing

            ' 作業用ログ出力 
            MT0401.gobjCommDB.pfcGetSysdate()
            MT0401.gobjCommDB.pfcGetPrintSEQ_999()

            ' The log line reads mintPrintSEQ_999 after the two calls above, so they must run
            ' first; Format pads it to eight digits, so 42 is written as 00000042.
            gobjCommDB.psbログ出力(gstrPGMID & _
                                    ",店間移動伝票印字 ,文書管理連番 :" & Format(gobjCommDB.mintPrintSEQ_999, "00000000") & _
                                    ",担当者 : " & glngIni担当者.ToString)

            ' Yes, rather than OK, is the result that tells the caller the report was actually
            ' printed; every other way of closing the form gives Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Me.Close()

        End If
        dlgPrintA = Nothing

    End Sub

    Private Sub Viewer1_ToolClick(ByVal sender As Object, ByVal e As DataDynamics.ActiveReports.Toolbar.ToolClickEventArgs) Handles Viewer1.ToolClick
        'ツールクリックイベント
        '印刷ボタン（F9)のときは単票印刷処理
        Select Case e.Tool.Id
            ' These Ids are the ones given to the buttons built in the constructor.
            Case 333  '印刷ボタン（F9)のとき
                subPRINT_Go()

            Case 444
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()

        End Select
    End Sub

    '***************************************************************************
    '処理名：フォーム画面作成
    Public Sub New()
        Me.InitializeComponent()
        With Me
            .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            .Text = ""
            .ControlBox = False
            .MaximizeBox = False
            .MinimizeBox = False
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            .KeyPreview = True

            With Viewer1                                 'ビューアーの設定'
                .ReportViewer.Zoom = CType(0.9, Single)                 ' 90%
                ' The higher index is removed first, so the item at index 2 is still the intended
                ' one when it is removed.
                .Toolbar.Tools.RemoveAt(4)
                .Toolbar.Tools.RemoveAt(2)
            End With

            .WindowState = FormWindowState.Maximized
        End With


        Dim cTool2 As DataDynamics.ActiveReports.Toolbar.Button

        '　新しいボタンの作成
        cTool2 = New DataDynamics.ActiveReports.Toolbar.Button
        With cTool2
            ' ボタンに表示する内容
            .Caption = "F9 印刷"
            .ToolTip = "印刷"
            .ImageIndex = 1
            .ButtonStyle = DataDynamics.ActiveReports.Toolbar.ButtonStyle.TextAndIcon
            .Id = 333

        End With
        Viewer1.Toolbar.Tools.Insert(20, cTool2)
        cTool2 = Nothing

        ' 終了ボタン(F1)
        Dim cTool1 As New DataDynamics.ActiveReports.Toolbar.Button
        With cTool1
            .Caption = "F1 終了"
            .ToolTip = "終了"
            .ButtonStyle = DataDynamics.ActiveReports.Toolbar.ButtonStyle.Text
            .Id = 444

        End With
        ' This inserts before the F9 button's position, so the F9 button moves one place further
        ' right.
        Viewer1.Toolbar.Tools.Insert(2, cTool1)
        cTool1 = Nothing

        Exit Sub
    End Sub

End Class

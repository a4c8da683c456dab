Option Explicit On

Namespace clsCommDB

    ''' <summary>
    ''' 確定・中止のある画面の共通部分：固定枠の画面、確定・中止ボタン、Enter で確定(中止ボタンの上では中止)、
    ''' Esc で中止。確定(subOK)と中止(subCancel)は画面ごと。
    ''' </summary>
    Public MustInherit Class mFrmDialog
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Created by subButtons, not by the constructor; ProcessCmdKey compares ActiveControl
        ''' against mbtnCancel.
        ''' </summary>
        Protected mbtnOK As Button
        Protected mbtnCancel As Button

        ''' <summary>
        ''' Friend restricts construction, and so subclassing, to this assembly.
        ''' </summary>
        Friend Sub New(ByVal strText As String, ByVal intWidth As Integer, ByVal intHeight As Integer)
            Me.Text = strText
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.ShowInTaskbar = False
            Me.KeyPreview = True
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(intWidth, intHeight)
            Me.Font = New Font("MS UI Gothic", 11.25!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        End Sub

        '概要：確定ボタン(pntOK)とその右に中止ボタンを作り、押された時の処理をつなぐ
        Friend Sub subButtons(ByVal strOK As String, ByVal strCancel As String, ByVal pntOK As Point, ByVal sizButton As Size)
            ' The Cancel button sits to the right of OK with an 8-pixel gap, e.g. OK at x = 180
            ' with width 120 puts Cancel at x = 308.
            mbtnOK = New Button With {.Text = strOK, .Location = pntOK, .Size = sizButton}
            mbtnCancel = New Button With {.Text = strCancel, .Location = New Point(pntOK.X + sizButton.Width + 8, pntOK.Y), .Size = sizButton}
            ' Lambdas call the overridable methods, so each subclass's subOK and subCancel run.
            AddHandler mbtnOK.Click, Sub() subOK()
            AddHandler mbtnCancel.Click, Sub() subCancel()
        End Sub

        ''' <summary>
        ''' The base never closes the form; each override decides whether to close.
        ''' </summary>
        Protected MustOverride Sub subOK()
        Protected MustOverride Sub subCancel()

        '概要：表示される時(出力と入力欄の初期化など)
        Protected MustOverride Sub subShow()

        ''' <summary>
        ''' VisibleChanged fires on both show and hide; subShow runs only on becoming visible, so it
        ''' runs again each time a reused instance is shown.
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Me.Visible Then subShow()
        End Sub

        '概要：Enter(中止ボタンの上以外)。既定は確定
        Protected Overridable Sub subEnter()
            subOK()
        End Sub

        ''' <summary>
        ''' Runs before the focused control handles the key, so Enter typed in a text box or in the
        ''' grid is consumed here, and returning True stops the grid from moving to the next row.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Escape
                    subCancel()
                    Return True
                Case Keys.Enter
                    ' Enter with focus on the Cancel button cancels instead of running subEnter.
                    If Me.ActiveControl Is mbtnCancel Then
                        subCancel()
                    Else
                        subEnter()
                    End If
                    Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

    End Class

    ''' <summary>
    ''' 一覧から選ぶ画面の共通部分：読取専用・行選択の一覧 mdgvList、下のボタン欄「選択(Enter)」「終了(Esc)」、
    ''' F1 も終了、行のダブルクリックで選択。
    ''' </summary>
    Public MustInherit Class mFrmList
        Inherits mFrmDialog

        Protected mdgvList As DataGridView
        Protected mpnlButton As Panel

        ''' <summary>
        ''' sngListFont sets only the grid font; the form keeps the font set by mFrmDialog.
        ''' </summary>
        Friend Sub New(ByVal strText As String, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal sngListFont As Single)
            MyBase.New(strText, intWidth, intHeight)
            mdgvList = New DataGridView
            With mdgvList
                .Dock = DockStyle.Fill
                .Font = New Font("ＭＳ ゴシック", sngListFont, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                .ReadOnly = True
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .RowHeadersVisible = False
                ' Only columns added through fncAddColumn appear, so extra data columns stay off
                ' screen.
                .AutoGenerateColumns = False
                ' Tab moves focus out of the grid instead of from cell to cell.
                .StandardTab = True
            End With
            mpnlButton = New Panel With {.Dock = DockStyle.Bottom, .Height = 44}
            ' Buttons are placed from the right edge: intWidth - 260 plus two 120-wide buttons and
            ' the 8-pixel gap ends 12 pixels from the right.
            subButtons("選択(Enter)", "終了(Esc)", New Point(intWidth - 260, 6), New Size(120, 32))
            mpnlButton.Controls.AddRange(New Control() {mbtnOK, mbtnCancel})
            AddHandler mdgvList.CellDoubleClick, AddressOf mdgvList_CellDoubleClick
        End Sub

        '概要：一覧、上の欄(ctlTop、無ければ Nothing)、ボタン欄を画面に置く
        Friend Sub subAddControls(ByVal ctlTop As Control)
            ' The Fill grid is added first, so the docked panels added after it are laid out
            ' before it and the grid takes only the remaining space.
            Me.Controls.Add(mdgvList)
            If ctlTop IsNot Nothing Then Me.Controls.Add(ctlTop)
            Me.Controls.Add(mpnlButton)
        End Sub

        '概要：一覧に列を足す(blnRight で右寄せ)
        Friend Function fncAddColumn(ByVal strName As String, ByVal strHeader As String, ByVal intWidth As Integer, ByVal blnRight As Boolean) As DataGridViewColumn
            ' DataPropertyName equals the name, so the data source needs a column of that name;
            ' sorting is off, so rows stay in query order.
            Dim col As New DataGridViewTextBoxColumn With {.Name = strName, .DataPropertyName = strName, .HeaderText = strHeader, _
                                                           .Width = intWidth, .SortMode = DataGridViewColumnSortMode.NotSortable}
            If blnRight Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            mdgvList.Columns.Add(col)
            Return col
        End Function

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' F1 is checked before the base, so Esc and Enter still go to mFrmDialog.
            If keyData = Keys.F1 Then
                subCancel()
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Private Sub mdgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            ' RowIndex -1 is the header row, so a double-click there does not select.
            If e.RowIndex >= 0 Then subOK()
        End Sub

    End Class

End Namespace

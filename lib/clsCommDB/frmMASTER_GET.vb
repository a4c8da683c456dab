Option Explicit On

Imports System.Data.OracleClient

Namespace frmMASTER_GET

    ''' <summary>
    ''' マスタ選択画面。mintInMaster のマスタ（3 店舗, 5 部門, 8 仕入先, 14 担当者）のコードと名称を
    ''' 会社 mintInKaisya について一覧し、選んだ行を mblnOutFlag / mlngOutCD / mstrOutNM に返す。
    ''' 条件行（mblnInCond1_Flag, mblnInCond2_Flag）が設定されていれば From～To でコードを絞り込む。
    ''' </summary>
    Public Class mfrmMASTER_GET
        Inherits clsCommDB.mFrmList

        ''' <summary>
        ''' Passed to fncFill for the master query.
        ''' </summary>
        Public mcnnMate As OracleConnection
        ''' <summary>
        ''' May be Nothing; the program id passed to fncFill is then an empty string.
        ''' </summary>
        Public mobjCmn As clsCommDB.mclsCommDB

        '入力
        Public mintInMaster As Integer = 0
        Public mintInKaisya As Integer = 0
        Public mblnInCond1_Flag As Boolean = False
        Public mstrInCond1_Name As String = ""
        ''' <summary>
        ''' From and To are copied into the text boxes on each show; left at 0, an enabled condition
        ''' limits the list to code 0 until the user edits them.
        ''' </summary>
        Public mlngInCond1_From As Long = 0
        Public mlngInCond1_To As Long = 0
        Public mblnInCond2_Flag As Boolean = False
        Public mstrInCond2_Name As String = ""
        Public mlngInCond2_From As Long = 0
        Public mlngInCond2_To As Long = 0

        'マスター項目表示ｿｰﾄ（0:コード順 1:名称順）
        Public intDispSort_03 As Integer = 0
        Public intDispSort_07 As Integer = 0
        Public intDispSort_06 As Integer = 0
        Public intDispSort_05 As Integer = 0
        Public intDispSort_08 As Integer = 0
        Public intDispSort_09 As Integer = 0
        Public intDispSort_14 As Integer = 0
        Public intDispSort_22 As Integer = 0
        Public intDispSort_23 As Integer = 0
        Public intDispSort_1308 As Integer = 0
        Public intDispSort_1306 As Integer = 0
        Public intDispSort_1303 As Integer = 0
        Public intDispSort_10 As Integer = 0
        Public intDispSort_04 As Integer = 0

        '出力
        Public mblnOutFlag As Boolean = False
        ''' <summary>
        ''' Set by subOK and cleared on each show.
        ''' </summary>
        Public mlngOutCD As Long = 0
        Public mstrOutNM As String = ""

        Private mpnlCond As Panel
        Private mlblCond1 As Label
        Private mtxtCond1_From As TextBox
        Private mlblCond1_Kara As Label
        Private mtxtCond1_To As TextBox
        Private mlblCond2 As Label
        Private mtxtCond2_From As TextBox
        Private mlblCond2_Kara As Label
        Private mtxtCond2_To As TextBox
        Private mdtbList As DataTable

        ''' <summary>
        ''' この部品の版（"2.0.0.0"）。fncInitDB はこれが 2000 以上の時に表示ｿｰﾄを渡す。
        ''' Mono の Form.ProductVersion は AssemblyVersion 属性しか見ず常に "1.0.0.0" を返すため、
        ''' アセンブリの版をそのまま返す。
        ''' </summary>
        Public Shadows ReadOnly Property ProductVersion As String
            Get
                ' Shadows, not Overrides, so only calls made through an mfrmMASTER_GET-typed
                ' reference reach this property; calls through a Form reference get
                ' Form.ProductVersion.
                Return GetType(mfrmMASTER_GET).Assembly.GetName().Version.ToString
            End Get
        End Property

        Public Sub New()
            ' A 440 x 440 form with a 12-point list font; the text boxes below reuse the grid
            ' font.
            MyBase.New("マスタ検索", 440, 440, 12.0!)
            Dim fntText As Font = mdgvList.Font

            '条件行
            mpnlCond = New Panel With {.Dock = DockStyle.Top, .Height = 64}
            ' Condition row 1 sits at y 8 and row 2 at y 36; a panel 64 high shows both, and 36
            ' shows only row 1.
            mlblCond1 = New Label With {.Location = New Point(8, 8), .Size = New Size(110, 24), .TextAlign = ContentAlignment.MiddleRight}
            ' MaxLength 13 limits a typed code to 13 characters.
            mtxtCond1_From = New TextBox With {.Location = New Point(124, 6), .Width = 110, .Font = fntText, .TextAlign = HorizontalAlignment.Right, .MaxLength = 13}
            mlblCond1_Kara = New Label With {.Location = New Point(238, 8), .Size = New Size(28, 24), .Text = "～", .TextAlign = ContentAlignment.MiddleCenter}
            mtxtCond1_To = New TextBox With {.Location = New Point(270, 6), .Width = 110, .Font = fntText, .TextAlign = HorizontalAlignment.Right, .MaxLength = 13}
            mlblCond2 = New Label With {.Location = New Point(8, 36), .Size = New Size(110, 24), .TextAlign = ContentAlignment.MiddleRight}
            mtxtCond2_From = New TextBox With {.Location = New Point(124, 34), .Width = 110, .Font = fntText, .TextAlign = HorizontalAlignment.Right, .MaxLength = 13}
            mlblCond2_Kara = New Label With {.Location = New Point(238, 36), .Size = New Size(28, 24), .Text = "～", .TextAlign = ContentAlignment.MiddleCenter}
            mtxtCond2_To = New TextBox With {.Location = New Point(270, 34), .Width = 110, .Font = fntText, .TextAlign = HorizontalAlignment.Right, .MaxLength = 13}
            mpnlCond.Controls.AddRange(New Control() {mlblCond1, mtxtCond1_From, mlblCond1_Kara, mtxtCond1_To, _
                                                      mlblCond2, mtxtCond2_From, mlblCond2_Kara, mtxtCond2_To})

            '一覧
            fncAddColumn("CD", "コード", 110, True)
            ' The name column takes whatever width the code column leaves.
            fncAddColumn("NM", "名称", 100, False).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            subAddControls(mpnlCond)

            ' Any edit re-filters the loaded rows at once without querying again.
            AddHandler mtxtCond1_From.TextChanged, AddressOf subCond_TextChanged
            AddHandler mtxtCond1_To.TextChanged, AddressOf subCond_TextChanged
            AddHandler mtxtCond2_From.TextChanged, AddressOf subCond_TextChanged
            AddHandler mtxtCond2_To.TextChanged, AddressOf subCond_TextChanged
        End Sub

        ''' <summary>
        ''' 表示されるたびに出力を初期化し、条件行と一覧を作り直す。
        ''' </summary>
        Protected Overrides Sub subShow()
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""

            ' The title follows the master, e.g. 14 gives "担当者検索".
            Me.Text = fncMasterName() & "検索"
            mlblCond1.Text = mstrInCond1_Name
            ' Setting these texts fires TextChanged and so subFilter before the list is reloaded;
            ' on the first show mdtbList is still Nothing, and subFilter's guard returns.
            mtxtCond1_From.Text = mlngInCond1_From.ToString
            mtxtCond1_To.Text = mlngInCond1_To.ToString
            mlblCond2.Text = mstrInCond2_Name
            mtxtCond2_From.Text = mlngInCond2_From.ToString
            mtxtCond2_To.Text = mlngInCond2_To.ToString
            mlblCond1.Visible = mblnInCond1_Flag
            mtxtCond1_From.Visible = mblnInCond1_Flag
            mlblCond1_Kara.Visible = mblnInCond1_Flag
            mtxtCond1_To.Visible = mblnInCond1_Flag
            mlblCond2.Visible = mblnInCond2_Flag
            mtxtCond2_From.Visible = mblnInCond2_Flag
            mlblCond2_Kara.Visible = mblnInCond2_Flag
            mtxtCond2_To.Visible = mblnInCond2_Flag
            ' The panel shrinks to one row when only condition 1 is used.
            If mblnInCond2_Flag Then
                mpnlCond.Height = 64
            Else
                mpnlCond.Height = 36
            End If
            ' With neither condition, the whole panel is hidden and the grid grows upward.
            mpnlCond.Visible = mblnInCond1_Flag OrElse mblnInCond2_Flag

            ' Loaded after the boxes are filled, so the filter applied in subList_Get uses the
            ' values just shown.
            subList_Get()
            mdgvList.Focus()
        End Sub

        Private Function fncMasterName() As String
            Select Case mintInMaster
                Case 3 : Return "店舗"
                Case 5 : Return "部門"
                Case 8 : Return "仕入先"
                Case 14 : Return "担当者"
            End Select
            Return "マスタ"
        End Function

        Private Function fncTableName() As String
            ' The table name is concatenated into the SQL and comes only from this fixed list.
            Select Case mintInMaster
                Case 3 : Return "TENPO"
                Case 5 : Return "BUMON"
                Case 8 : Return "SIIRE"
                Case 14 : Return "TANTO"
            End Select
            Return ""
        End Function

        Private Function fncDispSort() As Integer
            Select Case mintInMaster
                Case 3 : Return intDispSort_03
                Case 5 : Return intDispSort_05
                Case 8 : Return intDispSort_08
                Case 14 : Return intDispSort_14
            End Select
            Return 0
        End Function

        ''' <summary>
        ''' マスタを会社で読み、表示ｿｰﾄの順（0:コード 1:名称）に一覧へ入れる。
        ''' </summary>
        Private Sub subList_Get()
            Dim strTable As String = fncTableName()
            Dim strSQL As String = ""

            ' A fresh table each time; with no table name it stays without columns, and subFilter
            ' exits at its guard.
            mdtbList = New DataTable
            If strTable <> "" Then
                strSQL &= " SELECT CD, NM FROM " & strTable
                strSQL &= " WHERE KAISYA = :KAISYA"
                If fncDispSort() = 1 Then
                    strSQL &= " ORDER BY NM, CD"
                Else
                    strSQL &= " ORDER BY CD"
                End If
                ' KAISYA is passed as a name and value pair for the :KAISYA placeholder.
                clsCommDB.fncFill(mcnnMate, mobjCmn, If(mobjCmn Is Nothing, "", mobjCmn.mstrPGMID), strSQL, mdtbList, _
                                  "KAISYA", mintInKaisya)
            End If

            ' Binding the DefaultView makes RowFilter act on what the grid shows.
            mdgvList.DataSource = mdtbList.DefaultView
            ' Reapplies the current box values to the newly loaded table.
            subFilter()
        End Sub

        ''' <summary>
        ''' 条件行の From～To でコードを絞り込む（空欄はその端を限らない）。
        ''' </summary>
        Private Sub subFilter()
            Dim strFilter As String = ""

            If mdtbList Is Nothing OrElse Not mdtbList.Columns.Contains("CD") Then Exit Sub
            ' Both conditions filter CD and are joined with AND, e.g. 100～199 plus an empty From
            ' and a To of 150 gives "CD >= 100 AND CD <= 199 AND CD <= 150".
            If mblnInCond1_Flag Then strFilter = fncRange(strFilter, mtxtCond1_From.Text, mtxtCond1_To.Text)
            If mblnInCond2_Flag Then strFilter = fncRange(strFilter, mtxtCond2_From.Text, mtxtCond2_To.Text)
            ' An empty filter shows every row.
            mdtbList.DefaultView.RowFilter = strFilter
        End Sub

        Private Function fncRange(ByVal strFilter As String, ByVal strFrom As String, ByVal strTo As String) As String
            Dim lngValue As Long

            ' Empty or non-numeric text leaves that end open, e.g. From "abc" and To "50" give "CD
            ' <= 50"; only the parsed number enters the filter, never the typed text.
            If Long.TryParse(strFrom.Trim, lngValue) Then
                If strFilter <> "" Then strFilter &= " AND "
                strFilter &= "CD >= " & lngValue.ToString
            End If
            If Long.TryParse(strTo.Trim, lngValue) Then
                If strFilter <> "" Then strFilter &= " AND "
                strFilter &= "CD <= " & lngValue.ToString
            End If
            Return strFilter
        End Function

        Private Sub subCond_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            subFilter()
        End Sub

        ''' <summary>
        ''' 現在行を選択結果にして閉じる（行がなければ何もしない）。
        ''' </summary>
        Protected Overrides Sub subOK()
            If mdgvList.CurrentRow Is Nothing Then Exit Sub
            ' The grid is bound to a DataView, so each row's item is a DataRowView.
            Dim drv As DataRowView = CType(mdgvList.CurrentRow.DataBoundItem, DataRowView)
            If drv Is Nothing Then Exit Sub

            mlngOutCD = CLng(drv.Item("CD"))
            mstrOutNM = drv.Item("NM").ToString
            mblnOutFlag = True
            ' DialogResult is set so ShowDialog callers can use its return value as well as
            ' mblnOutFlag.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Protected Overrides Sub subCancel()
            mblnOutFlag = False
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        '概要：条件行の Enter は次の欄へ、それ以外は選択
        Protected Overrides Sub subEnter()
            ' Enter moves Cond1 From to Cond1 To, then to Cond2 From only if condition 2 is on,
            ' Cond2 From to Cond2 To, and the last box to the grid; Enter anywhere else selects.
            If Me.ActiveControl Is mtxtCond1_From Then
                mtxtCond1_To.Focus()
            ElseIf Me.ActiveControl Is mtxtCond1_To AndAlso mblnInCond2_Flag Then
                mtxtCond2_From.Focus()
            ElseIf Me.ActiveControl Is mtxtCond2_From Then
                mtxtCond2_To.Focus()
            ElseIf Me.ActiveControl Is mtxtCond1_To OrElse Me.ActiveControl Is mtxtCond2_To Then
                mdgvList.Focus()
            Else
                subOK()
            End If
        End Sub

    End Class

End Namespace

Option Explicit On

Imports System.Data.OracleClient

Namespace frmSYOHN_SELECT

    ''' <summary>
    ''' 商品検索画面。会社 mintInKaisya・店舗 mintInTENPO の商品を名称またはコードの一部で探し、
    ''' 選んだ商品を mudtOutSYOHN に返す（mblnOutFlag = True）。
    ''' 店舗は mintSyohnTenpoLock で決まる（0:自店舗 1:本部(店舗0)のみ 2:自店舗＋自店舗にない本部の商品）。
    ''' </summary>
    Public Class mFrmSYOHN_SELECT
        Inherits clsCommDB.mFrmList

        ''' <summary>
        ''' One chosen product: its code and its name as shown in the list.
        ''' </summary>
        Public Structure udtSYOHN
            Public lngCD As Long
            Public strNM As String
        End Structure

        ''' <summary>
        ''' Must be set before a search runs, because subList_Get reads its connection and program
        ''' id directly.
        ''' </summary>
        Public CommDB As clsCommDB.mclsCommDB

        '入力
        Public mintInKaisya As Integer = 0
        Public mintInTENPO As Integer = 0
        ''' <summary>
        ''' Applied to the grid on each show; when true, subOK returns every selected row.
        ''' </summary>
        Public mblnMultiSelect As Boolean = False
        ''' <summary>
        ''' When true, the list is filled on show with an empty key, which lists all products;
        ''' otherwise it stays empty until a search.
        ''' </summary>
        Public mbln初期表示 As Boolean = False
        Public mblnTaxMode As Boolean = False
        Public mintSyohnTenpoLock As Integer = 0

        '出力
        Public mblnOutFlag As Boolean = False
        ''' <summary>
        ''' Always holds at least one element (ReDim to index 0), so callers test mblnOutFlag rather
        ''' than the length.
        ''' </summary>
        Public mudtOutSYOHN() As udtSYOHN

        Private mtxtKey As TextBox
        Private mbtnFind As Button

        Public Sub New()
            MyBase.New("商品検索", 640, 480, 12.0!)
            ReDim mudtOutSYOHN(0)

            Dim pnlKey As New Panel With {.Dock = DockStyle.Top, .Height = 40}
            Dim lblKey As New Label With {.Text = "商品名・コード:", .Location = New Point(8, 10), .AutoSize = True}
            mtxtKey = New TextBox With {.Location = New Point(130, 7), .Width = 360, .Font = mdgvList.Font, .MaxLength = 40}
            mbtnFind = New Button With {.Text = "検索", .Location = New Point(500, 5), .Size = New Size(90, 30)}
            pnlKey.Controls.AddRange(New Control() {lblKey, mtxtKey, mbtnFind})

            fncAddColumn("CD", "商品コード", 150, True)
            fncAddColumn("NM", "商品名", 100, False).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            fncAddColumn("BAIKA", "", 110, True).DefaultCellStyle.Format = "#,##0"

            subAddControls(pnlKey)

            AddHandler mbtnFind.Click, AddressOf mbtnFind_Click
        End Sub

        Protected Overrides Sub subShow()
            mblnOutFlag = False
            ReDim mudtOutSYOHN(0)
            ' Set on each show so one instance can switch between single and multiple selection.
            mdgvList.MultiSelect = mblnMultiSelect
            If mblnTaxMode Then
                mdgvList.Columns("BAIKA").HeaderText = "売価(税込)"
            Else
                mdgvList.Columns("BAIKA").HeaderText = "売価(税抜)"
            End If
            ' Clears the previous results so an old list is not shown before a new search.
            mdgvList.DataSource = Nothing
            If mbln初期表示 Then subList_Get()
            mtxtKey.Focus()
        End Sub

        ''' <summary>
        ''' 入力された文字を名称またはコードに含む商品を一覧する（空欄なら全件）。
        ''' </summary>
        Private Sub subList_Get()
            Dim strSQL As String = ""
            Dim dtb As New DataTable
            ' Alternating parameter names and values, extended below to match each placeholder
            ' that is added.
            Dim lstParams As New List(Of Object) From {"KAISYA", mintInKaisya}

            strSQL &= " SELECT A.CD, A.NM"
            If mblnTaxMode Then
                strSQL &= " ,A.UKINS AS BAIKA"
            Else
                strSQL &= " ,A.UKIN AS BAIKA"
            End If
            strSQL &= " FROM SYOHN A"
            strSQL &= " WHERE A.KAISYA = :KAISYA"
            ' 1 gives head-office rows (TENPO 0) only; 2 gives the store's rows plus head-office
            ' rows whose code the store lacks; any other value gives the store's rows only. E.g.
            ' in case 2, a store holding code 100 while head office holds 100 and 200 lists the
            ' store's 100 and head office's 200.
            Select Case mintSyohnTenpoLock
                Case 1
                    strSQL &= " AND A.TENPO = 0"
                Case 2
                    strSQL &= " AND (A.TENPO = :TENPO"
                    strSQL &= "  OR (A.TENPO = 0 AND NOT EXISTS (SELECT B.CD FROM SYOHN B"
                    ' The same store value is bound under a second name, TENPO2, for the subquery
                    ' placeholder.
                    strSQL &= "      WHERE B.KAISYA = A.KAISYA AND B.TENPO = :TENPO2 AND B.CD = A.CD)))"
                    lstParams.AddRange({"TENPO", mintInTENPO, "TENPO2", mintInTENPO})
                Case Else
                    strSQL &= " AND A.TENPO = :TENPO"
                    lstParams.AddRange({"TENPO", mintInTENPO})
            End Select
            strSQL &= " AND A.DELDATE = 0"
            If mtxtKey.Text.Trim <> "" Then
                ' The code is cast to text so a partial code matches, e.g. key "12" matches 1234
                ' and 5120; KEY2 repeats the value under its own name.
                strSQL &= " AND (A.NM LIKE :KEY OR CAST(A.CD AS VARCHAR(20)) LIKE :KEY2)"
                lstParams.AddRange({"KEY", "%" & mtxtKey.Text.Trim & "%", "KEY2", "%" & mtxtKey.Text.Trim & "%"})
            End If
            strSQL &= " ORDER BY A.CD"

            clsCommDB.fncFill(CommDB.mcnnMate, CommDB, CommDB.mstrPGMID, strSQL, dtb, lstParams.ToArray())

            ' The result's CD, NM and BAIKA columns match the grid column names.
            mdgvList.DataSource = dtb
        End Sub

        ''' <summary>
        ''' 選択行（複数選択でなければ現在行）を mudtOutSYOHN に入れて閉じる。
        ''' </summary>
        Protected Overrides Sub subOK()
            Dim lstRow As New List(Of DataGridViewRow)

            If mblnMultiSelect Then
                For Each dgr As DataGridViewRow In mdgvList.SelectedRows
                    lstRow.Add(dgr)
                Next
                ' Sorted by Index so the output follows list order, whatever order the rows were
                ' selected in.
                lstRow.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            ElseIf mdgvList.CurrentRow IsNot Nothing Then
                lstRow.Add(mdgvList.CurrentRow)
            End If
            ' With no row, the form stays open and the outputs are unchanged.
            If lstRow.Count = 0 Then Exit Sub

            ReDim mudtOutSYOHN(lstRow.Count - 1)
            For intI As Integer = 0 To lstRow.Count - 1
                mudtOutSYOHN(intI).lngCD = CLng(lstRow(intI).Cells("CD").Value)
                mudtOutSYOHN(intI).strNM = lstRow(intI).Cells("NM").Value.ToString
            Next
            mblnOutFlag = True
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Sub

        Protected Overrides Sub subCancel()
            mblnOutFlag = False
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Sub

        '概要：検索欄・検索ボタンの Enter は検索、それ以外は選択
        Protected Overrides Sub subEnter()
            If Me.ActiveControl Is mtxtKey OrElse Me.ActiveControl Is mbtnFind Then
                subList_Get()
                ' Focus moves to the grid only when rows were found, so an empty result leaves the
                ' user in the search box.
                If mdgvList.Rows.Count > 0 Then mdgvList.Focus()
            Else
                subOK()
            End If
        End Sub

        Private Sub mbtnFind_Click(ByVal sender As Object, ByVal e As EventArgs)
            subList_Get()
            ' Unlike Enter, a button click moves focus to the grid even when nothing was found.
            mdgvList.Focus()
        End Sub

    End Class

End Namespace

Option Explicit On

Imports System.Data.OracleClient

Namespace frmDENP_GET

    ''' <summary>
    ''' 伝票選択画面。移動データ(IDOTZ)のうち gintIn* の条件(会社・区分、処理日付・出荷店舗・
    ''' 入荷店舗は 0 以外のとき)に合う伝票を 1 伝票 1 行で一覧し、選んだ伝票を
    ''' gblnOutFlag / gintOut* に返す(gintOut連番 は連番 SEQ)。
    ''' </summary>
    Public Class mFrmDENP_GET
        Inherits clsCommDB.mFrmList

        ''' <summary>
        ''' Connection used directly by subList_Get for the IDOTZ query; if it is left Nothing,
        ''' ExecuteReader throws inside the Try, so the list just comes up empty.
        ''' </summary>
        Public mcnnMate As OracleConnection
        ''' <summary>
        ''' Used only to log query errors; when it is Nothing, a failed query is dropped without any
        ''' log.
        ''' </summary>
        Public gobjCommDB As clsCommDB.mclsCommDB

        '名称の表(CD, NM)
        Public gdtbTENPO As DataTable
        ''' <summary>
        ''' Name tables read by fncGetNM need CD and NM columns; gdtbTENPO serves both the shipping
        ''' and the receiving store names.
        ''' </summary>
        Public gdtbTANTO As DataTable
        Public gdtbBUMON As DataTable

        '入力
        Public gintInMode As Integer = 0            '処理モード(0:ヘッダー部のみ,1:全項目)
        Public gintInDenpNo As Integer = 0          '伝票種類
        Public gintInIKaisya As Integer = 0         '会社
        Public gintIn区分 As Integer = 0            '区分
        ''' <summary>
        ''' Zero means no condition: subList_Get then leaves out both the S_DATE clause and its
        ''' parameter.
        ''' </summary>
        Public gintIn処理日付 As Integer = 0        '処理日付(0:指定なし)
        Public gintIn伝票日付 As Integer = 0
        Public gintIn店舗 As Integer = 0            '出荷店舗(0:指定なし)
        Public glngIn担当者 As Long = 0
        Public gintIn伝票番号 As Integer = 0
        Public gintIn店舗in As Integer = 0          '入荷店舗(0:指定なし)

        '出力
        Public gblnOutFlag As Boolean = False
        ''' <summary>
        ''' Outputs are written only by subOK from the chosen row and are cleared on every show, so
        ''' zeros with gblnOutFlag False mean nothing was chosen.
        ''' </summary>
        Public gintOut処理日付 As Integer = 0
        Public gintOut伝票日付 As Integer = 0
        Public gintOut店舗 As Integer = 0
        Public gintOut伝票番号 As Integer = 0
        Public gintOut店舗in As Integer = 0
        Public gintOut区分 As Integer = 0
        ''' <summary>
        ''' Comes from SEQ, which is part of the GROUP BY, so one document number with two SEQ
        ''' values is listed as two rows.
        ''' </summary>
        Public gintOut連番 As Integer = 0

        Private mlblCount As Label
        ''' <summary>
        ''' Rebuilt on every show by subList_Get and bound to the grid.
        ''' </summary>
        Private mdtbList As DataTable

        Public Sub New()
            MyBase.New("移動伝票検索", 1110, 480, 11.25!)
            ' Each name must match a column of mdtbList, because the grid binds by
            ' DataPropertyName and does not generate columns itself.
            fncAddColumn("S_DATE", "処理日付", 100, False)
            fncAddColumn("DDATE", "伝票日付", 100, False)
            fncAddColumn("TENPO", "出荷", 50, True)
            fncAddColumn("TENPO_NM", "出荷店舗名", 120, False)
            fncAddColumn("ATEN", "入荷", 50, True)
            fncAddColumn("ATEN_NM", "入荷店舗名", 120, False)
            fncAddColumn("DENP", "伝票番号", 90, True)
            fncAddColumn("TANTO_NM", "担当者", 110, False)
            fncAddColumn("GYOSU", "行数", 50, True)
            fncAddColumn("KOSU", "数量計", 80, True)
            fncAddColumn("DKEI", "原価計", 100, True)
            fncAddColumn("UKEI", "売価計", 100, True)

            ' Sits at the left of the button panel; the buttons start at 1110 - 260 = 850, so this
            ' 400-wide label, ending at 408, does not overlap them.
            mlblCount = New Label With {.Location = New Point(8, 12), .Size = New Size(400, 24)}
            mpnlButton.Controls.Add(mlblCount)
            ' No top panel is passed, so the grid fills everything above the button panel.
            subAddControls(Nothing)
        End Sub

        ''' <summary>
        ''' 表示されるたびに出力を初期化し、一覧を作り直す。
        ''' </summary>
        Protected Overrides Sub subShow()
            ' Clearing first means closing the form without a choice never returns the previous
            ' selection.
            gblnOutFlag = False
            gintOut処理日付 = 0
            gintOut伝票日付 = 0
            gintOut店舗 = 0
            gintOut伝票番号 = 0
            gintOut店舗in = 0
            gintOut区分 = 0
            gintOut連番 = 0

            ' The list is queried again on each show, so changed gintIn* values take effect when
            ' the same form instance is shown again.
            subList_Get()
            mdgvList.Focus()
        End Sub

        '条件に合う伝票を一覧に読む
        Private Sub subList_Get()
            ' One row per document: detail rows are grouped by their key columns, GYOSU counts the
            ' lines, the amounts are summed, and MIN(TANTO) gives one staff code even when the
            ' lines differ.
            Dim strSQL As String = " SELECT S_DATE, TENPO, KUBN, ATEN, DDATE, DENP, SEQ, MIN(TANTO) AS TANTO," & _
                                   " COUNT(*) AS GYOSU, SUM(KOSU) AS KOSU, SUM(DKEI) AS DKEI, SUM(UKEI) AS UKEI" & _
                                   " FROM IDOTZ WHERE KAISYA = :KAISYA AND KUBN = :KUBN AND BGYO = 0" & _
                                   " AND (DELDATE = 0 OR DELDATE = 99999999)"
            ' Each optional clause is paired with the same non-zero test when parameters are added
            ' below; the two tests must stay identical or the bind list will not match the SQL.
            If gintIn処理日付 <> 0 Then strSQL &= " AND S_DATE = :S_DATE"
            If gintIn店舗 <> 0 Then strSQL &= " AND TENPO = :TENPO"
            If gintIn店舗in <> 0 Then strSQL &= " AND ATEN = :ATEN"
            strSQL &= " GROUP BY S_DATE, TENPO, KUBN, ATEN, DDATE, DENP, SEQ" & _
                      " ORDER BY S_DATE, TENPO, DDATE, DENP, SEQ"

            ' Display columns hold formatted strings, while INT_S_DATE, INT_DDATE, KUBN and SEQ
            ' have no grid column and keep raw integers for subOK.
            mdtbList = New DataTable
            mdtbList.Columns.Add("S_DATE", GetType(String))
            mdtbList.Columns.Add("DDATE", GetType(String))
            mdtbList.Columns.Add("TENPO", GetType(Integer))
            mdtbList.Columns.Add("TENPO_NM", GetType(String))
            mdtbList.Columns.Add("ATEN", GetType(Integer))
            mdtbList.Columns.Add("ATEN_NM", GetType(String))
            mdtbList.Columns.Add("DENP", GetType(Integer))
            mdtbList.Columns.Add("TANTO_NM", GetType(String))
            mdtbList.Columns.Add("GYOSU", GetType(Integer))
            mdtbList.Columns.Add("KOSU", GetType(String))
            mdtbList.Columns.Add("DKEI", GetType(String))
            mdtbList.Columns.Add("UKEI", GetType(String))
            mdtbList.Columns.Add("INT_S_DATE", GetType(Integer))
            mdtbList.Columns.Add("INT_DDATE", GetType(Integer))
            mdtbList.Columns.Add("KUBN", GetType(Integer))
            mdtbList.Columns.Add("SEQ", GetType(Integer))

            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", gintInIKaisya)
                cmd.Parameters.AddWithValue("KUBN", gintIn区分)
                If gintIn処理日付 <> 0 Then cmd.Parameters.AddWithValue("S_DATE", gintIn処理日付)
                If gintIn店舗 <> 0 Then cmd.Parameters.AddWithValue("TENPO", gintIn店舗)
                If gintIn店舗in <> 0 Then cmd.Parameters.AddWithValue("ATEN", gintIn店舗in)
                Dim rdr As OracleDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    Dim dtr As DataRow = mdtbList.NewRow()
                    dtr("INT_S_DATE") = CInt(rdr("S_DATE"))
                    dtr("INT_DDATE") = CInt(rdr("DDATE"))
                    ' The integer is shown with slashes, e.g. 12345678 becomes "1234/56/78"; the
                    ' raw value stays in INT_S_DATE.
                    dtr("S_DATE") = Format(CInt(rdr("S_DATE")), "0000/00/00")
                    dtr("DDATE") = Format(CInt(rdr("DDATE")), "0000/00/00")
                    dtr("TENPO") = CInt(rdr("TENPO"))
                    ' A linear lookup per row; a code that is missing from the table shows "未登録".
                    dtr("TENPO_NM") = fncGetNM(gdtbTENPO, CLng(rdr("TENPO")))
                    dtr("ATEN") = CInt(rdr("ATEN"))
                    dtr("ATEN_NM") = fncGetNM(gdtbTENPO, CLng(rdr("ATEN")))
                    dtr("DENP") = CInt(rdr("DENP"))
                    dtr("TANTO_NM") = fncGetNM(gdtbTANTO, CLng(rdr("TANTO")))
                    dtr("GYOSU") = CInt(rdr("GYOSU"))
                    ' Quantity keeps up to two decimals (1234.5 shows as "1,234.5"), while the
                    ' cost and price totals are rounded to whole numbers (1234567.8 shows as
                    ' "1,234,568").
                    dtr("KOSU") = CDec(rdr("KOSU")).ToString("#,##0.##")
                    dtr("DKEI") = CDec(rdr("DKEI")).ToString("#,##0")
                    dtr("UKEI") = CDec(rdr("UKEI")).ToString("#,##0")
                    dtr("KUBN") = CInt(rdr("KUBN"))
                    dtr("SEQ") = CInt(rdr("SEQ"))
                    mdtbList.Rows.Add(dtr)
                End While
                rdr.Close()
            Catch ex As Exception
                ' Rows read before an error stay in the table, so a failed read can show a partial
                ' list.
                If gobjCommDB IsNot Nothing Then gobjCommDB.psbログ出力ERR(gobjCommDB.mstrPGMID, strSQL, ex)
            End Try

            mdgvList.DataSource = mdtbList
            If mdtbList.Rows.Count = 0 Then
                mlblCount.Text = "該当する伝票はありません。"
            Else
                mlblCount.Text = mdtbList.Rows.Count.ToString & " 件"
            End If
            ' With no rows, OK is disabled; Enter still reaches subOK, which returns because there
            ' is no current row.
            mbtnOK.Enabled = mdtbList.Rows.Count > 0
        End Sub

        '名称の表からコードの名称を引く(無ければ "未登録")
        Private Function fncGetNM(ByVal dtb As DataTable, ByVal lngCD As Long) As String
            ' No table at all gives an empty name, which differs from a code that is not found.
            If dtb Is Nothing Then Return ""
            For Each dtr As DataRow In dtb.Rows
                ' The first row with the same code wins, and trailing blanks are trimmed from the
                ' name.
                If CLng(dtr("CD")) = lngCD Then Return CStr(dtr("NM")).TrimEnd
            Next
            Return "未登録"
        End Function

        '選択行を出力にして閉じる
        Protected Overrides Sub subOK()
            If mdgvList.CurrentRow Is Nothing Then Exit Sub
            ' DataBoundItem is a DataRowView because the grid is bound to a DataTable, which binds
            ' through its default view.
            Dim dtr As DataRow = CType(mdgvList.CurrentRow.DataBoundItem, DataRowView).Row
            ' Outputs are read from the integer columns, not from the formatted display strings.
            gintOut処理日付 = CInt(dtr("INT_S_DATE"))
            gintOut伝票日付 = CInt(dtr("INT_DDATE"))
            gintOut店舗 = CInt(dtr("TENPO"))
            gintOut伝票番号 = CInt(dtr("DENP"))
            gintOut店舗in = CInt(dtr("ATEN"))
            gintOut区分 = CInt(dtr("KUBN"))
            gintOut連番 = CInt(dtr("SEQ"))
            gblnOutFlag = True
            ' No DialogResult is set, so callers must test gblnOutFlag.
            Me.Close()
        End Sub

        Protected Overrides Sub subCancel()
            ' The other outputs already hold the zeros set in subShow.
            gblnOutFlag = False
            Me.Close()
        End Sub

    End Class

End Namespace

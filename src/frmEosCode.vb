''' <summary>
''' A lookup dialog that lists the product codes (JAN) registered for an EOS code at one store,
''' optionally limited to one supplier, and returns the chosen code in gstrJan. GetJanFromEosCode
''' fills the list before the form is shown, stores the code directly when exactly one row matches,
''' and returns the row count. When shown, the first row is preselected. Double-click, the Select
''' button, Enter or F9 confirm the selection with DialogResult Yes, while F1 or Close return
''' Cancel.
''' </summary>
Public Class frmEosCode

    ''' <summary>
    ''' Only ever assigned a non-empty row value here and never cleared, so an earlier result
    ''' survives a call that neither matches once nor selects.
    ''' </summary>
    Public gstrJan As String = ""
    ''' <summary>
    ''' ＥＯＳコードから商品コードを検索し、１件が該当した場合はその商品コードを保持する。
    ''' </summary>
    ''' <param name="lngEosCode">(INP)ＥＯＳコード</param>
    ''' <param name="intTenpo">(INP)店舗番号</param>
    ''' <param name="intSiire">(INP)仕入先</param>
    ''' <returns>該当件数</returns>
    Public Function GetJanFromEosCode(ByVal lngEosCode As Long, ByVal intTenpo As Integer, Optional ByVal intSiire As Integer = 0) As Integer


        Dim lit As ListViewItem
        Dim cmd As New System.Data.OracleClient.OracleCommand
        Dim rd As System.Data.OracleClient.OracleDataReader = Nothing
        Dim strSQL As String = ""

        Me.ListView1.Items.Clear()
        ' With no sorter, rows stay in the query's supplier-then-JAN order.
        ListView1.ListViewItemSorter = Nothing
        Me.lblEosCode.Text = lngEosCode.ToString

        strSQL &= " select "
        strSQL &= "  NVL(A.JAN  , 0) as JAN"
        strSQL &= " ,NVL(A.SIIRE, 0) as SIIRE"
        strSQL &= " ,NVL(B.NM,    0) as SIIRE_NM"
        strSQL &= " from EOSCD A, SIIRE B "
        strSQL &= " where "
        strSQL &= "     A.KAISYA = :KAISYA"
        cmd.Parameters.AddWithValue("KAISYA", gintIni会社)
        strSQL &= " and A.TENPO  = :TENPO"
        cmd.Parameters.AddWithValue("TENPO", intTenpo)
        strSQL &= " and A.EOSCD  = :EOSCD"
        cmd.Parameters.AddWithValue("EOSCD", lngEosCode)
        ' A supplier of 0 or below applies no filter, so every supplier's row for the EOS code is
        ' listed.
        If intSiire > 0 Then
            strSQL &= " and A.SIIRE = :SIIRE"
            cmd.Parameters.AddWithValue("SIIRE", intSiire)
        End If
        ' Inner join on company and supplier code, so EOSCD rows without a SIIRE entry are not
        ' listed.
        strSQL &= "  and A.KAISYA = B.KAISYA"
        strSQL &= "  and A.SIIRE = B.CD"
        strSQL &= " order by SIIRE, JAN"

        Try
            With cmd
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With
            rd = cmd.ExecuteReader()
            While rd.Read()
                lit = Me.ListView1.Items.Add(rd.Item("JAN").ToString)
                lit.SubItems.Add(rd.Item("SIIRE").ToString)
                lit.SubItems.Add(rd.Item("SIIRE_NM").ToString)
            End While
        Catch ex As Exception
            ' The error is logged with the SQL and swallowed, so the count of rows read before the
            ' failure is still returned.
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL, Nothing)
        Finally
            If rd IsNot Nothing Then rd.Close()
        End Try
        ' Two suppliers sharing the EOS code give a count of 2 and leave gstrJan untouched for the
        ' user to choose.
        If ListView1.Items.Count = 1 Then
            gstrJan = ListView1.Items(0).Text
        End If
        Return ListView1.Items.Count

    End Function
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        If ListView1.SelectedItems.Count > 0 Then
            ' SubItems(0) is the item's own text, the JAN column.
            gstrJan = ListView1.SelectedItems(0).SubItems(0).Text
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        End If


    End Sub

    Private Sub frmEosCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.F1
                Call btnClose_Click(sender, e)

            Case Keys.F9, Keys.Enter
                Call btnSelect_Click(sender, e)

        End Select


    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()


    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If ListView1.SelectedItems.Count > 0 Then
            gstrJan = ListView1.SelectedItems(0).SubItems(0).Text
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        End If

    End Sub

    Private Sub frmEosCode_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If ListView1.Items.Count > 0 Then
            ' Lets Enter confirm the first row without clicking.
            ListView1.Items(0).Selected = True
        End If


    End Sub
End Class

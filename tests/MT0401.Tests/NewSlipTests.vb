Imports Xunit

Public Class NewSlipTests

    ''' <summary>
    ''' Counts company 1's IDOTZ rows of one slip that meet the given SQL condition, which is pasted
    ''' in as text; "1 = 1" counts them all.
    ''' </summary>
    Private Shared Function Rows(ByVal intDenp As Integer, ByVal strWhere As String) As Integer
        Return CInt(Screen.Scalar("SELECT COUNT(*) FROM IDOTZ WHERE KAISYA = 1 AND DENP = " & intDenp & " AND " & strWhere))
    End Function

    <Fact>
    Public Sub NewSlip_ProductDepartmentAndSetLines_F12RegistersWithComponents()
        Using s As New Screen
            ' Read before any entry, because after F12 the field must show this number plus one.
            Dim intDenp As Integer = CInt(s.Form.txtDenp.Text)
            s.Press(s.Form.txtDDate, Keys.Enter)
            ' Nothing only moves to the next column, so the three Nothings step past the line's
            ' remaining cells.
            s.Grid("4900000000016", "3", Nothing, Nothing, Nothing)
            ' JAN "0" makes a department line: department 20, 2 pieces at 100 and 150, saved as
            ' DKEI 2 × 100 = 200.
            s.Grid("0", "20", "2", "100", "150", Nothing)
            s.Grid("4900000000108", "1", Nothing, Nothing, Nothing)
            Assert.Equal("りんごジュース", s.Form.mrsMEISAI.Item(0, "JAN_NM").Text)
            Assert.Equal("雑貨", s.Form.mrsMEISAI.Item(1, "BUMON_NM").Text)
            Assert.Equal("6", s.Form.lblTkosu.Text)
            Assert.Equal("690", s.Form.lblTDkei.Text)
            Assert.Equal("1,060", s.Form.lblTUkei.Text)

            ' Messages holds every message box text the dialog timer saw, so an empty list means
            ' F12 raised none.
            s.FKey(12)
            Assert.Empty(s.Messages)
            ' Each grid line gets one row with BGYO 0; the set's components add further rows under
            ' GYO 3.
            Assert.Equal(3, Rows(intDenp, "BGYO = 0"))
            ' The department line's tax-included unit prices come from the tax master (10 %).
            Assert.Equal(1, Rows(intDenp, "GYO = 2 AND JAN = 0 AND BUMON = 20 AND DKINS = 110 AND UKINS = 165 AND DKEI = 200"))
            ' The set is expanded into its components: 2 apple and 1 orange juice per set.
            Assert.Equal(1, Rows(intDenp, "GYO = 3 AND BGYO = 1 AND JAN = 4900000000016 AND KOSU = 2"))
            Assert.Equal(1, Rows(intDenp, "GYO = 3 AND BGYO = 2 AND JAN = 4900000000023 AND KOSU = 1"))
            ' Three line rows plus two component rows, all with the slip's header values; DENPR 1
            ' is the state PrintTests counts as waiting to print.
            Assert.Equal(5, Rows(intDenp, "TANTO = 1 AND TENPO = 1 AND ATEN = 2 AND DENPR = 1 AND TNMTNO = 1"))
            Assert.Equal((intDenp + 1).ToString, s.Form.txtDenp.Text)
            Assert.Equal(0, s.Form.mrsMEISAI.MaxMRows)
        End Using
    End Sub

    <Fact>
    Public Sub NewSlip_UnknownProductAndWrongCheckDigit_AreRefusedOnTheLine()
        Using s As New Screen
            s.Press(s.Form.txtDDate, Keys.Enter)
            s.Grid("4900000000993")
            s.Grid("4900000000017")
            ' Both codes land in the first line, since a refusal keeps the cursor in JAN and opens
            ' no new line.
            Assert.Equal({"商品 未登録", "商品コードのチェックディジット エラー"}, s.Messages)
            Assert.Equal("JAN", s.Form.mrsMEISAI.ActiveCellKey)
            Assert.Equal(1, s.Form.mrsMEISAI.MaxMRows)
        End Using
    End Sub

    <Fact>
    Public Sub NewSlip_MissingOrSameStore_OpensNoLines()
        Using s As New Screen
            s.Type(s.Form.txtInTenpo, "")
            s.Press(s.Form.txtDDate, Keys.Enter)
            s.Type(s.Form.txtInTenpo, "1")
            s.Press(s.Form.txtDDate, Keys.Enter)
            ' Distinct, as one message box may be shown more than once for a single Enter.
            Assert.Equal({"入荷店舗番号の入力がありません", "出荷店舗と入荷店舗が同じです。"}, s.Messages.Distinct())
            Assert.Equal(0, s.Form.mrsMEISAI.MaxMRows)
        End Using
    End Sub

    <Fact>
    Public Sub TypedSlipNumber_ConfirmationNoKeepsIt_ExistingNumberIsRefused()
        Screen.Scalar("DELETE FROM IDOTZ WHERE DENP = 777001")
        Screen.Scalar("INSERT INTO SNAME (KAISYA, MAIN, SUB) VALUES (1, 999, 91)")
        Try
            Using s As New Screen
                Assert.Equal("", s.Form.txtDenp.Text)
                s.Type(s.Form.txtDenp, "777001")
                s.Press(s.Form.txtDenp, Keys.Enter)
                s.Grid("4900000000016", "1", Nothing, Nothing, Nothing)
                gblnIni実行chk = True
                ' Answers are used in queue order: No to the first confirmation writes nothing,
                ' Yes to the second writes the line.
                s.Answer(Screen.Reply(DialogResult.No))
                s.FKey(12)
                Assert.Equal(0, Rows(777001, "1 = 1"))
                s.Answer(Screen.Reply(DialogResult.Yes))
                s.FKey(12)
                Assert.Equal(1, Rows(777001, "1 = 1"))

                s.Type(s.Form.txtDenp, "777001")
                s.Press(s.Form.txtDenp, Keys.Enter)
                Assert.Equal("既にこの伝票はあります。 処理を中止します。", s.Messages.Last())
                Assert.Equal(0, s.Form.mrsMEISAI.MaxMRows)
            End Using
        Finally
            ' Reset here so later tests start with the flag False whether or not an assert failed.
            gblnIni実行chk = False
            Screen.Scalar("DELETE FROM SNAME WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 91")
        End Try
    End Sub

    <Fact>
    Public Sub F3_ClearsTheLinesAndKeepsTheReservedNumber()
        Using s As New Screen
            Dim strDenp As String = s.Form.txtDenp.Text
            s.Press(s.Form.txtDDate, Keys.Enter)
            s.Grid("4900000000016", "3")
            ' F3 clears lines and totals but keeps the reserved number, and the store field
            ' becomes editable again.
            s.FKey(3)
            Assert.Equal(0, s.Form.mrsMEISAI.MaxMRows)
            Assert.Equal("0", s.Form.lblTkosu.Text)
            Assert.Equal(strDenp, s.Form.txtDenp.Text)
            Assert.True(s.Form.txtOutTenpo.Enabled)
        End Using
    End Sub

End Class

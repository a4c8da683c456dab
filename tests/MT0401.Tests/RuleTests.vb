Imports Xunit

Public Class RuleTests

    <Fact>
    Public Sub TaxIncluded_RateByDateAndRoundingModes()
        Using New Screen
            ' The second argument picks the rounding: 0 leaves 105 × 1.1 = 115.5 as it is, 1 and 3
            ' give 116 and 2 gives 115.
            Assert.Equal(110D, fncGet税込額(100D, 0, 10))
            Assert.Equal(115.5D, fncGet税込額(105D, 0, 0))
            Assert.Equal(116D, fncGet税込額(105D, 1, 0))
            Assert.Equal(115D, fncGet税込額(105D, 2, 0))
            Assert.Equal(116D, fncGet税込額(105D, 3, 0))
            ' Back from 116 with mode 3: 116 / 1.1 = 105.45…, rounded to 105.
            Assert.Equal(105D, fncGet税抜額(116D, 3, 0))
            ' A switch-over date far in the future puts today before it, so the earlier 8 %
            ' applies: 100 → 108; Finally restores the date.
            Screen.Scalar("UPDATE TAXMF SET ZDATE = 99991231 WHERE KAISYA = 1 AND CD = 1")
            Try
                Assert.Equal(108D, fncGet税込額(100D, 0, 10))
            Finally
                Screen.Scalar("UPDATE TAXMF SET ZDATE = 20191001 WHERE KAISYA = 1 AND CD = 1")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Rounding_HalfUpUpAndDown()
        Using New Screen
            ' Third argument 0 rounds half away from zero (74.5 → 75, -2.5 → -3), 1 always up
            ' (74.04 → 75), -1 always down (74.99 → 74); the second is the decimals kept, 1.235 →
            ' 1.24.
            Assert.Equal(75D, fncRound(74.5D, 0, 0))
            Assert.Equal(-3D, fncRound(-2.5D, 0, 0))
            Assert.Equal(75D, fncRound(74.04D, 0, 1))
            Assert.Equal(74D, fncRound(74.99D, 0, -1))
            Assert.Equal(1.24D, fncRound(1.235D, 2, 0))
        End Using
    End Sub

    <Fact>
    Public Sub JanCheckDigit_CheckedOnEntry_EndAppendsIt()
        Using s As New Screen
            ' Weights 1 and 3 alternate from the left: 4 + 27 + 3 = 34, and 10 − 4 gives check
            ' digit 6; a last digit of 7 or a twelve-digit code fails.
            Assert.True(fncCheckJAN_Tool("4900000000016", True))
            Assert.True(fncCheckJAN_Tool("49000016", True))
            Assert.False(fncCheckJAN_Tool("4900000000017", True))
            Assert.False(fncCheckJAN_Tool("490000000001", True))

            s.Press(s.Form.txtDDate, Keys.Enter)
            s.Press(Screen.Controls(Of TextBox)(s.Form.mrsMEISAI).First(), Keys.End)    ' an empty cell stays empty
            Assert.Equal("", s.Form.mrsMEISAI.ActiveCell.Text)
            ' On twelve digits End appends the computed check digit, here 6.
            s.Form.mrsMEISAI.ActiveCell.Text = "490000000001"
            s.Press(Screen.Controls(Of TextBox)(s.Form.mrsMEISAI).First(), Keys.End)
            Assert.Equal("4900000000016", s.Form.mrsMEISAI.ActiveCell.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProductTaxClassOutsideTheRules_IsRefusedOnTheLine()
        ' Tax class 3 is outside what the line accepts, so the code is refused, the cursor stays
        ' in JAN and no line is added; Finally sets it back to 0.
        Screen.Scalar("UPDATE SYOHN SET SIRTAX = 3 WHERE KAISYA = 1 AND CD = 4900000000030")
        Try
            Using s As New Screen
                s.Press(s.Form.txtDDate, Keys.Enter)
                s.Grid("4900000000030")
                Assert.Equal({"税区分 不正"}, s.Messages)
                Assert.Equal("JAN", s.Form.mrsMEISAI.ActiveCellKey)
                Assert.Equal(1, s.Form.mrsMEISAI.MaxMRows)
            End Using
        Finally
            Screen.Scalar("UPDATE SYOHN SET SIRTAX = 0 WHERE KAISYA = 1 AND CD = 4900000000030")
        End Try
    End Sub

    <Fact>
    Public Sub SetProduct_WithoutComponentsOrWithAMissingOne_IsRefused()
        ' Clears component rows a failed run may have left.
        Screen.Scalar("DELETE FROM SETMF WHERE CD IN (4900000000115, 4900000000122)")
        Using s As New Screen
            Screen.Scalar("INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, BUMON, SETKUB) VALUES (1, 1, 4900000000115, 'セットA', 10, 1), (1, 1, 4900000000122, 'セットB', 10, 1)")
            ' Set A has no component rows; set B's second component is a code with no product
            ' record, so each gets its own message, in entry order.
            Screen.Scalar("INSERT INTO SETMF (KAISYA, TENPO, CD, GYO, JAN, KOSU) VALUES (1, 1, 4900000000122, 1, 4900000000016, 1), (1, 1, 4900000000122, 2, 4900000000993, 1)")
            Try
                s.Press(s.Form.txtDDate, Keys.Enter)
                s.Grid("4900000000115")
                s.Grid("4900000000122")
                Assert.Equal({"セットマスターにバラ商品の登録がありません。", "商品マスターに該当バラ商品の登録がありません。"}, s.Messages)
            Finally
                Screen.Scalar("DELETE FROM SETMF WHERE CD = 4900000000122")
                Screen.Scalar("DELETE FROM SYOHN WHERE CD IN (4900000000115, 4900000000122)")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LineLimit_FromTheTransferSlipLineCount()
        ' The limit comes from IDDENGYO, not SIDENGYO: at 1 the second JAN is refused, and the
        ' cursor stays on row 1 with its JAN cell left empty.
        Screen.Scalar("UPDATE SYSTM SET SIDENGYO = 0, IDDENGYO = 1 WHERE KAISYA = 1")
        Try
            Using s As New Screen
                s.Press(s.Form.txtDDate, Keys.Enter)
                s.Grid("4900000000016", "1", Nothing, Nothing, Nothing)
                s.Grid("4900000000023")
                Assert.Equal("登録は最大 1行までです。  追加出来ません。", s.Messages.Single())
                Assert.Equal(1, s.Form.mrsMEISAI.ActiveMRowIndex)
                Assert.Equal("", s.Form.mrsMEISAI(1, "JAN").Text)
            End Using
        Finally
            Screen.Scalar("UPDATE SYSTM SET SIDENGYO = 100, IDDENGYO = 100 WHERE KAISYA = 1")
        End Try
    End Sub

    ''' <summary>Option 999/40: 0 the store's own products, 1 head office (store 0) only, 2 the store's, else head office's.</summary>
    <Fact>
    Public Sub ProductStoreRule_ByTheLockOption()
        Screen.Scalar("DELETE FROM SYOHN WHERE CD IN (4900000000115, 4900000000122)")
        Screen.Scalar("INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, BUMON) VALUES (1, 0, 4900000000115, '本部のみ', 10), (1, 1, 4900000000122, '店舗のみ', 10)")
        Try
            Dim strFound As New List(Of String)
            For Each intLock As Integer In {0, 1, 2}
                Screen.Scalar("DELETE FROM SNAME WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 40")
                Screen.Scalar("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 40, " & intLock & ")")
                Using s As New Screen
                    s.Press(s.Form.txtDDate, Keys.Enter)
                    For Each strJan As String In {"4900000000115", "4900000000122"}
                        ' Both codes go into the first line's JAN cell in turn, so row 0 keeps the
                        ' name of the last code found.
                        s.Form.mrsMEISAI.ActiveCellKey = "JAN"
                        s.Grid(strJan)
                        strFound.Add(intLock & ":" & s.Form.mrsMEISAI(0, "JAN_NM").Text)
                    Next
                End Using
            Next
            ' Under 0 the head-office-only code is not found; under 1 the store-only code is not,
            ' so the head-office name stays; under 2 both are found.
            Assert.Equal({"0:", "0:店舗のみ", "1:本部のみ", "1:本部のみ", "2:本部のみ", "2:店舗のみ"}, strFound)
        Finally
            Screen.Scalar("DELETE FROM SNAME WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 40")
            Screen.Scalar("DELETE FROM SYOHN WHERE CD IN (4900000000115, 4900000000122)")
        End Try
    End Sub

End Class

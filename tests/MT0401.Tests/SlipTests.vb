Imports Xunit

Public Class SlipTests

    ''' <summary>
    ''' Counts slip lines of company 1 whose DELDATE is one of the two values the query accepts;
    ''' strWhere is appended as raw SQL, so "1 = 1" counts every such line.
    ''' </summary>
    Private Shared Function Lines(ByVal intDenp As Integer, ByVal strWhere As String) As Integer
        Return CInt(Screen.Scalar("SELECT COUNT(*) FROM IDOTZ WHERE KAISYA = 1 AND DENP = " & intDenp &
                                  " AND (DELDATE = 0 OR DELDATE = 99999999) AND " & strWhere))
    End Function

    ''' <summary>
    ''' The function key picks the mode, then the slip number is typed and Enter loads it.
    ''' </summary>
    Private Shared Sub Open(ByVal s As Screen, ByVal intKey As Integer, ByVal intDenp As Integer)
        s.FKey(intKey)
        s.Type(s.Form.txtDenp, intDenp.ToString)
        s.Press(s.Form.txtDenp, Keys.Enter)
    End Sub

    <Fact>
    Public Sub F7_OpensSlipByNumber_ChangedQuantityAndDeleteCheckedLineAreStored()
        Using s As New Screen
            Dim intDenp As Integer = s.Register("4900000000016", "3", "4900000000030", "2")
            Open(s, 7, intDenp)
            Assert.Equal(3, s.Form.mrsMEISAI.MaxMRows)
            Assert.Equal("紙コップ", s.Form.mrsMEISAI(1, "JAN_NM").Text)
            Assert.Equal("5", s.Form.lblTkosu.Text)
            Assert.False(s.Form.txtDenp.Enabled)

            s.Form.mrsMEISAI.ActiveCellKey = "KOSU"
            ' One line's quantity becomes 7 and the other is checked for deletion with Space; the
            ' total of 7 shows the checked line's 2 no longer counts, since keeping it would give
            ' 9.
            s.Grid("7", Nothing, Nothing, Nothing)
            s.Form.mrsMEISAI.ActiveCellKey = "chkDelete"
            s.Press(Screen.Controls(Of DataGridView)(s.Form.mrsMEISAI).First(), Keys.Space)
            Assert.Equal("7", s.Form.lblTkosu.Text)
            ' F12 stores the slip and unlocks txtDenp again.
            s.FKey(12)

            Assert.Equal(1, Lines(intDenp, "BGYO = 0"))
            Assert.Equal(1, Lines(intDenp, "GYO = 1 AND KOSU = 7 AND DKEI = 560"))
            Assert.True(s.Form.txtDenp.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub F8_DeletesSlip_ThenItNoLongerOpens()
        Using s As New Screen
            Dim intDenp As Integer = s.Register("4900000000016", "1")
            Open(s, 8, intDenp)
            Assert.Equal(2, s.Form.mrsMEISAI.MaxMRows)
            ' F12 in delete mode leaves no line for Lines to count, and opening the same number
            ' again gives a message and an empty grid.
            s.FKey(12)
            Assert.Equal(0, Lines(intDenp, "1 = 1"))

            Open(s, 8, intDenp)
            Assert.Equal("この移動伝票はありません。" & vbCrLf & "処理を中止します", s.Messages.Last())
            Assert.Equal(0, s.Form.mrsMEISAI.MaxMRows)
        End Using
    End Sub

    <Fact>
    Public Sub F11_SlipListFillsTheKeysAndOpensTheSlip()
        Using s As New Screen
            Dim intDenp As Integer = s.Register("4900000000030", "4")
            s.FKey(7)
            Dim strRow As String = ""
            ' The handler copies every row of the slip list as text before picking the slip, so
            ' the list can be checked after F11 returns.
            s.Answer(Screen.Dialog(Of frmDENP_GET.mFrmDENP_GET)(
                Sub(f)
                    strRow = String.Join(" ", Screen.Controls(Of DataGridView)(f).First().Rows.Cast(Of DataGridViewRow)() _
                        .Select(Function(r) String.Join(" ", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.FormattedValue))))
                    Screen.Choose(Of frmDENP_GET.mFrmDENP_GET)(intDenp.ToString)(f)
                End Sub))
            s.FKey(11)
            ' Spaces on both sides keep the slip number from matching inside a longer number; the
            ' appended space lets a match end at the last cell.
            Assert.Contains(" " & intDenp & " 山田 太郎 1 4 200 400 ", strRow & " ")
            Assert.Equal(intDenp.ToString, s.Form.txtDenp.Text)
            Assert.Equal("2", s.Form.txtInTenpo.Text)
            Assert.Equal("紙コップ", s.Form.mrsMEISAI(0, "JAN_NM").Text)
            Assert.Equal("4", s.Form.lblTkosu.Text)
        End Using
    End Sub

    <Fact>
    Public Sub F7_WrongSlipPasswordKeepsNewMode()
        Using s As New Screen
            ' The slip password is a shared global, so Finally resets it for other tests.
            gintIni伝票変更Pass = 4321
            Try
                s.Answer(Screen.Enter(Of FrmPassWard.frmPassW)("1111", "OK"))
                ' A wrong password leaves the mode at 新規; the right one lets F8 switch to 削除.
                s.FKey(7)
                Assert.Equal(処理Mode.新規, genmMode)
                s.Answer(Screen.Enter(Of FrmPassWard.frmPassW)("4321", "OK"))
                s.FKey(8)
                Assert.Equal(処理Mode.削除, genmMode)
                Assert.Empty(s.Undisposed(Of FrmPassWard.frmPassW)())
            Finally
                gintIni伝票変更Pass = 0
            End Try
        End Using
    End Sub

End Class

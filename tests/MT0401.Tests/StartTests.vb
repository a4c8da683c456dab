Imports System.IO
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub Start_ShowsStaffListsAndReservedSlipNumber_F1WritesSettingsBack()
        Dim strIni As String = Path.Combine(Application.StartupPath, "INI", "初期設定.xml")
        ' The file's write time is pushed far back so the last check can tell F1 rewrote it.
        File.SetLastWriteTime(strIni, New Date(2000, 1, 1))
        Using s As New Screen
            Assert.Equal("山田 太郎", s.Form.CntHP.mcntHP_NAME(9))
            Assert.Equal(3, s.Form.cboOutTenpo.Items.Count)
            Assert.Equal(2, s.Form.cboTanto.Items.Count)
            Assert.Equal("本店", s.Form.lblOutTenpoNM.Text)
            ' The slip number shown at start is the SEQ reserved in SAIBAN for IDOTZ.
            Dim objSEQ As Object = Screen.Scalar("SELECT SEQ FROM SAIBAN WHERE KAISYA = 1 AND SBKEY = 'IDOTZ'")
            Assert.Equal(CInt(objSEQ).ToString, s.Form.txtDenp.Text)
            Assert.Empty(s.Messages)

            s.FKey(1)
            ' F1 ends the screen by closing or hiding the form.
            Assert.True(s.Form.IsDisposed OrElse Not s.Form.Visible)
        End Using
        Assert.True(File.GetLastWriteTime(strIni) > New Date(2001, 1, 1))
    End Sub

    ''' <summary>Option 999/101 = 1: the store list in name order; loaded again, it stays in the combos bound to it.</summary>
    <Fact>
    Public Sub StoreListByName_LoadedAgain_StaysInTheCombos()
        ' The option row is added before the Screen starts and removed in Finally, so other tests
        ' run without it.
        Screen.Scalar("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 101, 1)")
        Try
            Using s As New Screen
                ' Calling subMF_Index_Get_Tenpo again reloads the store list while the form is
                ' open; both combos must still show all three stores.
                subMF_Index_Get_Tenpo(Nothing)
                Assert.Equal({"新宿店", "本店", "渋谷店"}, s.Form.cboOutTenpo.Items.Cast(Of DataRowView)().Select(Function(r) r("NM").ToString))
                Assert.Equal(3, s.Form.cboInTenpo.Items.Count)
            End Using
        Finally
            Screen.Scalar("DELETE FROM SNAME WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 101")
        End Try
    End Sub

End Class

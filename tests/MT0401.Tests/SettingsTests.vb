Imports System.IO
Imports Xunit

Public Class SettingsTests

    ''' <summary>
    ''' Presses Shift and then the given key on the form; the tests named Key13 and Key17 reach
    ''' their handlers as Shift+F1 and Shift+F5.
    ''' </summary>
    Friend Shared Sub Shifted(ByVal s As Screen, ByVal key As Keys)
        s.Press(s.Form, Keys.ShiftKey)
        s.Press(s.Form, key)
    End Sub

    <Fact>
    Public Sub Key17_HidesMemoAndSetsReceivingStore_AtOnceAndAfterRestart()
        Using s As New Screen
            Assert.True(s.Form.txtBiko.Visible)
            ' The queued replies give the supervisor password, set two options in the settings
            ' dialog, press its function key 12, then answer Yes to the confirmation.
            s.Answer(Screen.Enter(Of cls共通.mFrmPassWord)("9999", "OK"),
                     Screen.Dialog(Of frmMT0401_設定)(Sub(d)
                                                         d.cboUse7.SelectedIndex = 1
                                                         d.txtValue5.Text = "3"
                                                         d.CntFP.cntFkey_Down_Chk(12)
                                                     End Sub),
                     Screen.Reply(DialogResult.Yes))
            Shifted(s, Keys.F5)
            Assert.False(s.Form.txtBiko.Visible)
            Assert.Equal("3", s.Form.txtInTenpo.Text)
            Assert.Empty(s.Undisposed(Of frmMT0401_設定)())
        End Using
        ' This second Screen keeps the saved settings, so the same two checks show both values
        ' were stored and read back at start.
        Using s As New Screen(blnKeepSettings:=True)
            Assert.False(s.Form.txtBiko.Visible)
            Assert.Equal("3", s.Form.txtInTenpo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Key17_WrongSuperPasswordChangesNothing()
        Dim strXml As String = Path.Combine(Application.StartupPath, "INI", "MT0401_移動入力.xml")
        Using s As New Screen
            ' The settings XML is read before the attempt and compared after it, so any write
            ' fails the test.
            Dim strSaved As String = File.ReadAllText(strXml)
            s.Answer(Screen.Enter(Of cls共通.mFrmPassWord)("1", "OK"))
            Shifted(s, Keys.F5)
            Assert.Contains("パスワードが違います。処理を終了します。", s.Messages)
            Assert.True(s.Form.txtBiko.Visible)
            Assert.Equal(strSaved, File.ReadAllText(strXml))
        End Using
    End Sub

End Class

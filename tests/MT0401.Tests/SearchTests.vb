Imports Xunit

''' <summary>
''' Each test queues with Answer the replies for the dialogs that a key or click is about to open,
''' then triggers the search and checks which fields the pick filled.
''' </summary>
Public Class SearchTests

    <Fact>
    Public Sub StoreAndStaffSearchAndCombo_ChoiceLandsInTheFieldWithItsName()
        Using s As New Screen
            ' The queued reply picks code 3 in the master search; Home in txtOutTenpo opens that
            ' search, and the code and its name land in the field and its label.
            s.Answer(Screen.Choose(Of frmMASTER_GET.mfrmMASTER_GET)("3"))
            s.Press(s.Form.txtOutTenpo, Keys.Home)
            Assert.Equal("3", s.Form.txtOutTenpo.Text)
            Assert.Equal("新宿店", s.Form.lblOutTenpoNM.Text)

            s.Answer(Screen.Choose(Of frmMASTER_GET.mfrmMASTER_GET)("2"))
            s.Click(s.Form.lblTantoCD)
            Assert.Equal("2", s.Form.txtTanto.Text)
            Assert.Equal("佐藤 花子", s.Form.lblTantoNM.Text)

            ' A store or staff picked in a combo's open list fills the code and its name; the combo has
            ' its width back once the list is closed.
            For Each pick In {Tuple.Create(s.Form.cboOutTenpo, 1), Tuple.Create(s.Form.cboInTenpo, 2), Tuple.Create(s.Form.cboTanto, 0)}
                Dim intWidth As Integer = pick.Item1.Width
                pick.Item1.Focus()
                pick.Item1.DroppedDown = True
                pick.Item1.SelectedIndex = pick.Item2
                ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the
                ' protected OnSelectionChangeCommitted is invoked by reflection to run the form's
                ' handler as a user pick would.
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(pick.Item1, New Object() {EventArgs.Empty})
                Assert.True(pick.Item1.DroppedDown)     ' no focus move closes the list under the pick
                pick.Item1.DroppedDown = False
                Assert.Equal(intWidth, pick.Item1.Width)
            Next
            Assert.Equal("2", s.Form.txtOutTenpo.Text)
            Assert.Equal("3", s.Form.txtInTenpo.Text)
            Assert.Equal("新宿店", s.Form.lblInTenpoNM.Text)
            Assert.Equal("山田 太郎", s.Form.lblTantoNM.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProductAndDepartmentSearch_OnTheGrid()
        Using s As New Screen
            ' Enter on the date field moves input into the detail grid, where Home in the edit box
            ' opens the product search.
            s.Press(s.Form.txtDDate, Keys.Enter)
            s.Answer(Screen.Dialog(Of frmSYOHN_SELECT.mFrmSYOHN_SELECT)(
                     Sub(d)
                         Screen.Controls(Of TextBox)(d).First().Text = "0023"
                         Screen.Controls(Of Button)(d).First(Function(b) b.Text = "検索").PerformClick()
                         Screen.Choose(Of frmSYOHN_SELECT.mFrmSYOHN_SELECT)("4900000000023")(d)
                     End Sub))
            s.Press(Screen.Controls(Of TextBox)(s.Form.mrsMEISAI).First(), Keys.Home)
            Assert.Equal("4900000000023", s.Form.mrsMEISAI(0, "JAN").Text)
            Assert.Equal("オレンジジュース", s.Form.mrsMEISAI(0, "JAN_NM").Text)
            Assert.Equal("KOSU", s.Form.mrsMEISAI.ActiveCellKey)

            ' Filling the row through Grid leaves the active cell on BUMON, where Home opens the
            ' department search.
            s.Grid("1", Nothing, Nothing, Nothing, "0")
            Assert.Equal("BUMON", s.Form.mrsMEISAI.ActiveCellKey)
            s.Answer(Screen.Choose(Of frmMASTER_GET.mfrmMASTER_GET)("10"))
            s.Press(Screen.Controls(Of TextBox)(s.Form.mrsMEISAI).First(), Keys.Home)
            Assert.Equal("10", s.Form.mrsMEISAI(1, "BUMON").Text)
        End Using
    End Sub

    <Fact>
    Public Sub EosCode_OneMatchTakesItsJan_SeveralOpenTheList_NoneGivesMessage()
        Using s As New Screen
            s.Press(s.Form.txtDDate, Keys.Enter)
            Dim edit As TextBox = Screen.Controls(Of TextBox)(s.Form.mrsMEISAI).First()
            ' Keys.Add in the grid's edit box runs the EOS lookup on the cell's text.
            s.Press(edit, Keys.Add)     ' an empty cell looks nothing up
            Assert.Equal("", s.Form.mrsMEISAI(0, "EOS").Text)
            s.Form.mrsMEISAI.ActiveCell.Text = "1001"
            s.Press(edit, Keys.Add)
            ' With one match, its JAN fills the cell and the EOS column shows the code that found
            ' it.
            Assert.Equal("4900000000016", s.Form.mrsMEISAI(0, "JAN").Text)
            Assert.Equal("EOSｺｰﾄﾞ: 1001", s.Form.mrsMEISAI(0, "EOS").Text)

            s.Form.mrsMEISAI.ActiveCellKey = "JAN"
            s.Form.mrsMEISAI.ActiveCell.Text = "1002"
            ' Several matches open frmEosCode; the handler moves the selection to the second item
            ' and confirms with Enter, so that item's JAN is taken and the list form is disposed.
            s.Answer(Screen.Dialog(Of frmEosCode)(Sub(d)
                                                     d.ListView1.Items(0).Selected = False
                                                     d.ListView1.Items(1).Selected = True
                                                     Screen.KeyDown(d, Keys.Enter)
                                                 End Sub))
            s.Press(edit, Keys.Add)
            Assert.Equal("4900000000030", s.Form.mrsMEISAI(0, "JAN").Text)
            Assert.Empty(s.Undisposed(Of frmEosCode)())

            s.Form.mrsMEISAI.ActiveCellKey = "JAN"
            s.Form.mrsMEISAI.ActiveCell.Text = "9999"
            s.Press(edit, Keys.Add)
            Assert.Equal("このＥＯＳコードはありません", s.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub Key13_WrongStaffPasswordGivesMessageAndSearch_RightOneChangesStaff()
        Using s As New Screen
            ' Replies are used in the order the dialogs appear: a pick, a wrong password, OK on
            ' the message, then a second pick with the right password.
            s.Answer(Screen.Choose(Of frmMASTER_GET.mfrmMASTER_GET)("2"),
                     Screen.Enter(Of cls共通.mFrmPassWord)("1111", "OK"),
                     Screen.Reply(DialogResult.OK),
                     Screen.Choose(Of frmMASTER_GET.mfrmMASTER_GET)("2"),
                     Screen.Enter(Of cls共通.mFrmPassWord)("1234", "OK"))
            SettingsTests.Shifted(s, Keys.F1)
            ' Single shows the wrong password gave one message only, while the second pass set the
            ' header name and glngIni担当者 to staff 2.
            Assert.Equal("パスワードが違います。担当者入力できません", s.Messages.Single())
            Assert.Equal("佐藤 花子", s.Form.CntHP.mcntHP_NAME(9))
            Assert.Equal(2L, glngIni担当者)
        End Using
    End Sub

    <Fact>
    Public Sub Calendar_ChosenDateLandsInTheDateField()
        Using s As New Screen
            ' Home on txtSDate opens the calendar; the day set there and confirmed with Return
            ' comes back with slashes and a two-digit month and day.
            s.Answer(Screen.Dialog(Of mFrmMCalender)(Sub(d)
                                                        d.mclMCalender1.SetDate(New Date(2026, 11, 3))
                                                        Screen.KeyDown(d, Keys.Return)
                                                    End Sub))
            s.Press(s.Form.txtSDate, Keys.Home)
            Assert.Equal("2026/11/03", s.Form.txtSDate.Text)
        End Using
    End Sub

End Class

Imports System.IO
Imports Xunit

Public Class PrintTests

    Private Shared Function Pending() As Integer
        Return CInt(Screen.Scalar("SELECT COUNT(DISTINCT DENP) FROM IDOTZ WHERE KAISYA = 1 AND TENPO = 1 AND TNMTNO = 1 AND DENPR = 1 AND DELDATE = 0"))
    End Function

    Private Shared Sub ClearPrintFlags(ByVal s As Screen)
        s.Answer(Screen.Reply(DialogResult.Yes))
        SettingsTests.Shifted(s, Keys.F3)
    End Sub

    ''' <summary>The texts of a preview page, one string a printed row (left to right).</summary>
    Private Shared Function PageRows(ByVal page As Object) As List(Of String)
        Dim items As IEnumerable = page.GetType().GetField("mlstItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(page)
        Return items.Cast(Of Object)().Where(Function(i) i.Text IsNot Nothing).GroupBy(Function(i) Math.Round(i.Rect.Top, 2)) _
            .Select(Function(g) String.Join(" ", g.OrderBy(Function(i) i.Rect.Left).Select(Function(i) i.Text))).ToList()
    End Function

    <Fact>
    Public Sub F9_PrintsPendingSlipsAsPagesWithPreview_ThenNothingIsLeftToPrint()
        Using s As New Screen
            ClearPrintFlags(s)
            Dim intDenp1 As Integer = s.Register("4900000000016", "3", "4900000000030", "2")
            Dim intDenp2 As Integer = s.Register("4900000000030", "2")
            Dim intPages As Integer = 0
            Dim lstRows As List(Of String) = Nothing
            s.Answer(Screen.Dialog(Of frmViewMT0401)(Sub(v)
                                                        intPages = v.Viewer1.Document.Pages.Count
                                                        lstRows = PageRows(v.Viewer1.Document.Pages(0))
                                                        Screen.KeyDown(v, Keys.F9)
                                                    End Sub),
                     Screen.Accept())
            s.FKey(9)
            Assert.Equal(2, intPages)
            ' Stored as goods leaving the shipping store, lines and totals print without a sign.
            Assert.Contains(lstRows, Function(r) r.StartsWith("1 4900000000016 りんごジュース 食品 3 80 240 120 360"))
            Assert.Contains("合　　計 5 340 560", lstRows)
            Assert.Equal(0, Pending())
            Assert.Equal(2, CInt(Screen.Scalar("SELECT COUNT(DISTINCT DENP) FROM IDOTZ WHERE KAISYA = 1 AND DENPR = 2 AND DENP IN (" & intDenp1 & "," & intDenp2 & ")")))
            Dim strLog As String = Directory.GetFiles(Path.Combine(Application.StartupPath, "LOG")).Select(AddressOf File.ReadAllText).Aggregate(Function(a, b) a & b)
            Assert.Contains("店間移動伝票印字", strLog)

            s.FKey(9)
            Assert.Equal("印刷する伝票はありません。", s.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub Key15_TakesPendingSlipsOffThePrintList()
        Using s As New Screen
            s.Register("4900000000016", "1")
            Assert.True(Pending() > 0)
            ClearPrintFlags(s)
            Assert.Equal(0, Pending())
            Assert.Equal(" 伝票印刷対象データを対象外に変更しました", s.Form.CntFP.mcntFPstrMsg)
        End Using
    End Sub

End Class

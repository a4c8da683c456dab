Imports System.IO
Imports Xunit

Public Class PrintTests

    ''' <summary>
    ''' Slips of store 1 still waiting to print (DENPR 1, not deleted); DISTINCT counts a slip of
    ''' several rows once.
    ''' </summary>
    Private Shared Function Pending() As Integer
        Return CInt(Screen.Scalar("SELECT COUNT(DISTINCT DENP) FROM IDOTZ WHERE KAISYA = 1 AND TENPO = 1 AND TNMTNO = 1 AND DENPR = 1 AND DELDATE = 0"))
    End Function

    ''' <summary>
    ''' Shifted F3 is function key 15; with Yes queued for its confirmation it takes the pending
    ''' slips off the print list, so a test starts with only its own slips pending.
    ''' </summary>
    Private Shared Sub ClearPrintFlags(ByVal s As Screen)
        s.Answer(Screen.Reply(DialogResult.Yes))
        SettingsTests.Shifted(s, Keys.F3)
    End Sub

    ''' <summary>The texts of a preview page, one string a printed row (left to right).</summary>
    Private Shared Function PageRows(ByVal page As Object) As List(Of String)
        Dim items As IEnumerable = page.GetType().GetField("mlstItems", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(page)
        ' Items are grouped by top edge rounded to two decimals, so those on one printed row fall
        ' together despite tiny offsets, then joined left to right with single spaces.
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
            ' Queued in order: the preview's answer reads its pages and presses F9 in it, and
            ' Accept then confirms the print dialog that F9 opens.
            s.Answer(Screen.Dialog(Of frmViewMT0401)(Sub(v)
                                                        intPages = v.Viewer1.Document.Pages.Count
                                                        lstRows = PageRows(v.Viewer1.Document.Pages(0))
                                                        Screen.KeyDown(v, Keys.F9)
                                                    End Sub),
                     Screen.Accept())
            s.FKey(9)
            ' One page per slip.
            Assert.Equal(2, intPages)
            ' Quantity 3, cost 80 × 3 = 240, price 120 × 3 = 360.
            Assert.Contains(lstRows, Function(r) r.StartsWith("1 4900000000016 りんごジュース 食品 3 80 240 120 360"))
            ' Totals of the first slip: 3 + 2 = 5 pieces, 240 + 100 = 340 and 360 + 200 = 560, so
            ' the second product is 50 and 100 a piece.
            Assert.Contains("合　　計 5 340 560", lstRows)
            Assert.Equal(0, Pending())
            ' Printing moves both slips from DENPR 1 to 2.
            Assert.Equal(2, CInt(Screen.Scalar("SELECT COUNT(DISTINCT DENP) FROM IDOTZ WHERE KAISYA = 1 AND DENPR = 2 AND DENP IN (" & intDenp1 & "," & intDenp2 & ")")))
            ' All log files are read and joined, so the print entry is found in whichever file
            ' holds it.
            Dim strLog As String = Directory.GetFiles(Path.Combine(Application.StartupPath, "LOG")).Select(AddressOf File.ReadAllText).Aggregate(Function(a, b) a & b)
            Assert.Contains("店間移動伝票印字", strLog)

            s.FKey(9)
            Assert.Equal("印刷する伝票はありません。", s.Messages.Last())
        End Using
    End Sub

    ''' <summary>F9 pressed; the rows of the preview's first page, the preview then closed unprinted.</summary>
    Private Shared Function PreviewRows(ByVal s As Screen) As List(Of String)
        Dim lstRows As List(Of String) = Nothing
        s.Answer(Screen.Dialog(Of frmViewMT0401)(Sub(v)
                                                    lstRows = PageRows(v.Viewer1.Document.Pages(0))
                                                    ' Closed without pressing F9 in the preview, so
                                                    ' nothing is printed from it.
                                                    v.Close()
                                                End Sub))
        s.FKey(9)
        Return lstRows
    End Function

    ''' <summary>Option 999/34: quantities with two decimals, on the lines and in the total.</summary>
    <Fact>
    Public Sub F9_DecimalQuantities_PrintAsTyped()
        Screen.Scalar("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 34, 2)")
        Try
            Using s As New Screen
                ClearPrintFlags(s)
                s.Register("4900000000016", "3", "4900000000030", "2")
                Dim lstRows As List(Of String) = PreviewRows(s)
                ' VALUE1 2 gives quantities two decimals, 3.00 and the total 5.00, while the
                ' amounts stay as they were.
                Assert.Contains(lstRows, Function(r) r.StartsWith("1 4900000000016 りんごジュース 食品 3.00 80 240 120 360"))
                Assert.Contains("合　　計 5.00 340 560", lstRows)
            End Using
        Finally
            Screen.Scalar("DELETE FROM SNAME WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 34")
        End Try
    End Sub

    ''' <summary>Option 999/40 = 1: products kept at head office (store 0) name the lines of the slip on screen.</summary>
    <Fact>
    Public Sub F9_InChangeMode_ProductsOfHeadOffice_PrintWithTheirName()
        Screen.Scalar("DELETE FROM SYOHN WHERE CD = 4900000000115")
        ' The product exists only for store 0, at cost 80 and price 120.
        Screen.Scalar("INSERT INTO SYOHN (KAISYA, TENPO, CD, NM, BUMON, DKIN, UKIN) VALUES (1, 0, 4900000000115, '本部のみ', 10, 80, 120)")
        Screen.Scalar("INSERT INTO SNAME (KAISYA, MAIN, SUB, VALUE1) VALUES (1, 999, 40, 1)")
        Try
            Using s As New Screen
                Dim intDenp As Integer = s.Register("4900000000115", "1")
                ' F7 switches to change mode, and the typed number then brings back the saved
                ' slip.
                s.FKey(7)
                s.Type(s.Form.txtDenp, intDenp.ToString)
                s.Press(s.Form.txtDenp, Keys.Enter)
                ' With option 40 at 1 the name comes from the store-0 record: 1 × 80 = 80 and 1 ×
                ' 120 = 120.
                Assert.Contains(PreviewRows(s), Function(r) r.StartsWith("1 4900000000115 本部のみ 食品 1 80 80 120 120"))
            End Using
        Finally
            Screen.Scalar("DELETE FROM SNAME WHERE KAISYA = 1 AND MAIN = 999 AND SUB = 40")
            Screen.Scalar("DELETE FROM SYOHN WHERE CD = 4900000000115")
        End Try
    End Sub

    <Fact>
    Public Sub Key15_TakesPendingSlipsOffThePrintList()
        Using s As New Screen
            s.Register("4900000000016", "1")
            Assert.True(Pending() > 0)
            ClearPrintFlags(s)
            Assert.Equal(0, Pending())
            ' The key panel's message starts with a space, so the comparison keeps it.
            Assert.Equal(" 伝票印刷対象データを対象外に変更しました", s.Form.CntFP.mcntFPstrMsg)
        End Using
    End Sub

End Class

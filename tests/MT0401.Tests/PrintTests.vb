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

    <Fact>
    Public Sub F9_PrintsPendingSlipsAsPagesWithPreview_ThenNothingIsLeftToPrint()
        Using s As New Screen
            ClearPrintFlags(s)
            Dim intDenp1 As Integer = s.Register("4900000000016", "3")
            Dim intDenp2 As Integer = s.Register("4900000000030", "2")
            Dim intPages As Integer = 0
            s.Answer(Screen.Dialog(Of frmViewMT0401)(Sub(v)
                                                        intPages = v.Viewer1.Document.Pages.Count
                                                        Screen.KeyDown(v, Keys.F9)
                                                    End Sub),
                     Screen.Accept())
            s.FKey(9)
            Assert.Equal(2, intPages)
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

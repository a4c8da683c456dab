Option Strict Off
Option Explicit On

Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports GrapeCity.Win.MultiRow
Imports GrapeCity.Win.MultiRow.InputMan


''' <summary>
''' Prints paged slips from grouped data using the ActiveReports engine. The data is nested four
''' levels deep, and each innermost group starts on a new page. DataInitialize sets up the grouping,
''' the page counters and the header labels. Each detail line is then numbered, and a page is broken
''' after every 14 lines. The innermost header resets the counters and shows a page number only for
''' slips that span two or more pages, and its footer prints the formatted totals.
''' </summary>
Public Class rptMT0401
	''' <summary>
	''' Lines placed on the current page; it decides when the next page break falls.
	''' </summary>
	Dim mintLineCnt As Integer = 0
	Dim mintLineGyo As Integer = 0		'行カウント

	Private Sub rptMT0401_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
		Dim strTENPO As String
		Dim strTANTO As String
		Dim strBUMON As String
		Dim strSYOHN As String
		With Me.GroupHeader1
            .DataField = "TENPO"
            .GroupKeepTogether = GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = NewPage.None
            .RepeatStyle = RepeatStyle.All
        End With
		With Me.GroupHeader2
            .DataField = "ATEN"
            .GroupKeepTogether = GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = NewPage.None
            .RepeatStyle = RepeatStyle.All
        End With
		With Me.GroupHeader3
            .DataField = "DDATE"
            .GroupKeepTogether = GroupKeepTogether.All
            .KeepTogether = True
            .NewPage = NewPage.None
            ' Unlike the two outer headers, these headers repeat only on pages inside their own
            ' group.
            .RepeatStyle = RepeatStyle.OnPageIncludeNoDetail
        End With
		With Me.GroupHeader4
            .DataField = "DENP"
            .GroupKeepTogether = GroupKeepTogether.All
            .KeepTogether = False
            ' Each slip number starts on a new page.
            .NewPage = NewPage.Before
            .RepeatStyle = RepeatStyle.OnPageIncludeNoDetail
        End With
		With Me.txtPageNum
            ' Counts pages within the current slip, giving the running page number.
            .SummaryGroup = "GroupHeader4"
            .SummaryRunning = SummaryRunning.Group
            .SummaryType = SummaryType.PageCount
        End With
		With Me.txtPageTotal
			' With no running sum, this holds the total page count of the current slip and is read
			' as a count rather than shown.
			.SummaryGroup = "GroupHeader4"
			.SummaryRunning = SummaryRunning.None
			.SummaryType = SummaryType.PageCount
		End With
		Me.lblDATE.Text = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

		'マスタ名取得
		strTENPO = gstrMsg店舗未登録.Replace(" 未登録", "")
        strTANTO = gstrMsg担当者未登録.Replace(" 未登録", "")
        strBUMON = gstrMsg部門未登録.Replace(" 未登録", "")
        strSYOHN = gstrMsg商品未登録.Replace(" 未登録", "")

		With Me
            .Label4.Text = strTENPO & "間移動 伝票"
            .Label1.Text = "　　振替先 ： " & strTENPO & "名"
            .Label2.Text = "    振替元 ： " & strTENPO & "名"
            .lblH5.Text = " " & strTANTO & "コード ： " & strTANTO & "名"
            .lblH17.Text = strSYOHN & "名 ／ " & strBUMON & "名"
            .lblH18.Text = strSYOHN & "コード"
		End With

		' Two-decimal formats apply only when the flag is set; otherwise the formats set at design
		' time stay.
		If gbln数量小数桁 = True Then
			Me.txtKOSU.OutputFormat = "#,###,##0.00"
			Me.txtTKOSU.OutputFormat = "#,###,##0.00"
			Me.txtSumKOSU.OutputFormat = "#,###,##0.00"
		End If
	End Sub
	Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
		' Incrementing before the check makes the 14th line itself carry the break.
		mintLineCnt = mintLineCnt + 1
		mintLineGyo = mintLineGyo + 1
		Me.txtLINE.Value = mintLineGyo
		' The 14th line of a page forces a break after it and restarts the page count, while
		' mintLineGyo keeps numbering across pages of the same slip.
		If mintLineCnt < 14 Then
            Me.Detail.NewPage = NewPage.None
        Else
			Me.Detail.NewPage = NewPage.After
			mintLineCnt = 0
		End If
	End Sub
	Private Sub GroupHeader4_AfterPrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader4.AfterPrint
		' Clears both counters once each slip header prints, so line numbers restart at 1 and a
		' slip's first page holds 14 lines.
		mintLineCnt = 0
		mintLineGyo = 0		'行カウント
	End Sub
	Private Sub GroupHeader4_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader4.BeforePrint
		'２ページから印字
		If CInt(Me.txtPageTotal.Text) < 2 Then
            Me.txtPageTotal.Visible = False
            Me.txtPageNum.Visible = False
            Me.lblHifun.Visible = False
        Else
			Me.txtPageTotal.Visible = False
			Me.txtPageNum.Visible = True
			Me.lblHifun.Visible = True
		End If
	End Sub
	Private Sub GroupFooter4_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter4.BeforePrint
        With Me
            If gbln数量小数桁 = True Then
                ' The group sums are converted with CDec, so their text must be numeric, and are
                ' reformatted with wider grouping, with decimals following the same flag.
                .txtTKOSU.Text = Format(CDec(Me.txtSumKOSU.Text), "#,###,###,##0.00")
            Else
                .txtTKOSU.Text = Format(CDec(Me.txtSumKOSU.Text), "#,###,###,##0")
            End If
            .txtTDKEI.Text = Format(CDec(Me.txtSumDKEI.Text), "#,###,###,##0")
            .txtTUKEI.Text = Format(CDec(Me.txtSumUKEI.Text), "#,###,###,##0")
        End With
    End Sub
End Class

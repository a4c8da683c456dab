' Stand-in for the DataDynamics ActiveReports report engine: the report, its layout file (.rpx, a
' plain XML of sections and controls) and the run that lays the data rows out on pages.
Imports System.Xml

Namespace DataDynamics.ActiveReports

    ''' <summary>
    ''' A banded report. Run lays the rows of DataSource out as ReportHeader, then per row the group
    ''' headers whose DataField changed, Detail, the group footers that close, and ReportFooter, with
    ''' PageHeader and PageFooter on every page. Each section raises Format, BeforePrint and AfterPrint.
    ''' </summary>
    Public Class ActiveReport
        Private mcolSections As New SectionCollection
        Private mdocDocument As New Global.DataDynamics.ActiveReports.Document.Document

        ' Paper and margins in inches (from the layout file).
        Private msngPaperWidth As Single = 11.69F
        Private msngPaperHeight As Single = 8.27F
        Private msngMarginLeft As Single = 0.4F
        Private msngMarginTop As Single = 0.4F
        Private msngMarginBottom As Single = 0.4F

        ' Run state.
        Private mtblData As DataTable
        Private mlstHeaders As List(Of GroupHeader)
        Private mlstFooters As List(Of GroupFooter)
        Private mlstPages As List(Of Global.DataDynamics.ActiveReports.Document.Page)
        Private msngY As Single
        Private mblnBody As Boolean             ' the page holds a section of the report body
        Private mblnBreak As Boolean            ' a page break waits for the next section
        Private mblnRepeat As Boolean           ' the open groups' headers still need repeating on this page
        Private mintOpen As Integer             ' number of open groups, outermost first
        Private mintRow As Integer              ' current data row
        Private mintGroupSeq() As Integer       ' instance number of each group
        Private mintGroupPage() As Integer      ' page index where each open group started
        Private mintGroupRow() As Integer       ' first row of each open group
        Private mdicRunning As New Dictionary(Of TextBox, Decimal)
        Private mdicGroupPages As New Dictionary(Of String, Integer)     ' pages per group instance, this run
        Private mdicGroupPagesPre As New Dictionary(Of String, Integer)  ' the same, from the counting run
        Private mintPagesPre As Integer

        ''' <summary>Raised by Run before any row is read.</summary>
        Public Event DataInitialize As EventHandler

        Public Sub New()
        End Sub

        Public ReadOnly Property Sections As SectionCollection
            Get
                Return mcolSections
            End Get
        End Property

        Public ReadOnly Property Document As Global.DataDynamics.ActiveReports.Document.Document
            Get
                Return mdocDocument
            End Get
        End Property

        ''' <summary>A DataTable or DataView whose rows the report prints.</summary>
        Public Property DataSource As Object

        ''' <summary>Reads the layout (sections and controls) from a resource of the type's assembly.</summary>
        Public Sub LoadLayout(ByVal typ As Type, ByVal strResourceName As String)
            Dim xd As New XmlDocument
            Using stm As IO.Stream = typ.Assembly.GetManifestResourceStream(strResourceName)
                If stm Is Nothing Then Throw New ArgumentException("Layout resource not found: " & strResourceName)
                xd.Load(stm)
            End Using

            Dim xr As XmlElement = xd.DocumentElement
            msngPaperWidth = ARControl.fncSng(xr, "PaperWidth", msngPaperWidth)
            msngPaperHeight = ARControl.fncSng(xr, "PaperHeight", msngPaperHeight)
            msngMarginLeft = ARControl.fncSng(xr, "MarginLeft", msngMarginLeft)
            msngMarginTop = ARControl.fncSng(xr, "MarginTop", msngMarginTop)
            msngMarginBottom = ARControl.fncSng(xr, "MarginBottom", msngMarginBottom)

            mcolSections.Clear()
            For Each xs As XmlElement In xr.SelectNodes("Section")
                Dim sec As Section
                Select Case xs.GetAttribute("Type")
                    Case "ReportHeader" : sec = New ReportHeader
                    Case "PageHeader" : sec = New PageHeader
                    Case "GroupHeader"
                        Dim gh As New GroupHeader
                        gh.DataField = ARControl.fncStr(xs, "DataField", "")
                        gh.RepeatStyle = CType([Enum].Parse(GetType(RepeatStyle), ARControl.fncStr(xs, "RepeatStyle", "None")), RepeatStyle)
                        sec = gh
                    Case "Detail" : sec = New Detail
                    Case "GroupFooter" : sec = New GroupFooter
                    Case "PageFooter" : sec = New PageFooter
                    Case "ReportFooter" : sec = New ReportFooter
                    Case Else : Throw New XmlException("Unknown section type: " & xs.GetAttribute("Type"))
                End Select
                sec.Name = xs.GetAttribute("Name")
                sec.Height = ARControl.fncSng(xs, "Height", 0)
                sec.NewPage = CType([Enum].Parse(GetType(NewPage), ARControl.fncStr(xs, "NewPage", "None")), NewPage)
                sec.Visible = ARControl.fncStr(xs, "Visible", "True") <> "False"

                For Each xc As XmlElement In xs.SelectNodes("*")
                    Dim ctl As ARControl
                    Select Case xc.Name
                        Case "Label" : ctl = New Label
                        Case "TextBox" : ctl = New TextBox
                        Case "Line" : ctl = New Line
                        Case "Shape" : ctl = New Shape
                        Case Else : Throw New XmlException("Unknown control type: " & xc.Name)
                    End Select
                    ctl.subLoad(xc)
                    sec.Controls.Add(ctl)
                Next
                mcolSections.Add(sec)
            Next
        End Sub

        ''' <summary>Raises DataInitialize and lays the data out on the pages of Document.</summary>
        Public Sub Run()
            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            If TypeOf DataSource Is DataView Then
                mtblData = CType(DataSource, DataView).ToTable
            Else
                mtblData = CType(DataSource, DataTable)
            End If
            mlstHeaders = mcolSections.OfType(Of GroupHeader).ToList
            mlstFooters = mcolSections.OfType(Of GroupFooter).Reverse.ToList

            ' A page count of a whole group or report (SummaryRunning None) is known only once the
            ' group is laid out: a counting run comes first, and the real run reads its counts.
            Dim blnCount As Boolean = mcolSections.Any(Function(sec) sec.Controls.OfType(Of TextBox).Any(
                Function(txt) txt.SummaryType = SummaryType.PageCount AndAlso txt.SummaryRunning = SummaryRunning.None))
            mdicGroupPagesPre.Clear()
            mintPagesPre = 0
            If blnCount Then
                Dim lstState As List(Of Object) = fncSaveState()
                subRunPages()
                mdicGroupPagesPre = New Dictionary(Of String, Integer)(mdicGroupPages)
                mintPagesPre = mlstPages.Count
                subRestoreState(lstState)
            End If
            subRunPages()

            mdocDocument.Pages.Clear()
            For Each pag In mlstPages
                mdocDocument.Pages.Add(pag)
            Next
        End Sub

        ' Visible, NewPage and texts as the report had them before a run.
        Private Function fncSaveState() As List(Of Object)
            Dim lst As New List(Of Object)
            For Each sec As Section In mcolSections
                lst.Add(sec.Visible)
                lst.Add(sec.NewPage)
                For Each ctl As ARControl In sec.Controls
                    lst.Add(ctl.Visible)
                    If TypeOf ctl Is TextBox Then lst.Add(CType(ctl, TextBox).Value)
                    If TypeOf ctl Is Label Then lst.Add(CType(ctl, Label).Text)
                Next
            Next
            Return lst
        End Function

        Private Sub subRestoreState(ByVal lst As List(Of Object))
            Dim i As Integer = 0
            For Each sec As Section In mcolSections
                sec.Visible = CBool(lst(i)) : i += 1
                sec.NewPage = CType(lst(i), NewPage) : i += 1
                For Each ctl As ARControl In sec.Controls
                    ctl.Visible = CBool(lst(i)) : i += 1
                    If TypeOf ctl Is TextBox Then CType(ctl, TextBox).Value = lst(i) : i += 1
                    If TypeOf ctl Is Label Then CType(ctl, Label).Text = CStr(lst(i)) : i += 1
                Next
            Next
        End Sub

        Private Sub subRunPages()
            Dim intGroups As Integer = mlstHeaders.Count
            ReDim mintGroupSeq(intGroups - 1)
            ReDim mintGroupPage(intGroups - 1)
            ReDim mintGroupRow(intGroups - 1)
            mlstPages = New List(Of Global.DataDynamics.ActiveReports.Document.Page)
            mdicGroupPages.Clear()
            mdicRunning.Clear()
            mintOpen = 0
            mintRow = 0
            mblnBreak = False

            subNewPage()
            subPlace(fncSection(Of ReportHeader)(), False)
            Dim intRows As Integer = mtblData.Rows.Count
            For r As Integer = 0 To intRows - 1
                mintRow = r
                Dim intFrom As Integer = If(r = 0, 0, fncBreakLevel(r - 1, r))
                For i As Integer = intFrom To intGroups - 1
                    subGroupStart(i)
                Next

                subPlace(fncSection(Of Detail)(), False)
                subAddRow(r)

                Dim intTo As Integer = If(r = intRows - 1, 0, fncBreakLevel(r, r + 1))
                For i As Integer = intGroups - 1 To intTo Step -1
                    subGroupEnd(i)
                Next
            Next
            subPlace(fncSection(Of ReportFooter)(), False)
            subEndPage()
        End Sub

        Private Function fncSection(Of T As Section)() As Section
            Return mcolSections.OfType(Of T).FirstOrDefault
        End Function

        ' The outermost group whose DataField differs between rows a and b (the group count if none).
        Private Function fncBreakLevel(ByVal a As Integer, ByVal b As Integer) As Integer
            For i As Integer = 0 To mlstHeaders.Count - 1
                Dim strField As String = mlstHeaders(i).DataField
                If strField <> "" AndAlso Not Object.Equals(mtblData.Rows(a)(strField), mtblData.Rows(b)(strField)) Then Return i
            Next
            Return mlstHeaders.Count
        End Function

        ' The last row of the group i that starts at row intStart.
        Private Function fncGroupEndRow(ByVal i As Integer, ByVal intStart As Integer) As Integer
            Dim r As Integer = intStart
            While r + 1 < mtblData.Rows.Count AndAlso fncBreakLevel(r, r + 1) > i
                r += 1
            End While
            Return r
        End Function

        Private Sub subGroupStart(ByVal i As Integer)
            mintGroupSeq(i) += 1
            mintGroupRow(i) = mintRow
            For Each txt As TextBox In fncSummaryBoxes()
                If txt.SummaryRunning = SummaryRunning.Group AndAlso fncGroupIndex(txt) = i Then mdicRunning(txt) = 0
            Next
            subPlace(mlstHeaders(i), False, i)
            mintOpen = i + 1
        End Sub

        Private Sub subGroupEnd(ByVal i As Integer)
            If i < mlstFooters.Count Then subPlace(mlstFooters(i), False)
            mdicGroupPages(mlstHeaders(i).Name & ":" & mintGroupSeq(i)) = mlstPages.Count - mintGroupPage(i)
            mintOpen = i
        End Sub

        ' Adds the row's values to the running sums.
        Private Sub subAddRow(ByVal r As Integer)
            For Each txt As TextBox In fncSummaryBoxes()
                Select Case txt.SummaryType
                    Case SummaryType.GrandTotal, SummaryType.SubTotal, SummaryType.PageTotal
                        If Not mdicRunning.ContainsKey(txt) Then mdicRunning(txt) = 0
                        mdicRunning(txt) += fncRowValue(r, txt.DataField)
                End Select
            Next
        End Sub

        Private Function fncRowValue(ByVal r As Integer, ByVal strField As String) As Decimal
            If strField = "" OrElse Not mtblData.Columns.Contains(strField) Then Return 0
            Dim obj As Object = mtblData.Rows(r)(strField)
            If IsDBNull(obj) Then Return 0
            Return CDec(obj)
        End Function

        Private Function fncSummaryBoxes() As IEnumerable(Of TextBox)
            Return From sec In mcolSections, txt In sec.Controls.OfType(Of TextBox)()
                   Where txt.SummaryType <> SummaryType.None Select txt
        End Function

        ' The group a summary belongs to: its SummaryGroup, else -1 (the whole report).
        Private Function fncGroupIndex(ByVal txt As TextBox) As Integer
            For i As Integer = 0 To mlstHeaders.Count - 1
                If String.Equals(mlstHeaders(i).Name, txt.SummaryGroup, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Private Sub subNewPage()
            mlstPages.Add(New Global.DataDynamics.ActiveReports.Document.Page(msngPaperWidth, msngPaperHeight))
            msngY = msngMarginTop
            mblnBody = False
            mblnRepeat = True
            For Each txt As TextBox In fncSummaryBoxes()
                If txt.SummaryType = SummaryType.PageTotal Then mdicRunning(txt) = 0
            Next
            subPlace(fncSection(Of PageHeader)(), False)
        End Sub

        Private Sub subEndPage()
            Dim sec As Section = fncSection(Of PageFooter)()
            If sec Is Nothing Then Exit Sub
            msngY = msngPaperHeight - msngMarginBottom - sec.Height
            subPlace(sec, False)
        End Sub

        ''' <summary>
        ''' Lays one section out: fills its fields, raises Format, breaks the page if asked or full,
        ''' raises BeforePrint, draws it and raises AfterPrint. A repeated group header raises no events.
        ''' </summary>
        Private Sub subPlace(ByVal sec As Section, ByVal blnRepeat As Boolean, Optional ByVal intGroup As Integer = -1)
            If sec Is Nothing Then Exit Sub
            Dim blnPage As Boolean = TypeOf sec Is PageHeader OrElse TypeOf sec Is PageFooter

            subFillFields(sec)
            If Not blnRepeat Then sec.subRaiseFormat()
            If Not sec.Visible Then Exit Sub

            If Not blnPage AndAlso Not blnRepeat Then
                If (sec.NewPage = NewPage.Before OrElse sec.NewPage = NewPage.BeforeAfter) AndAlso mblnBody Then mblnBreak = True
                Dim sngBottom As Single = msngPaperHeight - msngMarginBottom - fncHeight(fncSection(Of PageFooter)())
                If sec.Height > 0 AndAlso (mblnBreak OrElse (mblnBody AndAlso msngY + sec.Height > sngBottom)) Then
                    subEndPage()
                    subNewPage()
                    mblnBreak = False
                End If
                If mblnRepeat AndAlso sec.Height > 0 Then
                    mblnRepeat = False
                    subRepeatHeaders(TypeOf sec Is GroupFooter OrElse TypeOf sec Is ReportFooter)
                End If
                If intGroup >= 0 Then mintGroupPage(intGroup) = mlstPages.Count - 1
                If sec.Height > 0 Then mblnBody = True
            End If

            subFillSummaries(sec, True)
            If Not blnRepeat Then sec.subRaiseBeforePrint()
            If sec.Visible Then
                Dim pag = mlstPages(mlstPages.Count - 1)
                For Each ctl As ARControl In sec.Controls
                    If ctl.Visible Then ctl.subRender(pag, msngMarginLeft, msngY)
                Next
                msngY += sec.Height
            End If
            If Not blnRepeat Then sec.subRaiseAfterPrint()

            If Not blnPage AndAlso Not blnRepeat AndAlso (sec.NewPage = NewPage.After OrElse sec.NewPage = NewPage.BeforeAfter) Then mblnBreak = True
        End Sub

        Private Shared Function fncHeight(ByVal sec As Section) As Single
            If sec Is Nothing OrElse Not sec.Visible Then Return 0
            Return sec.Height
        End Function

        ' Repeats the headers of the open groups at the top of a new page (before footers only those
        ' that repeat on pages without detail).
        Private Sub subRepeatHeaders(ByVal blnFooter As Boolean)
            For i As Integer = 0 To mintOpen - 1
                Dim rs As RepeatStyle = mlstHeaders(i).RepeatStyle
                If rs = RepeatStyle.OnPageIncludeNoDetail OrElse (rs <> RepeatStyle.None AndAlso Not blnFooter) Then
                    subPlace(mlstHeaders(i), True)
                End If
            Next
        End Sub

        ' Bound fields take the current row's values.
        Private Sub subFillFields(ByVal sec As Section)
            If mtblData Is Nothing OrElse mtblData.Rows.Count = 0 Then Exit Sub
            Dim row As DataRow = mtblData.Rows(Math.Min(mintRow, mtblData.Rows.Count - 1))
            For Each txt As TextBox In sec.Controls.OfType(Of TextBox)()
                If txt.SummaryType = SummaryType.None AndAlso txt.DataField <> "" AndAlso mtblData.Columns.Contains(txt.DataField) Then
                    txt.Value = row(txt.DataField)
                End If
            Next
            subFillSummaries(sec, False)
        End Sub

        ' Summary fields take their sums or page counts.
        Private Sub subFillSummaries(ByVal sec As Section, ByVal blnPageCountOnly As Boolean)
            Dim intPage As Integer = mlstPages.Count - 1
            For Each txt As TextBox In sec.Controls.OfType(Of TextBox)()
                If txt.SummaryType = SummaryType.None Then Continue For
                If blnPageCountOnly AndAlso txt.SummaryType <> SummaryType.PageCount Then Continue For
                Dim i As Integer = fncGroupIndex(txt)
                Select Case txt.SummaryType
                    Case SummaryType.PageCount
                        If txt.SummaryRunning = SummaryRunning.All OrElse (txt.SummaryRunning = SummaryRunning.Group AndAlso i < 0) Then
                            txt.Value = intPage + 1
                        ElseIf txt.SummaryRunning = SummaryRunning.Group Then
                            txt.Value = intPage - mintGroupPage(i) + 1
                        ElseIf i < 0 Then
                            txt.Value = If(mintPagesPre > 0, mintPagesPre, intPage + 1)
                        Else
                            Dim strKey As String = mlstHeaders(i).Name & ":" & mintGroupSeq(i)
                            txt.Value = If(mdicGroupPagesPre.ContainsKey(strKey), mdicGroupPagesPre(strKey), intPage - mintGroupPage(i) + 1)
                        End If
                    Case Else
                        If txt.SummaryRunning = SummaryRunning.None AndAlso txt.SummaryType <> SummaryType.PageTotal Then
                            ' The whole group's (or report's) sum, read ahead.
                            Dim intFirst As Integer = If(i < 0 OrElse txt.SummaryType = SummaryType.GrandTotal, 0, mintGroupRow(i))
                            Dim intLast As Integer = If(i < 0 OrElse txt.SummaryType = SummaryType.GrandTotal, mtblData.Rows.Count - 1, fncGroupEndRow(i, intFirst))
                            Dim decSum As Decimal = 0
                            For r As Integer = intFirst To intLast
                                decSum += fncRowValue(r, txt.DataField)
                            Next
                            txt.Value = decSum
                        Else
                            txt.Value = If(mdicRunning.ContainsKey(txt), mdicRunning(txt), 0D)
                        End If
                End Select
            Next
        End Sub

    End Class

End Namespace

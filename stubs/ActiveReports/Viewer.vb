' Stand-in for the DataDynamics ActiveReports viewer: a toolbar over a scrolling view of the
' document's pages, drawn with System.Drawing.
Imports ARToolbar = DataDynamics.ActiveReports.Toolbar
Imports ARDocument = DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports.Viewer

    Public Enum ViewType
        Normal = 0
        Multipage = 1
    End Enum

    ''' <summary>How the pages are shown: zoom, first page, page grid.</summary>
    Public Class ReportViewer
        Private mvwrOwner As Viewer
        Private msngZoom As Single = 1
        Private mintCols As Integer = 1
        Private mintRows As Integer = 1
        Private menmViewType As ViewType = ViewType.Normal

        Friend Sub New(ByVal vwr As Viewer)
            mvwrOwner = vwr
        End Sub

        Public Property Zoom As Single
            Get
                Return msngZoom
            End Get
            Set(ByVal value As Single)
                msngZoom = Math.Max(0.1F, Math.Min(value, 8))
                mvwrOwner.subLayoutPages()
            End Set
        End Property

        ''' <summary>The page (from 0) at the top of the view.</summary>
        Public Property CurrentPage As Integer
            Get
                Return mvwrOwner.fncCurrentPage()
            End Get
            Set(ByVal value As Integer)
                mvwrOwner.subShowPage(value)
            End Set
        End Property

        Public Property MultiplePageCols As Integer
            Get
                Return mintCols
            End Get
            Set(ByVal value As Integer)
                mintCols = Math.Max(1, value)
                mvwrOwner.subLayoutPages()
            End Set
        End Property

        Public Property MultiplePageRows As Integer
            Get
                Return mintRows
            End Get
            Set(ByVal value As Integer)
                mintRows = Math.Max(1, value)
                mvwrOwner.subLayoutPages()
            End Set
        End Property

        ''' <summary>No ruler is drawn by this viewer; the setting is kept.</summary>
        Public Property RulerVisible As Boolean

        ''' <summary>Normal: one page a row. Multipage: MultiplePageCols pages a row, MultiplePageRows rows a screen.</summary>
        Public Property ViewType As ViewType
            Get
                Return menmViewType
            End Get
            Set(ByVal value As ViewType)
                menmViewType = value
                mvwrOwner.subLayoutPages()
            End Set
        End Property
    End Class

    ''' <summary>The table of contents pane's title and width (this viewer shows no such pane).</summary>
    Public Class TableOfContents
        Public Property Text As String = ""
        Public Property Width As Integer = 200
    End Class

    ''' <summary>Shows a report Document's pages under a toolbar; ToolClick tells which tool was clicked.</summary>
    Public Class Viewer
        Inherits UserControl

        Private Const cintGap As Integer = 12
        Private Const cintPrev As Integer = 1
        Private Const cintNext As Integer = 2
        Private Const cintPrint As Integer = 3
        Private Const cintZoom100 As Integer = 4
        Private Const cintZoomOut As Integer = 5
        Private Const cintZoomIn As Integer = 6

        Private WithEvents mtlsStrip As New ToolStrip
        Private WithEvents mtbrToolbar As New ARToolbar.Toolbar
        Private WithEvents mcolTools As ToolsCollectionEvents
        Private WithEvents mpnlScroll As New Panel
        Private WithEvents mcnvPages As New PageCanvas
        Private mrvwReportViewer As ReportViewer
        Private mtocTable As New TableOfContents
        Private mdocDocument As ARDocument.Document
        Private mlstRects As New List(Of Rectangle)

        Public Event ToolClick As EventHandler(Of ARToolbar.ToolClickEventArgs)

        ' Relays the tools collection's changes to the toolbar strip.
        Private Class ToolsCollectionEvents
            Public WithEvents Tools As ARToolbar.ToolsCollection
            Public Event Changed As EventHandler
            Private Sub Tools_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Tools.Changed
                RaiseEvent Changed(sender, e)
            End Sub
        End Class

        ' The pages' drawing surface, as large as all pages at the zoom.
        Private Class PageCanvas
            Inherits Control
            Public Sub New()
                SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
                BackColor = Color.DimGray
            End Sub
        End Class

        Public Sub New()
            mrvwReportViewer = New ReportViewer(Me)
            mcolTools = New ToolsCollectionEvents With {.Tools = mtbrToolbar.Tools}

            mpnlScroll.Dock = DockStyle.Fill
            mpnlScroll.AutoScroll = True
            mpnlScroll.BackColor = Color.DimGray
            mpnlScroll.Controls.Add(mcnvPages)
            mtlsStrip.Dock = DockStyle.Top
            mtlsStrip.GripStyle = ToolStripGripStyle.Hidden
            Controls.Add(mpnlScroll)
            Controls.Add(mtlsStrip)

            With mtbrToolbar.Tools
                .Add(New ARToolbar.Button With {.Id = cintPrev, .Caption = "前頁", .ToolTip = "前のページ", .ButtonStyle = ARToolbar.ButtonStyle.Text})
                .Add(New ARToolbar.Button With {.Id = cintNext, .Caption = "次頁", .ToolTip = "次のページ", .ButtonStyle = ARToolbar.ButtonStyle.Text})
                .Add(New ARToolbar.Button With {.Id = cintPrint, .Caption = "印刷", .ToolTip = "印刷", .ButtonStyle = ARToolbar.ButtonStyle.Text})
                .Add(New ARToolbar.Separator)
                .Add(New ARToolbar.Button With {.Id = cintZoom100, .Caption = "100%", .ToolTip = "等倍", .ButtonStyle = ARToolbar.ButtonStyle.Text})
                .Add(New ARToolbar.Button With {.Id = cintZoomOut, .Caption = "縮小", .ToolTip = "縮小", .ButtonStyle = ARToolbar.ButtonStyle.Text})
                .Add(New ARToolbar.Button With {.Id = cintZoomIn, .Caption = "拡大", .ToolTip = "拡大", .ButtonStyle = ARToolbar.ButtonStyle.Text})
            End With
            subBuildStrip()
        End Sub

        Public ReadOnly Property ReportViewer As ReportViewer
            Get
                Return mrvwReportViewer
            End Get
        End Property

        Public ReadOnly Property TableOfContents As TableOfContents
            Get
                Return mtocTable
            End Get
        End Property

        Public ReadOnly Property Toolbar As ARToolbar.Toolbar
            Get
                Return mtbrToolbar
            End Get
        End Property

        ''' <summary>The document shown; setting it shows its first page.</summary>
        Public Property Document As ARDocument.Document
            Get
                If mdocDocument Is Nothing Then mdocDocument = New ARDocument.Document
                Return mdocDocument
            End Get
            Set(ByVal value As ARDocument.Document)
                mdocDocument = value
                subLayoutPages()
                subShowPage(0)
            End Set
        End Property

        Private Sub subBuildStrip()
            mtlsStrip.Items.Clear()
            mtlsStrip.Font = mtbrToolbar.Font
            For Each tol As ARToolbar.Tool In mtbrToolbar.Tools
                If TypeOf tol Is ARToolbar.Separator Then
                    mtlsStrip.Items.Add(New ToolStripSeparator)
                Else
                    Dim tsb As New ToolStripButton(tol.Caption)
                    tsb.ToolTipText = tol.ToolTip
                    ' The tool's ButtonStyle and ImageIndex are ignored here, so every button
                    ' shows only its caption as text, whereas the library's toolbar shows an image
                    ' for the Icon and TextAndIcon styles.
                    tsb.DisplayStyle = ToolStripItemDisplayStyle.Text
                    tsb.Tag = tol
                    mtlsStrip.Items.Add(tsb)
                End If
            Next
        End Sub

        Private Sub mcolTools_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles mcolTools.Changed
            subBuildStrip()
        End Sub

        Private Sub mtbrToolbar_FontChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mtbrToolbar.FontChanged
            mtlsStrip.Font = mtbrToolbar.Font
        End Sub

        Private Sub mtlsStrip_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles mtlsStrip.ItemClicked
            Dim tol As ARToolbar.Tool = TryCast(e.ClickedItem.Tag, ARToolbar.Tool)
            If tol Is Nothing Then Exit Sub
            Select Case tol.Id
                Case cintPrev : subShowPage(fncCurrentPage() - 1)
                Case cintNext : subShowPage(fncCurrentPage() + 1)
                Case cintPrint : Document.Print(True, False, False)
                Case cintZoom100 : mrvwReportViewer.Zoom = 1
                Case cintZoomOut : mrvwReportViewer.Zoom = mrvwReportViewer.Zoom / 1.25F
                Case cintZoomIn : mrvwReportViewer.Zoom = mrvwReportViewer.Zoom * 1.25F
            End Select
            RaiseEvent ToolClick(Me, New ARToolbar.ToolClickEventArgs(tol))
        End Sub

        ' Places the pages (in pixels) and sizes the canvas to hold them.
        Friend Sub subLayoutPages()
            mlstRects.Clear()
            Dim intCols As Integer = If(mrvwReportViewer.ViewType = ViewType.Multipage, mrvwReportViewer.MultiplePageCols, 1)
            Dim sngZoom As Single = mrvwReportViewer.Zoom
            If mrvwReportViewer.ViewType = ViewType.Multipage AndAlso mdocDocument IsNot Nothing AndAlso mdocDocument.Pages.Count > 0 Then
                ' The grid of pages fits the view's height.
                Dim sngPageH As Single = mdocDocument.Pages(0).Height * 96
                sngZoom = Math.Max(0.05F, (mpnlScroll.ClientSize.Height - cintGap * (mrvwReportViewer.MultiplePageRows + 1)) / (sngPageH * mrvwReportViewer.MultiplePageRows))
            End If
            Dim intW As Integer = 0
            Dim intH As Integer = 0
            If mdocDocument IsNot Nothing Then
                Dim intX As Integer = cintGap
                Dim intY As Integer = cintGap
                Dim intRowH As Integer = 0
                For i As Integer = 0 To mdocDocument.Pages.Count - 1
                    Dim pag As ARDocument.Page = mdocDocument.Pages(i)
                    Dim rct As New Rectangle(intX, intY, CInt(pag.Width * 96 * sngZoom), CInt(pag.Height * 96 * sngZoom))
                    mlstRects.Add(rct)
                    intW = Math.Max(intW, rct.Right + cintGap)
                    intH = Math.Max(intH, rct.Bottom + cintGap)
                    intRowH = Math.Max(intRowH, rct.Height)
                    If (i + 1) Mod intCols = 0 Then
                        intX = cintGap
                        intY += intRowH + cintGap
                        intRowH = 0
                    Else
                        intX = rct.Right + cintGap
                    End If
                Next
            End If
            ' Pages are centred when narrower than the view.
            Dim intShift As Integer = Math.Max(0, (mpnlScroll.ClientSize.Width - intW) \ 2)
            For i As Integer = 0 To mlstRects.Count - 1
                Dim rct As Rectangle = mlstRects(i)
                rct.Offset(intShift, 0)
                mlstRects(i) = rct
            Next
            mcnvPages.Size = New Size(intW + intShift, intH)
            mcnvPages.Invalidate()
        End Sub

        Friend Function fncCurrentPage() As Integer
            Dim intTop As Integer = -mpnlScroll.AutoScrollPosition.Y
            For i As Integer = 0 To mlstRects.Count - 1
                If mlstRects(i).Bottom > intTop + cintGap Then Return i
            Next
            Return 0
        End Function

        Friend Sub subShowPage(ByVal intPage As Integer)
            If mlstRects.Count = 0 Then Exit Sub
            intPage = Math.Max(0, Math.Min(intPage, mlstRects.Count - 1))
            mpnlScroll.AutoScrollPosition = New Point(-mpnlScroll.AutoScrollPosition.X, mlstRects(intPage).Top - cintGap)
        End Sub

        Private Sub mpnlScroll_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mpnlScroll.ClientSizeChanged
            subLayoutPages()
        End Sub

        Private Sub mcnvPages_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles mcnvPages.Paint
            If mdocDocument Is Nothing Then Exit Sub
            Dim g As Graphics = e.Graphics
            For i As Integer = 0 To Math.Min(mlstRects.Count, mdocDocument.Pages.Count) - 1
                Dim rct As Rectangle = mlstRects(i)
                If Not rct.IntersectsWith(e.ClipRectangle) Then Continue For
                g.FillRectangle(Brushes.Black, New Rectangle(rct.X + 4, rct.Y + 4, rct.Width, rct.Height))
                g.FillRectangle(Brushes.White, rct)
                g.PageUnit = GraphicsUnit.Pixel
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Dim sngPerInch As Single = CSng(rct.Width / mdocDocument.Pages(i).Width)
                mdocDocument.Pages(i).Draw(g, rct.X, rct.Y, sngPerInch, sngPerInch / g.DpiX)
            Next
        End Sub

    End Class

End Namespace

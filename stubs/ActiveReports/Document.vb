' Stand-in for the DataDynamics ActiveReports report engine: the finished document (its pages, as
' plain text, lines and shapes in inches) and its printer, drawn with System.Drawing.
Imports System.Drawing.Printing

Namespace DataDynamics.ActiveReports.Document

    ''' <summary>The pages a report run produced, and the printer that prints them.</summary>
    Public Class Document
        Private mpgsPages As New PagesCollection
        Private mprnPrinter As Printer

        Public Sub New()
            mprnPrinter = New Printer(Me)
        End Sub

        Public ReadOnly Property Pages As PagesCollection
            Get
                Return mpgsPages
            End Get
        End Property

        Public ReadOnly Property Printer As Printer
            Get
                Return mprnPrinter
            End Get
        End Property

        ''' <summary>Prints the pages on Printer's printer, within its page range.</summary>
        Public Sub Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean, ByVal usePrintingThread As Boolean)
            If showPrintDialog Then
                Using dlg As New PrintDialog
                    dlg.Document = mprnPrinter
                    dlg.AllowSomePages = mpgsPages.Count > 1
                    If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                End Using
            End If
            If showPrintProgressDialog Then
                mprnPrinter.PrintController = New PrintControllerWithStatusDialog(New StandardPrintController)
            Else
                mprnPrinter.PrintController = New StandardPrintController
            End If
            mprnPrinter.Print()
        End Sub
    End Class

    Public Class PagesCollection
        Inherits System.Collections.ObjectModel.Collection(Of Page)
    End Class

    ''' <summary>One page: what it shows, in inches from the paper's top left corner.</summary>
    Public Class Page
        Private Enum ItemKind
            Text
            Line
            Rectangle
            Ellipse
        End Enum

        Private Class PageItem
            Public Kind As ItemKind
            Public Rect As RectangleF
            Public P1 As PointF
            Public P2 As PointF
            Public Text As String
            Public Font As Font
            Public Alignment As TextAlignment
            Public Weight As Single
        End Class

        Private mlstItems As New List(Of PageItem)

        Public Property Width As Single
        Public Property Height As Single

        Public Sub New(ByVal sngWidth As Single, ByVal sngHeight As Single)
            Width = sngWidth
            Height = sngHeight
        End Sub

        Friend Sub subAddText(ByVal strText As String, ByVal fnt As Font, ByVal aln As TextAlignment, ByVal rct As RectangleF)
            If String.IsNullOrEmpty(strText) Then Exit Sub
            mlstItems.Add(New PageItem With {.Kind = ItemKind.Text, .Text = strText, .Font = fnt, .Alignment = aln, .Rect = rct})
        End Sub

        Friend Sub subAddLine(ByVal p1 As PointF, ByVal p2 As PointF, ByVal sngWeight As Single)
            mlstItems.Add(New PageItem With {.Kind = ItemKind.Line, .P1 = p1, .P2 = p2, .Weight = sngWeight})
        End Sub

        Friend Sub subAddShape(ByVal styl As ShapeType, ByVal rct As RectangleF, ByVal sngWeight As Single)
            Dim knd As ItemKind = If(styl = ShapeType.Ellipse, ItemKind.Ellipse, ItemKind.Rectangle)
            mlstItems.Add(New PageItem With {.Kind = knd, .Rect = rct, .Weight = sngWeight})
        End Sub

        ''' <summary>
        ''' Draws the page in the Graphics' current unit, its top left corner at x, y, sngPerInch
        ''' units to the inch, the fonts' point sizes times sngFontScale.
        ''' </summary>
        Public Sub Draw(ByVal g As Graphics, ByVal sngX As Single, ByVal sngY As Single, ByVal sngPerInch As Single, ByVal sngFontScale As Single)
            Using sf As New StringFormat(StringFormatFlags.NoWrap)
                sf.LineAlignment = StringAlignment.Center
                sf.Trimming = StringTrimming.None
                For Each itm As PageItem In mlstItems
                    Dim rct As New RectangleF(sngX + itm.Rect.X * sngPerInch, sngY + itm.Rect.Y * sngPerInch, itm.Rect.Width * sngPerInch, itm.Rect.Height * sngPerInch)
                    Select Case itm.Kind
                        Case ItemKind.Text
                            Select Case itm.Alignment
                                Case TextAlignment.Center : sf.Alignment = StringAlignment.Center
                                Case TextAlignment.Right : sf.Alignment = StringAlignment.Far
                                Case Else : sf.Alignment = StringAlignment.Near
                            End Select
                            Using fnt As New Font(itm.Font.FontFamily, itm.Font.SizeInPoints * sngFontScale, itm.Font.Style, GraphicsUnit.Point)
                                g.DrawString(itm.Text, fnt, Brushes.Black, rct, sf)
                            End Using
                        Case Else
                            Using pn As New Pen(Color.Black, Math.Max(1.0F, itm.Weight * sngPerInch / 96.0F))
                                Select Case itm.Kind
                                    Case ItemKind.Line
                                        g.DrawLine(pn, sngX + itm.P1.X * sngPerInch, sngY + itm.P1.Y * sngPerInch, sngX + itm.P2.X * sngPerInch, sngY + itm.P2.Y * sngPerInch)
                                    Case ItemKind.Rectangle
                                        g.DrawRectangle(pn, rct.X, rct.Y, rct.Width, rct.Height)
                                    Case ItemKind.Ellipse
                                        g.DrawEllipse(pn, rct)
                                End Select
                            End Using
                    End Select
                Next
            End Using
        End Sub
    End Class

    ''' <summary>The document's PrintDocument: each printed page draws one page of the document.</summary>
    Public Class Printer
        Inherits PrintDocument

        Private mdocDocument As Document
        Private mintPage As Integer
        Private mintLastPage As Integer
        Private mpsLandscape As PaperSize      ' the paper put aside while printing landscape on Mono

        Friend Sub New(ByVal doc As Document)
            mdocDocument = doc
        End Sub

        Public Property Landscape As Boolean
            Get
                Return DefaultPageSettings.Landscape OrElse mpsLandscape IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                subUnswapPaper()
                DefaultPageSettings.Landscape = value
            End Set
        End Property

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            subUnswapPaper()
            mintPage = 0
            mintLastPage = mdocDocument.Pages.Count - 1
            If PrinterSettings.PrintRange = PrintRange.SomePages Then
                mintPage = Math.Max(PrinterSettings.FromPage - 1, 0)
                mintLastPage = Math.Min(PrinterSettings.ToPage - 1, mintLastPage)
            End If
            If mdocDocument.Pages.Count > 0 Then subSetPaper(mdocDocument.Pages(0))
            If mintPage > mintLastPage Then e.Cancel = True

            ' Mono passes Landscape on to CUPS as a job option, and CUPS then turns every page after
            ' the first once more. There a landscape page goes out on paper of landscape shape instead
            ' (Mono reads the settings again after EndPrint, so they are put back at the next use).
            If Landscape AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
                mpsLandscape = DefaultPageSettings.PaperSize
                DefaultPageSettings.PaperSize = New PaperSize(mpsLandscape.PaperName, mpsLandscape.Height, mpsLandscape.Width)
                DefaultPageSettings.Landscape = False
            End If
        End Sub

        Private Sub subUnswapPaper()
            If mpsLandscape Is Nothing Then Exit Sub
            DefaultPageSettings.PaperSize = mpsLandscape
            DefaultPageSettings.Landscape = True
            mpsLandscape = Nothing
        End Sub

        ''' <summary>Chooses the printer's paper of the pages' size (A4 for A4 pages).</summary>
        Private Sub subSetPaper(ByVal pag As Page)
            Dim intShort As Integer = CInt(Math.Min(pag.Width, pag.Height) * 100)
            Dim intLong As Integer = CInt(Math.Max(pag.Width, pag.Height) * 100)
            For Each ps As PaperSize In PrinterSettings.PaperSizes
                If Math.Abs(Math.Min(ps.Width, ps.Height) - intShort) <= 3 AndAlso Math.Abs(Math.Max(ps.Width, ps.Height) - intLong) <= 3 Then
                    DefaultPageSettings.PaperSize = ps
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            ' In points: the unit that printing graphics (Mono's PostScript ones too) take as they are.
            e.Graphics.PageUnit = GraphicsUnit.Point
            mdocDocument.Pages(mintPage).Draw(e.Graphics, 0, 0, 72, 1)
            mintPage += 1
            e.HasMorePages = mintPage <= mintLastPage
        End Sub
    End Class

End Namespace

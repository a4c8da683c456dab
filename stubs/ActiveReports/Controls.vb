' Stand-in for the DataDynamics ActiveReports report engine: the controls a section holds
' (labels, text boxes, lines, shapes). Positions and sizes are in inches, relative to the section.
Imports System.Xml
Imports System.Globalization

Namespace DataDynamics.ActiveReports

    Public Enum SummaryType
        None = 0
        GrandTotal = 1
        SubTotal = 2
        PageTotal = 3
        PageCount = 4
    End Enum

    Public Enum SummaryRunning
        None = 0
        Group = 1
        All = 2
    End Enum

    Public Enum TextAlignment
        Left = 0
        Center = 1
        Right = 2
    End Enum

    Public Enum ShapeType
        Rectangle = 0
        Ellipse = 1
    End Enum

    Public MustInherit Class ARControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Visible As Boolean = True

        ''' <summary>Reads the control's settings from its element of the layout file.</summary>
        Friend Overridable Sub subLoad(ByVal xe As XmlElement)
            Name = xe.GetAttribute("Name")
            Left = fncSng(xe, "Left", 0)
            Top = fncSng(xe, "Top", 0)
            Width = fncSng(xe, "Width", 0)
            Height = fncSng(xe, "Height", 0)
            Visible = fncStr(xe, "Visible", "True") <> "False"
        End Sub

        ''' <summary>Adds what the control shows to the page, the section's top left corner at x, y.</summary>
        Friend MustOverride Sub subRender(ByVal pag As Document.Page, ByVal sngX As Single, ByVal sngY As Single)

        Friend Shared Function fncSng(ByVal xe As XmlElement, ByVal strName As String, ByVal sngDefault As Single) As Single
            If Not xe.HasAttribute(strName) Then Return sngDefault
            Return Single.Parse(xe.GetAttribute(strName), CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function fncStr(ByVal xe As XmlElement, ByVal strName As String, ByVal strDefault As String) As String
            If Not xe.HasAttribute(strName) Then Return strDefault
            Return xe.GetAttribute(strName)
        End Function

        Friend Shared Function fncFont(ByVal xe As XmlElement) As Font
            Dim fs As FontStyle = FontStyle.Regular
            If fncStr(xe, "FontBold", "False") = "True" Then fs = FontStyle.Bold
            Return New Font(fncStr(xe, "FontName", "IPAGothic"), fncSng(xe, "FontSize", 9), fs, GraphicsUnit.Point)
        End Function
    End Class

    Public Class ControlCollection
        Inherits System.Collections.ObjectModel.Collection(Of ARControl)
    End Class

    ''' <summary>Fixed text.</summary>
    Public Class Label
        Inherits ARControl

        Public Property Text As String = ""
        Public Property Font As Font
        Public Property Alignment As TextAlignment = TextAlignment.Left

        Friend Overrides Sub subLoad(ByVal xe As XmlElement)
            MyBase.subLoad(xe)
            Text = fncStr(xe, "Text", "")
            Font = fncFont(xe)
            Alignment = CType([Enum].Parse(GetType(TextAlignment), fncStr(xe, "Alignment", "Left")), TextAlignment)
        End Sub

        Friend Overrides Sub subRender(ByVal pag As Document.Page, ByVal sngX As Single, ByVal sngY As Single)
            pag.subAddText(Text, Font, Alignment, New RectangleF(sngX + Left, sngY + Top, Width, Height))
        End Sub
    End Class

    ''' <summary>Text from a data column (DataField) or a summary, shown through OutputFormat.</summary>
    Public Class TextBox
        Inherits ARControl

        Private mstrText As String = ""
        Private mobjValue As Object
        Private mstrOutputFormat As String = ""

        Public Property Font As Font
        Public Property Alignment As TextAlignment = TextAlignment.Left
        Public Property DataField As String = ""
        Public Property SummaryType As SummaryType = SummaryType.None
        Public Property SummaryRunning As SummaryRunning = SummaryRunning.None
        Public Property SummaryGroup As String = ""

        Public Property Text As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                mstrText = If(value, "")
                mobjValue = value
            End Set
        End Property

        ''' <summary>Setting the value sets the text through OutputFormat.</summary>
        Public Property Value As Object
            Get
                Return mobjValue
            End Get
            Set(ByVal value As Object)
                mobjValue = value
                mstrText = fncFormat(value)
            End Set
        End Property

        Public Property OutputFormat As String
            Get
                Return mstrOutputFormat
            End Get
            Set(ByVal value As String)
                mstrOutputFormat = If(value, "")
            End Set
        End Property

        Private Function fncFormat(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            If mstrOutputFormat <> "" AndAlso TypeOf objValue Is IFormattable AndAlso Not TypeOf objValue Is String Then
                Return Strings.Format(objValue, mstrOutputFormat)
            End If
            Return objValue.ToString
        End Function

        Friend Overrides Sub subLoad(ByVal xe As XmlElement)
            MyBase.subLoad(xe)
            Font = fncFont(xe)
            Alignment = CType([Enum].Parse(GetType(TextAlignment), fncStr(xe, "Alignment", "Left")), TextAlignment)
            DataField = fncStr(xe, "DataField", "")
            OutputFormat = fncStr(xe, "OutputFormat", "")
            SummaryType = CType([Enum].Parse(GetType(SummaryType), fncStr(xe, "SummaryType", "None")), SummaryType)
            SummaryRunning = CType([Enum].Parse(GetType(SummaryRunning), fncStr(xe, "SummaryRunning", "None")), SummaryRunning)
            SummaryGroup = fncStr(xe, "SummaryGroup", "")
            Text = fncStr(xe, "Text", "")
        End Sub

        Friend Overrides Sub subRender(ByVal pag As Document.Page, ByVal sngX As Single, ByVal sngY As Single)
            pag.subAddText(Text, Font, Alignment, New RectangleF(sngX + Left, sngY + Top, Width, Height))
        End Sub
    End Class

    ''' <summary>A straight line from X1, Y1 to X2, Y2.</summary>
    Public Class Line
        Inherits ARControl

        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        ''' <summary>Width in pixels (1/96 inch).</summary>
        Public Property LineWeight As Single = 1

        Friend Overrides Sub subLoad(ByVal xe As XmlElement)
            MyBase.subLoad(xe)
            X1 = fncSng(xe, "X1", 0)
            Y1 = fncSng(xe, "Y1", 0)
            X2 = fncSng(xe, "X2", 0)
            Y2 = fncSng(xe, "Y2", 0)
            LineWeight = fncSng(xe, "LineWeight", 1)
            Left = Math.Min(X1, X2)
            Top = Math.Min(Y1, Y2)
            Width = Math.Abs(X2 - X1)
            Height = Math.Abs(Y2 - Y1)
        End Sub

        Friend Overrides Sub subRender(ByVal pag As Document.Page, ByVal sngX As Single, ByVal sngY As Single)
            pag.subAddLine(New PointF(sngX + X1, sngY + Y1), New PointF(sngX + X2, sngY + Y2), LineWeight)
        End Sub
    End Class

    ''' <summary>A rectangle or ellipse outline.</summary>
    Public Class Shape
        Inherits ARControl

        Public Property Style As ShapeType = ShapeType.Rectangle
        Public Property LineWeight As Single = 1

        Friend Overrides Sub subLoad(ByVal xe As XmlElement)
            MyBase.subLoad(xe)
            Style = CType([Enum].Parse(GetType(ShapeType), fncStr(xe, "Style", "Rectangle")), ShapeType)
            LineWeight = fncSng(xe, "LineWeight", 1)
        End Sub

        Friend Overrides Sub subRender(ByVal pag As Document.Page, ByVal sngX As Single, ByVal sngY As Single)
            pag.subAddShape(Style, New RectangleF(sngX + Left, sngY + Top, Width, Height), LineWeight)
        End Sub
    End Class

End Namespace

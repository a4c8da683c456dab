' Stand-in for the GrapeCity ElTabelle MultiRowSheet grid, built on DataGridView: the record
' template, read from plain text (the form's resx entry mrsMEISAI.Data) through a TypeConverter.
Imports System.ComponentModel
Imports System.Globalization

Namespace GrapeCity.Win.ElTabelle

    ''' <summary>The template as text. Lines starting with # are comments. "rowheader,W,H" gives the
    ''' row-header width and the height of each display row; every other line is one cell:
    ''' key,column,row,width,kind,length,nullable,active,align,notify,caption
    ''' kind text | code (digits) | number (grouped, decimals by its editor) | check (0/1 box);
    ''' length = characters that can be typed; nullable 1 = an emptied cell stays empty, 0 = it becomes 0;
    ''' active 1 = CanActivate; align L | R | C; notify = CellNotify name raised on click or Space (0 none);
    ''' caption = column header at the same column and row. Cells are entered in the order of the lines.</summary>
    <TypeConverter(GetType(TemplateDataConverter))> _
    Public Class TemplateData
        Private mstrText As String
        Public Sub New(ByVal strText As String)
            mstrText = strText
        End Sub
        Public ReadOnly Property Text() As String
            Get
                Return mstrText
            End Get
        End Property
    End Class

    Public Class TemplateDataConverter
        Inherits TypeConverter
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then Return New TemplateData(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class

    ''' <summary>One cell of the template: its place, kind and the defaults each record starts with.</summary>
    Public Class TemplateCell
        Friend Key As String = ""
        Friend Column As Integer
        Friend Row As Integer
        Friend Kind As String = "text"
        Friend Length As Integer
        Friend Nullable As Boolean = True
        Friend Align As String = "L"
        Friend Notify As Integer
        Friend Caption As String = ""
        Public CanActivate As Boolean
        Public Text As String = ""
        Public Editor As Object

        ''' <summary>Cells that take typed input.</summary>
        Friend ReadOnly Property IsInput() As Boolean
            Get
                Return Kind = "code" OrElse Kind = "number"
            End Get
        End Property

        ''' <summary>Decimals allowed while editing, from a number editor's Format.</summary>
        Friend ReadOnly Property Decimals() As Integer
            Get
                Dim objEd As Editors.NumberEditor = TryCast(Editor, Editors.NumberEditor)
                If objEd IsNot Nothing AndAlso objEd.Format IsNot Nothing Then Return objEd.Format.Decimals
                If Kind = "number" Then Return 4
                Return 0
            End Get
        End Property

        ''' <summary>The shown text of a value.</summary>
        Friend Function fncFormat(ByVal objValue As Object) As String
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
            Select Case Kind
                Case "code"
                    Return CDec(objValue).ToString("0")
                Case "number"
                    Dim objEd As Editors.NumberEditor = TryCast(Editor, Editors.NumberEditor)
                    If objEd IsNot Nothing AndAlso objEd.DisplayFormat IsNot Nothing Then
                        Return CDec(objValue).ToString(objEd.DisplayFormat.Pattern)
                    End If
                    Return CDec(objValue).ToString("#,##0.####")
                Case "check"
                    Return If(CInt(objValue) = 0, "□", "■")
                Case Else
                    Return CStr(objValue)
            End Select
        End Function

        ''' <summary>The value of a text: numbers for code and number cells (Nothing when empty),
        ''' 0 / 1 for a check box, the text itself otherwise.</summary>
        Friend Function fncParse(ByVal objValue As Object) As Object
            If objValue Is Nothing OrElse IsDBNull(objValue) Then objValue = ""
            Select Case Kind
                Case "code", "number"
                    Dim strT As String = CStr(objValue).Replace(",", "").Trim
                    If strT = "" OrElse Not IsNumeric(strT) Then
                        If Nullable Then Return Nothing
                        Return 0D
                    End If
                    Return CDec(strT)
                Case "check"
                    If CStr(objValue) = "" Then Return 0
                    Return CInt(objValue)
                Case Else
                    Return CStr(objValue)
            End Select
        End Function
    End Class

    ''' <summary>The record layout: cells by column and row, column widths and the row header.</summary>
    Public Class Template
        Friend mlstCells As New List(Of TemplateCell)
        Friend mintWidths() As Integer = New Integer() {}
        Friend mintRows As Integer = 1
        Friend mintRowHeaderWidth As Integer = 40
        Friend mintRowHeight As Integer = 20

        Friend Sub New(ByVal strText As String)
            Dim dicW As New Dictionary(Of Integer, Integer)
            For Each strLine As String In strText.Replace(vbCr, "").Split(ChrW(10))
                strLine = strLine.Trim
                If strLine = "" OrElse strLine.StartsWith("#") Then Continue For
                Dim strF() As String = strLine.Split(","c)
                If strF(0) = "rowheader" Then
                    mintRowHeaderWidth = CInt(strF(1))
                    mintRowHeight = CInt(strF(2))
                    Continue For
                End If
                Dim objC As New TemplateCell
                With objC
                    .Key = strF(0).Trim
                    .Column = CInt(strF(1))
                    .Row = CInt(strF(2))
                    .Kind = strF(4).Trim
                    .Length = CInt(strF(5))
                    .Nullable = (strF(6).Trim = "1")
                    .CanActivate = (strF(7).Trim = "1")
                    .Align = strF(8).Trim
                    .Notify = CInt(strF(9))
                    .Caption = String.Join(",", strF, 10, strF.Length - 10)
                    If .Kind = "check" Then .Text = "0"
                End With
                dicW(objC.Column) = CInt(strF(3))
                If mintRows < objC.Row + 1 Then mintRows = objC.Row + 1
                mlstCells.Add(objC)
            Next
            Dim intCols As Integer = 0
            For Each intC As Integer In dicW.Keys
                If intCols < intC + 1 Then intCols = intC + 1
            Next
            ReDim mintWidths(intCols - 1)
            For intC As Integer = 0 To intCols - 1
                If dicW.ContainsKey(intC) Then mintWidths(intC) = dicW(intC)
                ' Places the text leaves out become empty cells that cannot be entered.
                For intR As Integer = 0 To mintRows - 1
                    If fncIndex(intC, intR) < 0 Then
                        Dim objE As New TemplateCell
                        objE.Column = intC
                        objE.Row = intR
                        mlstCells.Add(objE)
                    End If
                Next
            Next
        End Sub

        Public ReadOnly Property Cells(ByVal intColumn As Integer, ByVal intRow As Integer) As TemplateCell
            Get
                Return mlstCells(fncIndex(intColumn, intRow))
            End Get
        End Property

        Friend ReadOnly Property Columns() As Integer
            Get
                Return mintWidths.Length
            End Get
        End Property

        Friend Function fncIndex(ByVal intColumn As Integer, ByVal intRow As Integer) As Integer
            For intI As Integer = 0 To mlstCells.Count - 1
                If mlstCells(intI).Column = intColumn AndAlso mlstCells(intI).Row = intRow Then Return intI
            Next
            Return -1
        End Function

        Friend Function fncIndex(ByVal strKey As String) As Integer
            If strKey = "" Then Return -1
            For intI As Integer = 0 To mlstCells.Count - 1
                If mlstCells(intI).Key = strKey Then Return intI
            Next
            Return -1
        End Function
    End Class

End Namespace

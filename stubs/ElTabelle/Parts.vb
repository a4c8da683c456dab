' Stand-in for the GrapeCity ElTabelle MultiRowSheet grid, built on DataGridView: records, cells,
' headers and shortcut keys of the sheet.
Namespace GrapeCity.Win.ElTabelle

    ''' <summary>One cell of one record (MRow).</summary>
    Public Class SheetCell
        Private mobjSheet As MultiRowSheet
        Friend mobjRow As MRow
        Friend mobjTemplate As TemplateCell
        Friend mobjValue As Object
        Private mblnCanActivate As Boolean

        Friend Sub New(ByVal objSheet As MultiRowSheet, ByVal objRow As MRow, ByVal objTemplate As TemplateCell)
            mobjSheet = objSheet
            mobjRow = objRow
            mobjTemplate = objTemplate
            subReset()
        End Sub

        ''' <summary>Back to the template's text and CanActivate.</summary>
        Friend Sub subReset()
            If mobjTemplate.Text = "" Then
                mobjValue = Nothing
            Else
                mobjValue = mobjTemplate.fncParse(mobjTemplate.Text)
            End If
            mblnCanActivate = mobjTemplate.CanActivate
        End Sub

        ''' <summary>The shown text; while the cell is being edited, the text typed so far.</summary>
        Public Property Text() As String
            Get
                If mobjSheet.fncIsEditing(Me) Then Return mobjSheet.mtxt.Text
                Return mobjTemplate.fncFormat(mobjValue)
            End Get
            Set(ByVal value As String)
                mobjValue = mobjTemplate.fncParse(value)
                mobjSheet.subCellChanged(Me)
            End Set
        End Property

        Public Property Value() As Object
            Get
                If mobjSheet.fncIsEditing(Me) Then Return mobjTemplate.fncParse(mobjSheet.mtxt.Text)
                Return mobjValue
            End Get
            Set(ByVal value As Object)
                mobjValue = mobjTemplate.fncParse(value)
                mobjSheet.subCellChanged(Me)
            End Set
        End Property

        Public Property CanActivate() As Boolean
            Get
                Return mblnCanActivate AndAlso mobjTemplate.Key <> ""
            End Get
            Set(ByVal value As Boolean)
                mblnCanActivate = value
            End Set
        End Property

        ''' <summary>The value as the editor shows it: no grouping.</summary>
        Friend Function fncEditText() As String
            If mobjValue Is Nothing Then Return ""
            Return CDec(mobjValue).ToString("0.##########")
        End Function
    End Class

    ''' <summary>One record: its cells in template order, row-header captions and colour.</summary>
    Public Class MRow
        Private mobjSheet As MultiRowSheet
        Friend mlstCells As New List(Of SheetCell)
        Friend mstrCaption() As String
        Private mcolBack As Color = Color.Empty

        Friend Sub New(ByVal objSheet As MultiRowSheet, ByVal objTemplate As Template)
            mobjSheet = objSheet
            For Each objT As TemplateCell In objTemplate.mlstCells
                mlstCells.Add(New SheetCell(objSheet, Me, objT))
            Next
            ReDim mstrCaption(objTemplate.mintRows - 1)
            For intR As Integer = 0 To mstrCaption.Length - 1
                mstrCaption(intR) = ""
            Next
        End Sub

        ''' <summary>The colour set for this record; Color.Empty shows the sheet's pattern.</summary>
        Public Property BackColor() As Color
            Get
                Return mcolBack
            End Get
            Set(ByVal value As Color)
                mcolBack = value
                mobjSheet.subRepaint()
            End Set
        End Property
    End Class

    ''' <summary>A column-header cell: Caption and Value are its text, Size the column's width.</summary>
    Public Class HeaderCell
        Private mobjSheet As MultiRowSheet
        Private mobjTemplate As TemplateCell
        Private mstrCaption As String

        Friend Sub New(ByVal objSheet As MultiRowSheet, ByVal objTemplate As TemplateCell)
            mobjSheet = objSheet
            mobjTemplate = objTemplate
            mstrCaption = objTemplate.Caption
        End Sub

        Public Property Caption() As String
            Get
                Return mstrCaption
            End Get
            Set(ByVal value As String)
                mstrCaption = value
                mobjSheet.subRepaintHeader()
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return mstrCaption
            End Get
            Set(ByVal value As Object)
                If value Is Nothing Then value = ""
                Caption = CStr(value)
            End Set
        End Property

        Public ReadOnly Property Size() As Size
            Get
                Return New Size(mobjSheet.Template.mintWidths(mobjTemplate.Column), mobjSheet.Template.mintRowHeight)
            End Get
        End Property
    End Class

    Public Class ColumnHeaderSet
        Friend mlstHeads As New List(Of HeaderCell)
        Private mobjSheet As MultiRowSheet

        Friend Sub New(ByVal objSheet As MultiRowSheet)
            mobjSheet = objSheet
        End Sub

        Default Public ReadOnly Property Item(ByVal intColumn As Integer, ByVal intRow As Integer) As HeaderCell
            Get
                Return mlstHeads(mobjSheet.Template.fncIndex(intColumn, intRow))
            End Get
        End Property
    End Class

    ''' <summary>The caption of one row-header place of a record.</summary>
    Public Class RowHeaderCell
        Private mobjSheet As MultiRowSheet
        Private mobjRow As MRow
        Private mintRow As Integer

        Friend Sub New(ByVal objSheet As MultiRowSheet, ByVal objRow As MRow, ByVal intRow As Integer)
            mobjSheet = objSheet
            mobjRow = objRow
            mintRow = intRow
        End Sub

        Public Property Caption() As String
            Get
                Return mobjRow.mstrCaption(mintRow)
            End Get
            Set(ByVal value As String)
                mobjRow.mstrCaption(mintRow) = value
                mobjSheet.subShowCaption(mobjRow)
            End Set
        End Property
    End Class

    ''' <summary>The row header: one column in front of every record.</summary>
    Public Class RowHeaderSet
        Private mobjSheet As MultiRowSheet
        Public AllowResize As DirectionMode
        Public MaxMHeaders As Integer

        Friend Sub New(ByVal objSheet As MultiRowSheet)
            mobjSheet = objSheet
        End Sub

        ''' <summary>Row header of record intMRow at its column (only 0) and display row.</summary>
        Default Public ReadOnly Property Item(ByVal intMRow As Integer, ByVal intColumn As Integer, ByVal intRow As Integer) As RowHeaderCell
            Get
                Return New RowHeaderCell(mobjSheet, mobjSheet.MRows(intMRow), intRow)
            End Get
        End Property

        Public Function GetColumnWidth(ByVal intColumn As Integer) As Integer
            Return mobjSheet.Template.mintRowHeaderWidth
        End Function
    End Class

    Public Class RowFooterSet
        Public MaxMFooters As Integer
    End Class

    ''' <summary>Keys mapped to key actions; an action the sheet does not know (-1) does nothing,
    ''' so the key only stops there.</summary>
    Public Class ShortcutSet
        Friend mdicKeys As New Dictionary(Of Keys, MKeyAction())

        Public Sub Add(ByVal enmKey As Keys, ByVal enmActions() As MKeyAction)
            mdicKeys(enmKey) = enmActions
        End Sub
    End Class

End Namespace

' Stand-in for the GrapeCity ElTabelle MultiRowSheet grid, built on DataGridView: the sheet.
' Each record (MRow) is as many DataGridView rows as the template has rows; column 0 of the grid
' is the row header. The sheet does its own cursor and key handling, and edits in a TextBox laid
' over the active cell, so navigation does not depend on the grid's own edit mode.
Imports System.ComponentModel

Namespace GrapeCity.Win.ElTabelle

    Public Class MultiRowSheet
        Inherits UserControl
        Implements ISupportInitialize

        Public Event LeaveCell(ByVal sender As Object, ByVal e As MLeaveCellEventArgs)
        Public Event EnterEdit(ByVal sender As Object, ByVal e As MEnterEditEventArgs)
        Public Event CellNotify(ByVal sender As Object, ByVal e As MCellNotifyEventArgs)
        Public Event MRowInserted(ByVal sender As Object, ByVal e As MRowInsertedEventArgs)

        Public AlternateMRowColor As Boolean
        Public MRowColorPattern() As Color
        Public KeepHighlighted As Boolean
        Public HighlightEditText As Boolean
        Public ExitOnArrows As Boolean
        Public AllowUserToAddMRows As Boolean

        Private mobjData As TemplateData
        Private mobjTemplate As Template
        Private mobjColumnHeaders As New ColumnHeaderSet(Me)
        Private mobjRowHeaders As New RowHeaderSet(Me)
        Private mobjRowFooters As New RowFooterSet
        Private mobjShortcuts As New ShortcutSet
        Private mlstRows As New List(Of MRow)
        Private menmEditType As EditType = EditType.Edit

        Private mintActRow As Integer = -1          ' active record, -1 none
        Private mintActCell As Integer = -1         ' active cell, index in the template's cell list
        Private mblnEditing As Boolean              ' the editor is open on the active cell
        Private mobjEditStart As Object             ' the cell's value when the edit began
        Private mblnInLeave As Boolean              ' LeaveCell is being raised
        Private mblnMovedInLeave As Boolean
        Private mblnInEnter As Boolean              ' EnterEdit is being raised
        Private mblnMovedInEnter As Boolean
        Private mblnBusy As Boolean                 ' the sheet moves the focus itself
        Private mblnDoubleClick As Boolean          ' a second press waits for its release

        Private WithEvents mpnlHead As Panel
        Private mpnlBody As Panel
        Private WithEvents mvsb As VScrollBar
        Private menmScrollBars As ScrollBars = ScrollBars.Vertical
        Private mintTop As Integer                  ' first record shown
        Private mblnScrolling As Boolean            ' the sheet sets its scroll bar itself
        Friend WithEvents mdgv As SheetGrid
        Friend WithEvents mtxt As SheetEditor

        Public Sub New()
            mpnlHead = New Panel
            mpnlHead.Dock = DockStyle.Top
            mpnlHead.BackColor = SystemColors.Control
            mdgv = New SheetGrid(Me)
            mdgv.Dock = DockStyle.Fill
            mtxt = New SheetEditor(Me)
            mtxt.Visible = False
            mdgv.Controls.Add(mtxt)
            mvsb = New VScrollBar
            mvsb.Dock = DockStyle.Right
            mpnlBody = New Panel
            mpnlBody.Dock = DockStyle.Fill
            mpnlBody.Controls.Add(mdgv)
            mpnlBody.Controls.Add(mvsb)
            Me.Controls.Add(mpnlBody)
            Me.Controls.Add(mpnlHead)
        End Sub

#Region " Properties "

        ''' <summary>The template as read from the resources; setting it lays the sheet out anew.</summary>
        Public Property Data() As TemplateData
            Get
                Return mobjData
            End Get
            Set(ByVal value As TemplateData)
                mobjData = value
                Template = New Template(value.Text)
            End Set
        End Property

        ''' <summary>The record layout. Assigning it back applies changed editors and defaults.</summary>
        Public Property Template() As Template
            Get
                Return mobjTemplate
            End Get
            Set(ByVal value As Template)
                If value IsNot mobjTemplate Then
                    mobjTemplate = value
                    mobjColumnHeaders.mlstHeads.Clear()
                    For Each objT As TemplateCell In value.mlstCells
                        mobjColumnHeaders.mlstHeads.Add(New HeaderCell(Me, objT))
                    Next
                    subLayout()
                Else
                    subRefreshAll()
                End If
            End Set
        End Property

        Public ReadOnly Property ColumnHeaders() As ColumnHeaderSet
            Get
                Return mobjColumnHeaders
            End Get
        End Property

        Public ReadOnly Property RowHeaders() As RowHeaderSet
            Get
                Return mobjRowHeaders
            End Get
        End Property

        Public ReadOnly Property RowFooters() As RowFooterSet
            Get
                Return mobjRowFooters
            End Get
        End Property

        Public ReadOnly Property Shortcuts() As ShortcutSet
            Get
                Return mobjShortcuts
            End Get
        End Property

        Public Property ScrollBars() As ScrollBars
            Get
                Return menmScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                menmScrollBars = value
                mvsb.Visible = (value = ScrollBars.Vertical OrElse value = ScrollBars.Both)
            End Set
        End Property

        ''' <summary>Edit and Numeric let cells be edited; Delete only shows the records.</summary>
        Public Property EditType() As EditType
            Get
                Return menmEditType
            End Get
            Set(ByVal value As EditType)
                menmEditType = value
                If value = EditType.Delete Then subEndEdit(True)
            End Set
        End Property

        ''' <summary>Number of records. More adds empty records at the end, fewer drops the last ones.</summary>
        Public Property MaxMRows() As Integer
            Get
                Return mlstRows.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                If mobjTemplate Is Nothing Then Return
                Dim intR As Integer = mobjTemplate.mintRows
                If mintActRow >= value Then subClearActive()
                Do While mlstRows.Count > value
                    mlstRows.RemoveAt(mlstRows.Count - 1)
                    For intI As Integer = 1 To intR
                        mdgv.Rows.RemoveAt(mdgv.Rows.Count - 1)
                    Next
                Loop
                Do While mlstRows.Count < value
                    subInsertRecord(mlstRows.Count)
                Loop
                subApplyTop()
            End Set
        End Property

        Public ReadOnly Property MRows(ByVal intMRow As Integer) As MRow
            Get
                Return mlstRows(intMRow)
            End Get
        End Property

        ''' <summary>Cell strKey of record intMRow.</summary>
        Default Public ReadOnly Property Item(ByVal intMRow As Integer, ByVal strKey As String) As SheetCell
            Get
                Return mlstRows(intMRow).mlstCells(fncKeyIndex(strKey))
            End Get
        End Property

        Public ReadOnly Property ActiveCell() As SheetCell
            Get
                If mintActRow < 0 Then Return Nothing
                Return mlstRows(mintActRow).mlstCells(mintActCell)
            End Get
        End Property

        Public ReadOnly Property ActiveMRowIndex() As Integer
            Get
                Return mintActRow
            End Get
        End Property

        ''' <summary>Key of the active cell. Setting it moves the cursor within the active record:
        ''' LeaveCell is raised first (MoveStatus.Program), except from inside LeaveCell or EnterEdit.</summary>
        Public Property ActiveCellKey() As String
            Get
                If mintActRow < 0 Then Return ""
                Return mobjTemplate.mlstCells(mintActCell).Key
            End Get
            Set(ByVal value As String)
                If mintActRow < 0 Then Return
                Dim intC As Integer = fncKeyIndex(value)
                If intC = mintActCell Then Return
                If mblnInLeave OrElse mblnInEnter Then
                    subSetActive(mintActRow, intC)
                    Return
                End If
                subCommitEdit()
                If Not fncRaiseLeave(MoveStatus.Program) Then
                    subResumeEdit()
                    Return
                End If
                If Not mblnMovedInLeave Then subSetActive(mintActRow, intC)
                subBeginEdit()
            End Set
        End Property

#End Region

#Region " Methods "

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Every record back to the template's values, captions and colours.</summary>
        Public Sub Clear()
            subEndEdit(True)
            For Each objRow As MRow In mlstRows
                For Each objC As SheetCell In objRow.mlstCells
                    objC.subReset()
                Next
                For intR As Integer = 0 To objRow.mstrCaption.Length - 1
                    objRow.mstrCaption(intR) = ""
                Next
                objRow.BackColor = Color.Empty
            Next
            subRefreshAll()
        End Sub

        Public Sub KeyAction(ByVal enmAction As MKeyAction)
            Select Case enmAction
                Case MKeyAction.NextColumn
                    subMove(Keys.Right, MoveStatus.Key)

                Case MKeyAction.InsertRow
                    ' Only when the user may add records; the new record takes the active place.
                    If AllowUserToAddMRows AndAlso mintActRow >= 0 Then
                        Dim intAt As Integer = mintActRow
                        subEndEdit(True)
                        subInsertRecord(intAt)
                        subSetActive(intAt, fncFirstCell(intAt))
                        RaiseEvent MRowInserted(Me, New MRowInsertedEventArgs)
                        subBeginEdit()
                    End If

                Case MKeyAction.EnterCell
                    ' With no active cell yet, the first record's first cell becomes active.
                    If mintActRow < 0 Then
                        subArrive()
                    ElseIf mblnEditing Then
                        subResumeEdit()
                    Else
                        subBeginEdit()
                    End If

                Case MKeyAction.LeftCellEdit
                    ' Puts back the value the cell had when the edit began.
                    If mblnEditing Then
                        ActiveCell.mobjValue = mobjEditStart
                        mtxt.Text = ActiveCell.fncEditText()
                        subShowCell(ActiveCell)
                    End If

                Case MKeyAction.FirstCell
                    If mlstRows.Count > 0 AndAlso fncFirstCell(0) >= 0 Then
                        subSetActive(0, fncFirstCell(0))
                        If fncHasFocus() Then subBeginEdit()
                    End If
            End Select
        End Sub

#End Region

#Region " Layout and painting "

        ''' <summary>Builds the grid's columns and rows from the template.</summary>
        Private Sub subLayout()
            If mobjTemplate Is Nothing Then Return
            subClearActive()
            mdgv.Rows.Clear()
            mdgv.Columns.Clear()
            mdgv.RowTemplate.Height = mobjTemplate.mintRowHeight
            mpnlHead.Height = mobjTemplate.mintRowHeight * mobjTemplate.mintRows
            subAddColumn(mobjTemplate.mintRowHeaderWidth)
            For Each intW As Integer In mobjTemplate.mintWidths
                subAddColumn(intW)
            Next
            Dim intCount As Integer = mlstRows.Count
            mlstRows.Clear()
            For intI As Integer = 1 To intCount
                subInsertRecord(mlstRows.Count)
            Next
            mintTop = 0
            subApplyTop()
            mpnlHead.Invalidate()
        End Sub

        Private Sub subAddColumn(ByVal intWidth As Integer)
            Dim objCol As New DataGridViewTextBoxColumn
            objCol.Width = intWidth
            objCol.ReadOnly = True
            objCol.SortMode = DataGridViewColumnSortMode.NotSortable
            objCol.Resizable = DataGridViewTriState.False
            mdgv.Columns.Add(objCol)
        End Sub

        ''' <summary>A new record from the template at place intMRow.</summary>
        Private Sub subInsertRecord(ByVal intMRow As Integer)
            Dim objRow As New MRow(Me, mobjTemplate)
            mlstRows.Insert(intMRow, objRow)
            Dim intR As Integer = mobjTemplate.mintRows
            For intI As Integer = 0 To intR - 1
                mdgv.Rows.Insert(intMRow * intR + intI, 1)
                Dim objDR As DataGridViewRow = mdgv.Rows(intMRow * intR + intI)
                objDR.Height = mobjTemplate.mintRowHeight
                objDR.Cells(0).Style.BackColor = SystemColors.Control
                objDR.Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next
            For Each objC As SheetCell In objRow.mlstCells
                Dim objDC As DataGridViewCell = fncGridCell(intMRow, objC.mobjTemplate)
                Select Case objC.mobjTemplate.Align
                    Case "R"
                        objDC.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case "C"
                        objDC.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case Else
                        objDC.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                End Select
                objDC.Value = objC.mobjTemplate.fncFormat(objC.mobjValue)
            Next
            If mintActRow >= intMRow Then mintActRow += 1
        End Sub

        Private Function fncGridCell(ByVal intMRow As Integer, ByVal objT As TemplateCell) As DataGridViewCell
            Return mdgv.Rows(intMRow * mobjTemplate.mintRows + objT.Row).Cells(objT.Column + 1)
        End Function

        Private Sub subRefreshAll()
            For intM As Integer = 0 To mlstRows.Count - 1
                For Each objC As SheetCell In mlstRows(intM).mlstCells
                    fncGridCell(intM, objC.mobjTemplate).Value = objC.mobjTemplate.fncFormat(objC.mobjValue)
                Next
                subShowCaption(mlstRows(intM))
            Next
            mpnlHead.Invalidate()
            mdgv.Invalidate()
        End Sub

        ''' <summary>A cell's value changed: show it, and in the editor when it is being edited.</summary>
        Friend Sub subCellChanged(ByVal objC As SheetCell)
            If fncIsEditing(objC) Then mtxt.Text = objC.fncEditText()
            subShowCell(objC)
        End Sub

        Friend Sub subShowCell(ByVal objC As SheetCell)
            Dim intM As Integer = mlstRows.IndexOf(objC.mobjRow)
            If intM < 0 Then Return
            fncGridCell(intM, objC.mobjTemplate).Value = objC.mobjTemplate.fncFormat(objC.mobjValue)
        End Sub

        Friend Sub subShowCaption(ByVal objRow As MRow)
            Dim intM As Integer = mlstRows.IndexOf(objRow)
            If intM < 0 Then Return
            For intR As Integer = 0 To objRow.mstrCaption.Length - 1
                mdgv.Rows(intM * mobjTemplate.mintRows + intR).Cells(0).Value = objRow.mstrCaption(intR)
            Next
        End Sub

        Friend Sub subRepaint()
            mdgv.Invalidate()
        End Sub

        Friend Sub subRepaintHeader()
            mpnlHead.Invalidate()
        End Sub

        Private Function fncRowColor(ByVal intMRow As Integer) As Color
            If mlstRows(intMRow).BackColor <> Color.Empty Then Return mlstRows(intMRow).BackColor
            If AlternateMRowColor AndAlso MRowColorPattern IsNot Nothing AndAlso MRowColorPattern.Length > 0 Then
                Return MRowColorPattern(intMRow Mod MRowColorPattern.Length)
            End If
            Return Color.White
        End Function

        Private Sub mdgv_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles mdgv.CellFormatting
            If e.RowIndex < 0 OrElse mobjTemplate Is Nothing Then Return
            Dim colBack As Color
            If e.ColumnIndex = 0 Then
                colBack = SystemColors.Control
            Else
                Dim intM As Integer = e.RowIndex \ mobjTemplate.mintRows
                If intM >= mlstRows.Count Then Return
                colBack = fncRowColor(intM)
                If intM = mintActRow AndAlso (fncHasFocus() OrElse KeepHighlighted) Then
                    Dim objT As TemplateCell = mobjTemplate.mlstCells(mintActCell)
                    If objT.Column = e.ColumnIndex - 1 AndAlso objT.Row = e.RowIndex Mod mobjTemplate.mintRows Then
                        colBack = SystemColors.Highlight
                        e.CellStyle.ForeColor = SystemColors.HighlightText
                    End If
                End If
            End If
            e.CellStyle.BackColor = colBack
            e.CellStyle.SelectionBackColor = colBack
            e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
        End Sub

        ''' <summary>The column headers: the row-header corner, then each template place.</summary>
        Private Sub mpnlHead_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles mpnlHead.Paint
            If mobjTemplate Is Nothing Then Return
            Dim intH As Integer = mobjTemplate.mintRowHeight
            Dim objFmt As New StringFormat
            objFmt.Alignment = StringAlignment.Center
            objFmt.LineAlignment = StringAlignment.Center
            objFmt.FormatFlags = StringFormatFlags.NoWrap
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, mobjTemplate.mintRowHeaderWidth - 1, intH * mobjTemplate.mintRows - 1)
            For intI As Integer = 0 To mobjTemplate.mlstCells.Count - 1
                Dim objT As TemplateCell = mobjTemplate.mlstCells(intI)
                Dim intX As Integer = mobjTemplate.mintRowHeaderWidth
                For intC As Integer = 0 To objT.Column - 1
                    intX += mobjTemplate.mintWidths(intC)
                Next
                Dim objRect As New Rectangle(intX, objT.Row * intH, mobjTemplate.mintWidths(objT.Column), intH)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, objRect.X, objRect.Y, objRect.Width - 1, objRect.Height - 1)
                e.Graphics.DrawString(mobjColumnHeaders.mlstHeads(intI).Caption, Me.Font, SystemBrushes.ControlText, objRect, objFmt)
            Next
        End Sub

        ''' <summary>Records shown at once in the grid.</summary>
        Private Function fncShownRecords() As Integer
            Return Math.Max(1, mdgv.ClientSize.Height \ (mobjTemplate.mintRowHeight * mobjTemplate.mintRows))
        End Function

        ''' <summary>Scrolls so that the whole of record intMRow shows.</summary>
        Private Sub subScrollTo(ByVal intMRow As Integer)
            If intMRow < mintTop Then
                mintTop = intMRow
            ElseIf intMRow >= mintTop + fncShownRecords() Then
                mintTop = intMRow - fncShownRecords() + 1
            End If
            subApplyTop()
        End Sub

        ''' <summary>The sheet scrolls by itself: the rows of the records above mintTop are hidden,
        ''' and the scroll bar beside the grid moves mintTop.</summary>
        Private Sub subApplyTop()
            If mobjTemplate Is Nothing Then Return
            Dim intShown As Integer = fncShownRecords()
            If mintTop > mlstRows.Count - intShown Then mintTop = mlstRows.Count - intShown
            If mintTop < 0 Then mintTop = 0
            mdgv.CurrentCell = Nothing
            For intI As Integer = 0 To mdgv.Rows.Count - 1
                Dim blnShow As Boolean = (intI \ mobjTemplate.mintRows >= mintTop)
                If mdgv.Rows(intI).Visible <> blnShow Then mdgv.Rows(intI).Visible = blnShow
            Next
            mblnScrolling = True
            mvsb.Minimum = 0
            mvsb.Maximum = Math.Max(0, mlstRows.Count - 1)
            mvsb.LargeChange = intShown
            mvsb.Enabled = mlstRows.Count > intShown
            mvsb.Value = Math.Min(mintTop, mvsb.Maximum)
            mblnScrolling = False
            If mblnEditing Then subPlaceEditor()
        End Sub

        Private Sub mvsb_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mvsb.ValueChanged
            If mblnScrolling OrElse mvsb.Value = mintTop Then Return
            mintTop = mvsb.Value
            subApplyTop()
        End Sub

        Private Sub mdgv_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mdgv.SizeChanged
            subApplyTop()
        End Sub

        ''' <summary>The mouse wheel scrolls one record a notch (taken by the focused inner control only,
        ''' as Mono gives it to the control under the pointer as well).</summary>
        Friend Sub subWheel(ByVal e As MouseEventArgs)
            mintTop -= Math.Sign(e.Delta)
            subApplyTop()
        End Sub

        ''' <summary>Puts the editor over the active cell.</summary>
        Private Sub subPlaceEditor()
            If mintActRow < 0 Then Return
            Dim objT As TemplateCell = mobjTemplate.mlstCells(mintActCell)
            Dim objRect As Rectangle = mdgv.GetCellDisplayRectangle(objT.Column + 1, mintActRow * mobjTemplate.mintRows + objT.Row, False)
            If objRect.Height = 0 Then
                ' Scrolled out of sight: the editor keeps the focus where it cannot be seen.
                mtxt.Top = -100
                Return
            End If
            mtxt.Bounds = New Rectangle(objRect.X + 1, objRect.Y + 3, Math.Max(1, objRect.Width - 3), Math.Max(1, objRect.Height - 5))
        End Sub

#End Region

#Region " Cursor and editing "

        Friend Function fncIsEditing(ByVal objC As SheetCell) As Boolean
            Return mblnEditing AndAlso mintActRow >= 0 AndAlso ActiveCell Is objC
        End Function

        Private Function fncKeyIndex(ByVal strKey As String) As Integer
            Dim intC As Integer = mobjTemplate.fncIndex(strKey)
            If intC < 0 Then Throw New ArgumentException("No cell with the key " & strKey)
            Return intC
        End Function

        ''' <summary>First cell of record intMRow that can be activated, in template order (-1 none).</summary>
        Private Function fncFirstCell(ByVal intMRow As Integer) As Integer
            For intC As Integer = 0 To mobjTemplate.mlstCells.Count - 1
                If mlstRows(intMRow).mlstCells(intC).CanActivate Then Return intC
            Next
            Return -1
        End Function

        ''' <summary>Where a move goes: the next or previous enterable cell (wrapping to the next or
        ''' previous record), or the same key one record up or down.</summary>
        Private Function fncTarget(ByVal enmMove As Keys, ByRef intRow As Integer, ByRef intCell As Integer) As Boolean
            Dim intN As Integer = mobjTemplate.mlstCells.Count
            Select Case enmMove
                Case Keys.Right, Keys.Left
                    Dim intStep As Integer = If(enmMove = Keys.Right, 1, -1)
                    Dim intPos As Integer = mintActRow * intN + mintActCell + intStep
                    Do While intPos >= 0 AndAlso intPos < mlstRows.Count * intN
                        If mlstRows(intPos \ intN).mlstCells(intPos Mod intN).CanActivate Then
                            intRow = intPos \ intN
                            intCell = intPos Mod intN
                            Return True
                        End If
                        intPos += intStep
                    Loop
                Case Keys.Up, Keys.Down
                    intRow = mintActRow + If(enmMove = Keys.Down, 1, -1)
                    If intRow < 0 OrElse intRow >= mlstRows.Count Then Return False
                    intCell = mintActCell
                    If Not mlstRows(intRow).mlstCells(intCell).CanActivate Then intCell = fncFirstCell(intRow)
                    Return intCell >= 0
            End Select
            Return False
        End Function

        ''' <summary>Raises LeaveCell; False when the handler cancels.</summary>
        Private Function fncRaiseLeave(ByVal enmStatus As MoveStatus) As Boolean
            Dim objE As New MLeaveCellEventArgs(enmStatus)
            mblnMovedInLeave = False
            mblnInLeave = True
            Try
                RaiseEvent LeaveCell(Me, objE)
            Finally
                mblnInLeave = False
            End Try
            Return Not objE.Cancel
        End Function

        ''' <summary>A cursor move by key or action: LeaveCell, then the move unless cancelled or
        ''' unless the handler has placed the cursor itself.</summary>
        Private Sub subMove(ByVal enmKey As Keys, ByVal enmStatus As MoveStatus)
            If mintActRow < 0 Then Return
            subCommitEdit()
            If Not fncRaiseLeave(enmStatus) Then
                subResumeEdit()
                Return
            End If
            If mintActRow < 0 Then Return
            If Not mblnMovedInLeave Then
                Dim intRow, intCell As Integer
                If Not fncTarget(enmKey, intRow, intCell) Then
                    subResumeEdit()
                    Return
                End If
                subSetActive(intRow, intCell)
            End If
            subBeginEdit()
        End Sub

        ''' <summary>Makes a cell active, closing the editor without taking its text.</summary>
        Private Sub subSetActive(ByVal intRow As Integer, ByVal intCell As Integer)
            subEndEdit(False)
            mintActRow = intRow
            mintActCell = intCell
            If intRow >= 0 Then subScrollTo(intRow)
            If mblnInLeave Then mblnMovedInLeave = True
            If mblnInEnter Then mblnMovedInEnter = True
            mdgv.Invalidate()
        End Sub

        Private Sub subClearActive()
            subEndEdit(False)
            mintActRow = -1
            mintActCell = -1
        End Sub

        ''' <summary>Closes the editor; blnTake writes its text into the cell first.</summary>
        Private Sub subEndEdit(ByVal blnTake As Boolean)
            If blnTake Then subCommitEdit()
            mblnEditing = False
            If mtxt.Visible Then
                If mtxt.Focused Then subFocus(mdgv)
                mtxt.Visible = False
            End If
        End Sub

        ''' <summary>Writes the typed text into the cell; the editor stays open.</summary>
        Private Sub subCommitEdit()
            If Not mblnEditing Then Return
            Dim objC As SheetCell = ActiveCell
            objC.mobjValue = objC.mobjTemplate.fncParse(mtxt.Text)
            mtxt.Text = objC.fncEditText()
            subShowCell(objC)
        End Sub

        ''' <summary>Back to typing in the same cell, its text selected.</summary>
        Private Sub subResumeEdit()
            If Not mblnEditing Then
                subBeginEdit()
                Return
            End If
            If mtxt.CanFocus AndAlso Not mtxt.Focused Then subFocus(mtxt)
            mtxt.SelectAll()
        End Sub

        ''' <summary>Opens the editor on the active cell (a check box needs none) and raises
        ''' EnterEdit; when the handler moves the cursor, the edit opens there instead.</summary>
        Private Sub subBeginEdit()
            For intGuard As Integer = 1 To 10
                If mintActRow < 0 OrElse Not fncHasFocus() OrElse menmEditType = EditType.Delete Then Return
                Dim objC As SheetCell = ActiveCell
                If Not objC.CanActivate Then Return
                mblnBusy = True
                If objC.mobjTemplate.IsInput Then
                    mtxt.MaxLength = objC.mobjTemplate.Length
                    mtxt.TextAlign = If(objC.mobjTemplate.Align = "R", HorizontalAlignment.Right, HorizontalAlignment.Left)
                    mtxt.BackColor = SystemColors.Window
                    mtxt.Text = objC.fncEditText()
                    mobjEditStart = objC.mobjValue
                    subPlaceEditor()
                    mtxt.Visible = True
                    mtxt.BringToFront()
                    subFocus(mtxt)
                    If HighlightEditText Then
                        mtxt.SelectAll()
                    Else
                        mtxt.Select(mtxt.TextLength, 0)
                    End If
                    mblnEditing = True
                Else
                    subFocus(mdgv)
                End If
                mblnBusy = False
                mdgv.Invalidate()
                mblnMovedInEnter = False
                mblnInEnter = True
                Try
                    RaiseEvent EnterEdit(Me, New MEnterEditEventArgs)
                Finally
                    mblnInEnter = False
                End Try
                If Not mblnMovedInEnter Then Return
            Next
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If Not mblnBusy Then subArrive()
        End Sub

        ''' <summary>Focus on the sheet itself (Focus()) goes on to the editor or the grid.</summary>
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If Not mblnBusy Then subArrive()
        End Sub

        ''' <summary>The header keeps the template's height when the form scales its controls.</summary>
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            If mobjTemplate IsNot Nothing Then mpnlHead.Height = mobjTemplate.mintRowHeight * mobjTemplate.mintRows
            MyBase.OnLayout(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            subEndEdit(True)
            mdgv.Invalidate()
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>Focus given to the inner grid by a click or by the form.</summary>
        Friend Sub subInnerGotFocus()
            If Not mblnBusy Then subArrive()
        End Sub

        ''' <summary>The focus has come into the sheet: the first record's first cell when no cell is
        ''' active, and the edit opens there.</summary>
        Private Sub subArrive()
            If mintActRow < 0 AndAlso mlstRows.Count > 0 Then
                mintActRow = 0
                mintActCell = fncFirstCell(0)
                If mintActCell < 0 Then mintActRow = -1
            End If
            If mblnEditing Then
                If Not mtxt.Focused Then subFocus(mtxt)
                If HighlightEditText Then mtxt.SelectAll()
            Else
                subBeginEdit()
                If Not mblnEditing AndAlso Not mdgv.Focused Then subFocus(mdgv)
            End If
            mdgv.Invalidate()
        End Sub

        ''' <summary>The sheet has the focus, or is its form's active control while another window
        ''' (a dialog just closing) has it.</summary>
        Private Function fncHasFocus() As Boolean
            If ContainsFocus Then Return True
            Dim objForm As Form = FindForm()
            Return objForm IsNot Nothing AndAlso objForm.ActiveControl Is Me
        End Function

        ''' <summary>Select makes the form's ActiveControl the sheet (Mono does not for Focus alone).</summary>
        Private Sub subFocus(ByVal objCtl As Control)
            Dim blnBusy As Boolean = mblnBusy
            mblnBusy = True
            objCtl.Select()
            objCtl.Focus()
            mblnBusy = blnBusy
        End Sub

#End Region

#Region " Keys and mouse "

        ''' <summary>Every key in the sheet: KeyDown to the form's handler first, then shortcuts,
        ''' then the arrows and Space. A handled key goes no further.</summary>
        Friend Sub subKeyDown(ByVal e As KeyEventArgs, ByVal blnEditor As Boolean)
            Me.OnKeyDown(e)
            subFocusBack()
            If e.Handled Then
                e.SuppressKeyPress = True
                Return
            End If
            If mintActRow < 0 Then Return
            If mobjShortcuts.mdicKeys.ContainsKey(e.KeyData) Then
                For Each enmA As MKeyAction In mobjShortcuts.mdicKeys(e.KeyData)
                    KeyAction(enmA)
                Next
                e.SuppressKeyPress = True
                Return
            End If
            Select Case e.KeyData
                Case Keys.Up, Keys.Down
                    subMove(e.KeyData, MoveStatus.Key)
                Case Keys.Left, Keys.Right
                    If blnEditor AndAlso Not ExitOnArrows Then Return
                    subMove(e.KeyData, MoveStatus.Key)
                Case Keys.Space
                    If Not fncNotify() Then Return
                Case Else
                    Return
            End Select
            e.SuppressKeyPress = True
        End Sub

        ''' <summary>CellNotify with the active cell's notify name (a check box's click or Space).</summary>
        Private Function fncNotify() As Boolean
            If mintActRow < 0 OrElse menmEditType = EditType.Delete Then Return False
            Dim objT As TemplateCell = mobjTemplate.mlstCells(mintActCell)
            If objT.Notify = 0 Then Return False
            RaiseEvent CellNotify(Me, New MCellNotifyEventArgs(objT.Notify))
            Return True
        End Function

        ''' <summary>DoubleClick comes when the button of the second press is let go, as in Windows,
        ''' so that a dialog it opens does not start under a held button.</summary>
        Friend Sub subMouseUp()
            If Not mblnDoubleClick Then Return
            mblnDoubleClick = False
            Me.OnDoubleClick(EventArgs.Empty)
            subFocusBack()
        End Sub

        ''' <summary>After a handler's dialog has closed, the focus comes back to the sheet when the
        ''' form still has it as its active control (Mono leaves it nowhere on some closes).</summary>
        Private Sub subFocusBack()
            If Not ContainsFocus AndAlso fncHasFocus() Then subArrive()
        End Sub

        ''' <summary>A press in the grid at (intX, intY) of the grid: MouseDown with X from the
        ''' sheet's left edge, DoubleClick on a second press, else the cursor to the cell.</summary>
        Friend Sub subMouseDown(ByVal e As MouseEventArgs, ByVal intX As Integer, ByVal intY As Integer, ByVal blnEditor As Boolean)
            Me.OnMouseDown(New MouseEventArgs(e.Button, e.Clicks, intX + mpnlBody.Left, intY + mpnlBody.Top, e.Delta))
            If e.Clicks >= 2 Then
                mblnDoubleClick = True
                Return
            End If
            If blnEditor OrElse e.Button <> MouseButtons.Left Then Return
            ' From outside, the cell left before was checked when the focus went (Validated).
            Dim blnOutside As Boolean = Not ContainsFocus
            If blnOutside Then subFocus(mdgv)
            Dim objHit As DataGridView.HitTestInfo = mdgv.HitTest(intX, intY)
            Dim intRow As Integer = -1
            Dim intCell As Integer = -1
            If objHit.Type = DataGridViewHitTestType.Cell AndAlso objHit.ColumnIndex > 0 Then
                intRow = objHit.RowIndex \ mobjTemplate.mintRows
                intCell = mobjTemplate.fncIndex(objHit.ColumnIndex - 1, objHit.RowIndex Mod mobjTemplate.mintRows)
            End If
            If intRow < 0 OrElse intRow >= mlstRows.Count OrElse intCell < 0 OrElse Not mlstRows(intRow).mlstCells(intCell).CanActivate Then
                If blnOutside Then subArrive()
                Return
            End If
            If intRow <> mintActRow OrElse intCell <> mintActCell Then
                If mintActRow >= 0 AndAlso Not blnOutside Then
                    subCommitEdit()
                    If Not fncRaiseLeave(MoveStatus.Mouse) Then
                        subResumeEdit()
                        Return
                    End If
                    If Not mblnMovedInLeave Then subSetActive(intRow, intCell)
                Else
                    subSetActive(intRow, intCell)
                End If
                subBeginEdit()
            ElseIf blnOutside Then
                subArrive()
            End If
            If intRow = mintActRow AndAlso intCell = mintActCell Then fncNotify()
        End Sub

#End Region

    End Class

    ''' <summary>The grid under the sheet: shows the cells; keys and presses go to the sheet.</summary>
    Friend Class SheetGrid
        Inherits DataGridView
        Private mobjSheet As MultiRowSheet

        Friend Sub New(ByVal objSheet As MultiRowSheet)
            mobjSheet = objSheet
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            AllowUserToResizeColumns = False
            RowHeadersVisible = False
            ColumnHeadersVisible = False
            Me.ReadOnly = True
            MultiSelect = False
            EditMode = DataGridViewEditMode.EditProgrammatically
            StandardTab = True
            BorderStyle = BorderStyle.None
            ScrollBars = ScrollBars.None
            BackgroundColor = SystemColors.AppWorkspace
            TabStop = False
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            If (keyData And Keys.KeyCode) = Keys.Tab Then Return False
            Return True
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            mobjSheet.subKeyDown(e, False)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            mobjSheet.subMouseDown(e, e.X, e.Y, False)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            mobjSheet.subMouseUp()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If Focused Then mobjSheet.subWheel(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            mobjSheet.subInnerGotFocus()
        End Sub
    End Class

    ''' <summary>The TextBox laid over the cell being edited; it takes digits only.</summary>
    Friend Class SheetEditor
        Inherits TextBox
        Private mobjSheet As MultiRowSheet

        Friend Sub New(ByVal objSheet As MultiRowSheet)
            mobjSheet = objSheet
            BorderStyle = BorderStyle.None
            ScrollBars = ScrollBars.None
            AutoSize = False
            TabStop = False
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            mobjSheet.subKeyDown(e, True)
            If Not e.Handled Then MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) Then
                ' The text as it would be: digits, a minus in front of a number, and no more
                ' decimals than the cell's editor allows.
                Dim objT As TemplateCell = mobjSheet.ActiveCell.mobjTemplate
                Dim strNew As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength).Insert(Me.SelectionStart, e.KeyChar)
                Dim strPattern As String = "^" & If(objT.Kind = "number", "-?", "") & "[0-9]*"
                If objT.Decimals > 0 Then strPattern &= "(\.[0-9]{0," & objT.Decimals & "})?"
                If Not System.Text.RegularExpressions.Regex.IsMatch(strNew, strPattern & "$") Then e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            mobjSheet.subMouseDown(e, e.X + Left, e.Y + Top, True)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mobjSheet.subMouseUp()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If Focused Then mobjSheet.subWheel(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            mobjSheet.subInnerGotFocus()
        End Sub
    End Class

End Namespace

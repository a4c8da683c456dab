Imports System.Reflection
Imports System.Data.OracleClient
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the entry window as My.Application does and works it as a user does: keys go through the
''' form's and controls' own key handlers, and modal dialogs are answered from a timer that runs
''' inside their message loops (unanswered ones are closed, so no test can hang on one).
''' </summary>
Friend NotInheritable Class Screen
    Implements IDisposable

    Public ReadOnly Form As frmMT0401
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly mAnswers As New Queue(Of Func(Of Form, Boolean))
    Private ReadOnly mSeen As New HashSet(Of Form)
    Private ReadOnly mWaited As New Dictionary(Of Form, Integer)
    Private ReadOnly mForms As New List(Of Form)                      ' every form opened, in order
    Private WithEvents mTimer As New Timer With {.Interval = 40}

    ''' <summary>Each screen starts from the settings files of src\INI (copied to INI.orig), unless told
    ''' to keep what an earlier screen wrote.</summary>
    Public Sub New(Optional ByVal blnKeepSettings As Boolean = False)
        If Not blnKeepSettings Then
            For Each strFile In IO.Directory.GetFiles(IO.Path.Combine(Application.StartupPath, "INI.orig"))
                IO.File.Copy(strFile, IO.Path.Combine(Application.StartupPath, "INI", IO.Path.GetFileName(strFile)), True)
            Next
        End If
        mTimer.Start()
        Form = New frmMT0401()
        Form.Show()
        Pump()
    End Sub

    ''' <summary>Answers the next modal dialogs, in order; each answer acts on the dialog's form.</summary>
    Public Sub Answer(ParamArray answers() As Func(Of Form, Boolean))
        For Each a In answers
            mAnswers.Enqueue(a)
        Next
    End Sub

    ''' <summary>An answer for a message box: closes it with that result, as its button does.</summary>
    Public Shared Function Reply(ByVal result As DialogResult) As Func(Of Form, Boolean)
        Return Function(f)
                   If Field(f, "msgbox_text") Is Nothing Then Return False
                   f.DialogResult = result
                   Return True
               End Function
    End Function

    ''' <summary>An answer for a dialog of type T: the action works on its controls.</summary>
    Public Shared Function Dialog(Of T As Form)(ByVal action As Action(Of T)) As Func(Of Form, Boolean)
        Return Function(f)
                   If Not TypeOf f Is T Then Return False
                   ' Posted, so that a dialog it opens runs after this timer tick and gets answered too.
                   f.BeginInvoke(New Action(Sub() action(CType(f, T))))
                   Return True
               End Function
    End Function

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        ' Only the topmost dialog is answered; the one under it gets its turn when it is on top.
        mForms.AddRange(Application.OpenForms.Cast(Of Form)().Except(mForms).ToArray())
        mSeen.RemoveWhere(Function(x) Not x.Visible)     ' the program shows some dialogs again and again
        Dim f As Form = mForms.Where(Function(x) x IsNot Form AndAlso x.Visible AndAlso x.Modal).LastOrDefault()
        If f Is Nothing OrElse mSeen.Contains(f) Then Exit Sub
        Dim intWaited As Integer
        mWaited.TryGetValue(f, intWaited)
        mWaited(f) = intWaited + 1
        Dim strText As Object = Field(f, "msgbox_text")
        Try
            If mAnswers.Count > 0 AndAlso mAnswers.Peek()(f) Then
                mAnswers.Dequeue()
            ElseIf strText IsNot Nothing Then
                Reply(DialogResult.OK)(f)
            Else
                If intWaited < 100 Then Exit Sub    ' a dialog of the program waits a while for its answer
                f.Close()
            End If
        Catch ex As Exception
            Messages.Add("! " & ex.Message)
            f.Close()
        End Try
        mSeen.Add(f)
        If strText IsNot Nothing Then Messages.Add(strText.ToString)
    End Sub

    ''' <summary>An answer for a dialog of type T: types into its first text box and presses the button so captioned.</summary>
    Public Shared Function Enter(Of T As Form)(ByVal strText As String, ByVal strButton As String) As Func(Of Form, Boolean)
        Return Dialog(Of T)(Sub(f)
                                Controls(Of TextBox)(f).First().Text = strText
                                Controls(Of Button)(f).First(Function(b) b.Text.Contains(strButton)).PerformClick()
                            End Sub)
    End Function

    ''' <summary>An answer for a list dialog of type T: puts the cursor on the row with that code and presses select.</summary>
    Public Shared Function Choose(Of T As Form)(ByVal strCode As String) As Func(Of Form, Boolean)
        Return Dialog(Of T)(Sub(f)
                                Dim dgv As DataGridView = Controls(Of DataGridView)(f).First()
                                Dim row As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow)().First(
                                    Function(r) r.Cells.Cast(Of DataGridViewCell)().Any(Function(c) Convert.ToString(c.Value) = strCode))
                                dgv.CurrentCell = row.Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
                                Controls(Of Button)(f).First(Function(b) b.Text.Contains("選択")).PerformClick()
                            End Sub)
    End Function

    ''' <summary>Values typed into the grid's cells one after another, each followed by Enter.</summary>
    Public Sub Grid(ParamArray strValues() As String)
        For Each strValue In strValues
            If strValue IsNot Nothing Then Form.mrsMEISAI.ActiveCell.Text = strValue
            Form.mrsMEISAI.KeyAction(GrapeCity.Win.ElTabelle.MKeyAction.NextColumn)
            Pump()
        Next
    End Sub

    ''' <summary>Registers a new slip of (JAN, quantity) lines from the screen; returns its number.</summary>
    Public Function Register(ParamArray strLines() As String) As Integer
        Dim intDenp As Integer = CInt(Form.txtDenp.Text)
        Press(Form.txtDDate, Keys.Enter)
        For i As Integer = 0 To strLines.Length - 1 Step 2
            Grid(strLines(i), strLines(i + 1), Nothing, Nothing, Nothing)
        Next
        FKey(12)
        Return intDenp
    End Function

    ''' <summary>The controls of type T inside a parent, at any depth.</summary>
    Public Shared Function Controls(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) Controls(Of T)(c).Concat(If(TypeOf c Is T, {CType(c, T)}, New T() {})))
    End Function

    Private Shared Function Field(ByVal obj As Object, ByVal strName As String) As Object
        Dim fi As FieldInfo = obj.GetType.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fi Is Nothing, Nothing, fi.GetValue(obj))
    End Function

    ''' <summary>Lets the form handle what is queued (Shown, focus moves, repaints).</summary>
    Public Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>A key pressed on a control: its KeyDown handlers run as for a real key.</summary>
    Public Sub Press(ByVal ctrl As Control, ByVal key As Keys)
        If ctrl IsNot Form Then ctrl.Focus()
        KeyDown(ctrl, key)
        Pump()
    End Sub

    ''' <summary>A mouse click on a control: its Click handlers run.</summary>
    Public Sub Click(ByVal ctrl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(ctrl, New Object() {EventArgs.Empty})
        Pump()
    End Sub

    Public Shared Sub KeyDown(ByVal ctrl As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(ctrl, New Object() {New KeyEventArgs(key)})
    End Sub

    ''' <summary>An answer for a system dialog (the print dialog): presses its accept button.</summary>
    Public Shared Function Accept() As Func(Of Form, Boolean)
        Return Function(f)
                   If f.AcceptButton Is Nothing Then Return False
                   f.BeginInvoke(New Action(AddressOf CType(f.AcceptButton, Button).PerformClick))
                   Return True
               End Function
    End Function

    ''' <summary>A function key (1-24) pressed on the key panel, as frmMT0401_KeyDown passes it on.</summary>
    Public Sub FKey(ByVal intKey As Integer)
        Form.CntFP.cntFkey_Down_Chk(intKey)
        Pump()
    End Sub

    ''' <summary>Text typed into a field and the field left, so its checks and Validated run.</summary>
    Public Sub Type(ByVal ctrl As Control, ByVal strText As String)
        ctrl.Focus()
        ctrl.Text = strText
        Form.ValidateChildren()
        Pump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Form.IsDisposed Then Form.Close()
        Pump()
        mTimer.Stop()
        mTimer.Dispose()
        ' Closed dialogs stay undisposed; at exit their finalizers would lay out controls whose fonts are gone.
        For Each f As Form In mForms
            GC.SuppressFinalize(f)
        Next
    End Sub

    ''' <summary>The dialogs of type T that were shown and are not disposed.</summary>
    Public Function Undisposed(Of T As Form)() As IEnumerable(Of T)
        Return mForms.OfType(Of T)().Where(Function(f) Not f.IsDisposed)
    End Function

    ''' <summary>A value from the database, read through the program's own connection.</summary>
    Public Shared Function Scalar(ByVal strSQL As String) As Object
        If gobjCommDB Is Nothing Then
            Using New Screen     ' the program makes its connection when it starts
            End Using
        End If
        If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then gobjCommDB.mcnnMate.Open()
        Dim cmd As New OracleCommand(strSQL, gobjCommDB.mcnnMate)
        Return cmd.ExecuteScalar()
    End Function
End Class

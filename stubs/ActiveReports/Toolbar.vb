' Stand-in for the DataDynamics ActiveReports viewer's toolbar: its tools (buttons, separators),
' shown by the viewer on a ToolStrip.
Namespace DataDynamics.ActiveReports.Toolbar

    Public Enum ButtonStyle
        Icon = 0
        Text = 1
        TextAndIcon = 2
    End Enum

    Public MustInherit Class Tool
        Public Property Id As Integer
        Public Property Caption As String = ""
        Public Property ToolTip As String = ""
    End Class

    Public Class Button
        Inherits Tool

        Public Property ImageIndex As Integer = -1
        Public Property ButtonStyle As ButtonStyle = ButtonStyle.Icon
    End Class

    Public Class Separator
        Inherits Tool
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs

        Private mtolTool As Tool

        Public Sub New(ByVal tol As Tool)
            mtolTool = tol
        End Sub

        Public ReadOnly Property Tool As Tool
            Get
                Return mtolTool
            End Get
        End Property
    End Class

    ''' <summary>The tools in toolbar order. Insert past the end appends.</summary>
    Public Class ToolsCollection
        Implements IEnumerable(Of Tool)

        Private mlstTools As New List(Of Tool)

        Friend Event Changed As EventHandler

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Tool
            Get
                Return mlstTools(intIndex)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mlstTools.Count
            End Get
        End Property

        Public Sub Add(ByVal tol As Tool)
            mlstTools.Add(tol)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub Insert(ByVal intIndex As Integer, ByVal tol As Tool)
            mlstTools.Insert(Math.Max(0, Math.Min(intIndex, mlstTools.Count)), tol)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub RemoveAt(ByVal intIndex As Integer)
            mlstTools.RemoveAt(intIndex)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Tool) Implements IEnumerable(Of Tool).GetEnumerator
            Return mlstTools.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstTools.GetEnumerator()
        End Function
    End Class

    Public Class Toolbar
        Private mcolTools As New ToolsCollection
        Private mfntFont As Font = Control.DefaultFont

        Friend Event FontChanged As EventHandler

        Public ReadOnly Property Tools As ToolsCollection
            Get
                Return mcolTools
            End Get
        End Property

        Public Property Font As Font
            Get
                Return mfntFont
            End Get
            Set(ByVal value As Font)
                mfntFont = value
                RaiseEvent FontChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace

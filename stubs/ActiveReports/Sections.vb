' Stand-in for the DataDynamics ActiveReports report engine: the report sections and their settings.
Namespace DataDynamics.ActiveReports

    Public Enum NewPage
        None = 0
        Before = 1
        After = 2
        BeforeAfter = 3
    End Enum

    Public Enum GroupKeepTogether
        None = 0
        FirstDetail = 1
        All = 2
    End Enum

    Public Enum RepeatStyle
        None = 0
        OnPage = 1
        OnColumn = 2
        All = 3
        OnPageIncludeNoDetail = 4
    End Enum

    ''' <summary>One band of the report: its height, its controls and the events of its printing.</summary>
    Public MustInherit Class Section
        Private mctlControls As New ControlCollection

        Public Property Name As String = ""
        ''' <summary>Height in inches.</summary>
        Public Property Height As Single
        Public Property Visible As Boolean = True
        Public Property NewPage As NewPage = NewPage.None
        Public Property KeepTogether As Boolean

        ''' <summary>Raised before the section is laid out, with the bound fields already filled.</summary>
        Public Event Format As EventHandler
        ''' <summary>Raised when the section's place on the page is known, just before it is drawn.</summary>
        Public Event BeforePrint As EventHandler
        ''' <summary>Raised after the section was drawn on the page.</summary>
        Public Event AfterPrint As EventHandler

        Public ReadOnly Property Controls As ControlCollection
            Get
                Return mctlControls
            End Get
        End Property

        Friend Sub subRaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

        Friend Sub subRaiseBeforePrint()
            RaiseEvent BeforePrint(Me, EventArgs.Empty)
        End Sub

        Friend Sub subRaiseAfterPrint()
            RaiseEvent AfterPrint(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    ''' <summary>Starts a group whenever the value of DataField changes from one row to the next.</summary>
    Public Class GroupHeader
        Inherits Section

        Public Property DataField As String = ""
        Public Property GroupKeepTogether As GroupKeepTogether = GroupKeepTogether.None
        Public Property RepeatStyle As RepeatStyle = RepeatStyle.None
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class GroupFooter
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ReportFooter
        Inherits Section
    End Class

    ''' <summary>The report's sections in report order, by index or by name.</summary>
    Public Class SectionCollection
        Implements IEnumerable(Of Section)

        Private mlstSections As New List(Of Section)

        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As Section
            Get
                Return mlstSections(intIndex)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal strName As String) As Section
            Get
                For Each sec As Section In mlstSections
                    If String.Equals(sec.Name, strName, StringComparison.OrdinalIgnoreCase) Then Return sec
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mlstSections.Count
            End Get
        End Property

        Friend Sub Add(ByVal sec As Section)
            mlstSections.Add(sec)
        End Sub

        Friend Sub Clear()
            mlstSections.Clear()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Section) Implements IEnumerable(Of Section).GetEnumerator
            Return mlstSections.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstSections.GetEnumerator()
        End Function
    End Class

End Namespace

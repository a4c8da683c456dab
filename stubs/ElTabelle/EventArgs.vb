' Stand-in for the GrapeCity ElTabelle MultiRowSheet grid, built on DataGridView: its event data.
Namespace GrapeCity.Win.ElTabelle

    Public Class MCellNotifyEventArgs
        Inherits EventArgs
        Private mintName As Integer
        Public Sub New(ByVal intName As Integer)
            mintName = intName
        End Sub
        Public ReadOnly Property Name() As Integer
            Get
                Return mintName
            End Get
        End Property
    End Class

    Public Class MLeaveCellEventArgs
        Inherits EventArgs
        Private menmMove As MoveStatus
        Public Cancel As Boolean
        Public Sub New(ByVal enmMove As MoveStatus)
            menmMove = enmMove
        End Sub
        Public ReadOnly Property MoveStatus() As MoveStatus
            Get
                Return menmMove
            End Get
        End Property
    End Class

    Public Class MEnterEditEventArgs
        Inherits EventArgs
    End Class

    Public Class MRowInsertedEventArgs
        Inherits EventArgs
    End Class

End Namespace

' Stand-in for the Oracle server and client (System.Data.OracleClient): a local transaction, handed on
' to PostgreSQL through Npgsql.
Imports Npgsql

Namespace System.Data.OracleClient

    Public Class OracleTransaction
        Friend mtrnNpgsql As NpgsqlTransaction
        Private mcnnOwner As OracleConnection

        Friend Sub New(ByVal cnn As OracleConnection, ByVal trn As NpgsqlTransaction)
            mcnnOwner = cnn
            mtrnNpgsql = trn
        End Sub

        ' Nothing once the transaction has ended, as in ADO.NET.
        Public ReadOnly Property Connection As OracleConnection
            Get
                Return mcnnOwner
            End Get
        End Property

        Public Sub Commit()
            mtrnNpgsql.Commit()
            subEnd()
        End Sub

        Public Sub Rollback()
            mtrnNpgsql.Rollback()
            subEnd()
        End Sub

        Private Sub subEnd()
            If mcnnOwner IsNot Nothing AndAlso mcnnOwner.mtrnPending Is Me Then mcnnOwner.mtrnPending = Nothing
            mcnnOwner = Nothing
        End Sub
    End Class

End Namespace

' Stand-in for the Oracle server and client (System.Data.OracleClient): a command, its SQL translated
' from Oracle's forms and run on PostgreSQL through Npgsql.
Imports Npgsql
Imports NpgsqlTypes

Namespace System.Data.OracleClient

    Public Class OracleCommand
        Public Property CommandText As String = ""
        Public Property Connection As OracleConnection
        Public Property Transaction As OracleTransaction
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection, ByVal trn As OracleTransaction)
            Me.New(strSQL, cnn)
            Transaction = trn
        End Sub

        ''' <summary>
        ''' All rows are read at once, so a reader left open does not hold the connection (Oracle allows
        ''' several open readers on one connection).
        ''' </summary>
        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(fncExecute(Function(cmd)
                                                       Using rd As NpgsqlDataReader = cmd.ExecuteReader()
                                                           Return OracleDataReader.fncLoad(rd)
                                                       End Using
                                                   End Function))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return fncExecute(Function(cmd) cmd.ExecuteNonQuery())
        End Function

        ' The first column of the first row; Nothing when there is no row.
        Public Function ExecuteScalar() As Object
            Dim rd As OracleDataReader = ExecuteReader()
            If Not rd.Read() Then Return Nothing
            Return rd.Item(0)
        End Function

        ''' <summary>
        ''' Runs the translated SQL with the parameters. Inside a transaction a failing statement is
        ''' undone alone and the transaction goes on, as on Oracle (PostgreSQL would abort it).
        ''' </summary>
        Private Function fncExecute(Of T)(ByVal fnc As Func(Of NpgsqlCommand, T)) As T
            If Connection.mtrnPending IsNot Nothing AndAlso Transaction IsNot Connection.mtrnPending Then
                Throw New InvalidOperationException("OracleCommand.Transaction must be set while the connection has a pending local transaction.")
            End If
            Using cmd As New NpgsqlCommand(modOracleSQL.fncToPostgreSQL(CommandText), Connection.mcnnNpgsql)
                For Each prm As OracleParameter In Parameters
                    Dim prmNpgsql As New NpgsqlParameter(prm.ParameterName, If(prm.Value, DBNull.Value))
                    ' A string is sent untyped, so PostgreSQL converts it to the column's type as Oracle does.
                    If TypeOf prm.Value Is String Then prmNpgsql.NpgsqlDbType = NpgsqlDbType.Unknown
                    cmd.Parameters.Add(prmNpgsql)
                Next
                If Transaction Is Nothing Then Return fnc(cmd)
                Dim trn As NpgsqlTransaction = Transaction.mtrnNpgsql
                cmd.Transaction = trn
                trn.Save("ORA_STMT")
                Try
                    Dim result As T = fnc(cmd)
                    trn.Release("ORA_STMT")
                    Return result
                Catch ex As PostgresException
                    trn.Rollback("ORA_STMT")
                    Throw
                End Try
            End Using
        End Function
    End Class

    Public Class OracleParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OracleParameterCollection
        Inherits List(Of OracleParameter)

        ' The name is given without the colon of its :NAME bind.
        Public Function AddWithValue(ByVal strName As String, ByVal value As Object) As OracleParameter
            Dim prm As New OracleParameter With {.ParameterName = strName.TrimStart(":"c), .Value = value}
            Add(prm)
            Return prm
        End Function
    End Class

End Namespace

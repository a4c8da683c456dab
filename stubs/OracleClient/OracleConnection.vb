' Stand-in for the Oracle server and client (System.Data.OracleClient): the connection, handed on to
' PostgreSQL through Npgsql.
Imports Npgsql

Namespace System.Data.OracleClient

    ''' <summary>
    ''' An Oracle-style connection string "User Id=u;Password=p;Data Source=host:port/database" opens the
    ''' PostgreSQL database of that name.
    ''' </summary>
    Public Class OracleConnection
        Friend mcnnNpgsql As New NpgsqlConnection
        ' The transaction begun on this connection and not yet ended.
        Friend mtrnPending As OracleTransaction
        Private mstrConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnectionString As String)
            ConnectionString = strConnectionString
        End Sub

        Public Property ConnectionString As String
            Get
                Return mstrConnectionString
            End Get
            Set(ByVal value As String)
                mstrConnectionString = value
                mcnnNpgsql.ConnectionString = fncToNpgsql(value)
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnnNpgsql.State
            End Get
        End Property

        Public Sub Open()
            mcnnNpgsql.Open()
        End Sub

        Public Sub Close()
            mtrnPending = Nothing
            mcnnNpgsql.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            mtrnPending = New OracleTransaction(Me, mcnnNpgsql.BeginTransaction())
            Return mtrnPending
        End Function

        ' User Id, Password and Data Source (host[:port][/database]) become Npgsql's keys; other keys are left out.
        Private Shared Function fncToNpgsql(ByVal strOracle As String) As String
            Dim csb As New NpgsqlConnectionStringBuilder
            For Each strPart As String In strOracle.Split(";"c)
                Dim intEq As Integer = strPart.IndexOf("="c)
                If intEq < 0 Then Continue For
                Dim strValue As String = strPart.Substring(intEq + 1).Trim
                Select Case strPart.Substring(0, intEq).Trim.ToUpperInvariant
                    Case "USER ID"
                        csb.Username = strValue
                    Case "PASSWORD"
                        csb.Password = strValue
                    Case "DATA SOURCE"
                        Dim intSlash As Integer = strValue.IndexOf("/"c)
                        If intSlash >= 0 Then
                            csb.Database = strValue.Substring(intSlash + 1)
                            strValue = strValue.Substring(0, intSlash)
                        End If
                        Dim intColon As Integer = strValue.IndexOf(":"c)
                        If intColon >= 0 Then
                            csb.Port = CInt(strValue.Substring(intColon + 1))
                            strValue = strValue.Substring(0, intColon)
                        End If
                        ' A Data Source with no slash or colon is used as the host name as it
                        ' stands, where Oracle's client would look such a name up as a TNS alias;
                        ' without a slash no database is set here.
                        csb.Host = strValue
                End Select
            Next
            Return csb.ConnectionString
        End Function
    End Class

End Namespace

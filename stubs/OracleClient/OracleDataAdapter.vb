' Stand-in for the Oracle server and client (System.Data.OracleClient): filling a DataTable from a
' command, with ADO.NET's adapter rules (columns added as needed, rows merged by primary key).
Namespace System.Data.OracleClient

    Public Class OracleDataAdapter
        Private mcmdSelect As OracleCommand

        Public Sub New(ByVal cmd As OracleCommand)
            mcmdSelect = cmd
        End Sub

        ' Returns the number of rows read.
        Public Function Fill(ByVal dtb As DataTable) As Integer
            Dim rd As OracleDataReader = mcmdSelect.ExecuteReader()
            Return New clsFiller().fncFill(dtb, rd.mdtbRows.CreateDataReader())
        End Function

        ' DataAdapter's own fill, reached through its protected member.
        Private Class clsFiller
            Inherits Common.DataAdapter

            Public Function fncFill(ByVal dtb As DataTable, ByVal rd As IDataReader) As Integer
                Return Fill(New DataTable() {dtb}, rd, 0, 0)
            End Function
        End Class
    End Class

End Namespace

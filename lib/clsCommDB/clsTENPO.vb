Imports System.Data.OracleClient

Namespace clsTENPO

    ''' <summary>
    ''' 店舗マスタ(TENPO)：一覧の取得。
    ''' </summary>
    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer                '会社

        '概要：会社の店舗すべての CD / NM を dtb に入れ直す(CD 順)
        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            Dim strSQL As String = " SELECT CD, NM FROM TENPO WHERE KAISYA = :KAISYA ORDER BY CD"
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
                dtb.Clear()
                Using rdr As OracleDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        Dim dtr As DataRow = dtb.NewRow()
                        dtr("CD") = Convert.ChangeType(rdr("CD"), dtb.Columns("CD").DataType)
                        dtr("NM") = CStr(rdr("NM"))
                        dtb.Rows.Add(dtr)
                    End While
                End Using
                Return True
            Catch ex As Exception
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsTENPO", strSQL, ex)
                Return False
            End Try
        End Function
    End Class

End Namespace

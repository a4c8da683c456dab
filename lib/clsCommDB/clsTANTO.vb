Imports System.Data.OracleClient

Namespace clsTANTO

    ''' <summary>
    ''' 担当者マスタ(TANTO)：一覧の取得と担当者のチェック。
    ''' </summary>
    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer                '会社
        Public mlngCD As Long                       '担当者コード
        Public mstrTANTO_Name As String = ""        '担当者名
        Public mintPassWord As Integer              'パスワード(0:無し)
        Public mintLevel As Integer                 '担当権限

        '概要：会社の担当者すべての CD / NM を dtb に入れ直す(CD 順)
        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            Dim strSQL As String = " SELECT CD, NM FROM TANTO WHERE KAISYA = :KAISYA ORDER BY CD"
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
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsTANTO", strSQL, ex)
                Return False
            End Try
        End Function

        '概要：mintKAISYA / mlngCD の担当者を読む。無ければ False
        Public Function fncTANTO_Check() As Boolean
            Dim strSQL As String = " SELECT NM, PASS, TLEVEL FROM TANTO WHERE KAISYA = :KAISYA AND CD = :CD"
            mstrTANTO_Name = ""
            mintPassWord = 0
            mintLevel = 0
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
                cmd.Parameters.AddWithValue("CD", mlngCD)
                Using rdr As OracleDataReader = cmd.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mstrTANTO_Name = CStr(rdr("NM"))
                    mintPassWord = CInt(rdr("PASS"))
                    mintLevel = CInt(rdr("TLEVEL"))
                End Using
                Return True
            Catch ex As Exception
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsTANTO", strSQL, ex)
                Return False
            End Try
        End Function
    End Class

End Namespace

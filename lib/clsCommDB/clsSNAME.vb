Imports System.Data.OracleClient

Namespace clsSNAME

    ''' <summary>
    ''' その他名称マスタ(SNAME)：MAIN / SUB で引くオプション値(MAIN 999 がプログラムの設定)。
    ''' </summary>
    Public Class mclsSNAME
        Public Structure Data
            Public mintKAISYA As Integer            '会社
            Public mintMAIN As Integer              '主区分
            Public mlngSUB As Long                  '副区分
            Public mstrNM As String                 '名称
            Public mdecVALUE1 As Decimal            '値1
            Public mdecVALUE2 As Decimal            '値2
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mudtSNAME() As Data = New Data(0) {}

        '概要：mudtSNAME(0) の KAISYA / MAIN / SUB の行を読む。無ければ値を 0 にして False
        Public Function fncその他名_get() As Boolean
            Dim strSQL As String = " SELECT NM, VALUE1, VALUE2 FROM SNAME" & _
                                   " WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB"
            With mudtSNAME(0)
                .mstrNM = ""
                .mdecVALUE1 = 0
                .mdecVALUE2 = 0
                Try
                    Dim cmd As New OracleCommand(strSQL, mcnnMate)
                    cmd.Parameters.AddWithValue("KAISYA", .mintKAISYA)
                    cmd.Parameters.AddWithValue("MAIN", .mintMAIN)
                    cmd.Parameters.AddWithValue("SUB", .mlngSUB)
                    Using rdr As OracleDataReader = cmd.ExecuteReader()
                        If Not rdr.Read() Then Return False
                        .mstrNM = CStr(rdr("NM"))
                        .mdecVALUE1 = CDec(rdr("VALUE1"))
                        .mdecVALUE2 = CDec(rdr("VALUE2"))
                    End Using
                    Return True
                Catch ex As Exception
                    If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsSNAME", strSQL, ex)
                    Return False
                End Try
            End With
        End Function
    End Class

End Namespace

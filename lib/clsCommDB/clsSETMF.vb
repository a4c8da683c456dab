Imports System.Data.OracleClient

Namespace clsSETMF

    ''' <summary>
    ''' セットマスタ(SETMF)：セット商品(会社・店舗・JAN)を構成するバラ商品の行。
    ''' </summary>
    Public Class mclsSETMF
        Public Structure Data
            Public mintGYO As Integer               '行№
            Public mlngJAN As Long                  'バラ商品のJAN
            Public mdecKOSU As Decimal              'セット 1 つあたりの数量
            Public mdecDKIN As Decimal              '原単価
            Public mdecDKINS As Decimal             '原単価(税込)
            Public mdecUKIN As Decimal              '売単価
            Public mdecUKINS As Decimal             '売単価(税込)
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKaisya As Integer                '会社
        Public mintTenpo As Integer                 '店舗(そのまま引く)
        Public mlngCd As Long                       'セット商品のJAN
        Public mudtSETMF() As Data = New Data(0) {}

        '概要：構成行を GYO 順に mudtSETMF(1～) に読み、行数を返す(無ければ 0、エラーは -1)
        Public Function fncGetAll() As Integer
            Dim strSQL As String = " SELECT GYO, JAN, KOSU, DKIN, DKINS, UKIN, UKINS FROM SETMF" & _
                                   " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD ORDER BY GYO"
            Dim lst As New List(Of Data)
            lst.Add(New Data)                       '0 番は使わない
            mudtSETMF = New Data(0) {}
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
                cmd.Parameters.AddWithValue("TENPO", mintTenpo)
                cmd.Parameters.AddWithValue("CD", mlngCd)
                Using rdr As OracleDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        Dim udt As New Data
                        udt.mintGYO = CInt(rdr("GYO"))
                        udt.mlngJAN = CLng(rdr("JAN"))
                        udt.mdecKOSU = CDec(rdr("KOSU"))
                        udt.mdecDKIN = CDec(rdr("DKIN"))
                        udt.mdecDKINS = CDec(rdr("DKINS"))
                        udt.mdecUKIN = CDec(rdr("UKIN"))
                        udt.mdecUKINS = CDec(rdr("UKINS"))
                        lst.Add(udt)
                    End While
                End Using
                mudtSETMF = lst.ToArray()
                Return lst.Count - 1
            Catch ex As Exception
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsSETMF", strSQL, ex)
                Return -1
            End Try
        End Function
    End Class

End Namespace

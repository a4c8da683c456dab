Imports System.Data.OracleClient

Namespace clsTAXMF

    ''' <summary>
    ''' 税率マスタ(TAXMF)：RITU1 は ZDATE の前日まで、RITU2 は ZDATE から(ZDATE 0 は常に RITU1)。
    ''' </summary>
    Public Class mclsTAXMF
        Public Structure Data
            Public mintKAISYA As Integer            '会社
            Public mintCD As Integer                '税番
            Public mstrNM As String                 '名称
            Public mdecRITU1 As Decimal             '税率1(%)
            Public mdecRITU2 As Decimal             '税率2(%)
            Public mintZDATE As Integer             '税率2の適用日(yyyymmdd)
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer                '会社
        Public mintCD As Integer                    '税番
        Public mdecRITU1 As Decimal                 '税率1(%)
        Public mdecRITU2 As Decimal                 '税率2(%)
        Public mudtTAXMF() As Data = New Data(0) {}

        '概要：mintKAISYA / mintCD の税率を mdecRITU1 / mdecRITU2 と mudtTAXMF(0) に読む。無ければ False
        Public Function fncTAXMF_Check() As Boolean
            Dim strSQL As String = " SELECT NM, RITU1, RITU2, ZDATE FROM TAXMF WHERE KAISYA = :KAISYA AND CD = :CD"
            mdecRITU1 = 0
            mdecRITU2 = 0
            mudtTAXMF(0) = New Data With {.mintKAISYA = mintKAISYA, .mintCD = mintCD, .mstrNM = ""}
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
                cmd.Parameters.AddWithValue("CD", mintCD)
                Using rdr As OracleDataReader = cmd.ExecuteReader()
                    If Not rdr.Read() Then Return False
                    mdecRITU1 = CDec(rdr("RITU1"))
                    mdecRITU2 = CDec(rdr("RITU2"))
                    With mudtTAXMF(0)
                        .mstrNM = CStr(rdr("NM"))
                        .mdecRITU1 = mdecRITU1
                        .mdecRITU2 = mdecRITU2
                        .mintZDATE = CInt(rdr("ZDATE"))
                    End With
                End Using
                Return True
            Catch ex As Exception
                If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR("clsTAXMF", strSQL, ex)
                Return False
            End Try
        End Function
    End Class

End Namespace

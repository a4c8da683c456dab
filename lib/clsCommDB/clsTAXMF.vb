Imports System.Data.OracleClient

Namespace clsTAXMF

    ''' <summary>
    ''' 税率マスタ(TAXMF)：RITU1 は ZDATE の前日まで、RITU2 は ZDATE から(ZDATE 0 は常に RITU1)。
    ''' </summary>
    Public Class mclsTAXMF
        ''' <summary>
        ''' One TAXMF row. KAISYA and CD are the key, and the other fields are read.
        ''' </summary>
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

        ''' <summary>
        ''' mintKAISYA and mintCD are the key. Set them before fncTAXMF_Check.
        ''' </summary>
        Public mintKAISYA As Integer                '会社
        Public mintCD As Integer                    '税番
        ''' <summary>
        ''' These copy the two rates so that callers can read them without going through the array.
        ''' </summary>
        Public mdecRITU1 As Decimal                 '税率1(%)
        Public mdecRITU2 As Decimal                 '税率2(%)
        Public mudtTAXMF() As Data = New Data(0) {}

        '概要：mintKAISYA / mintCD の税率を mdecRITU1 / mdecRITU2 と mudtTAXMF(0) に読む。無ければ False
        Public Function fncTAXMF_Check() As Boolean
            mdecRITU1 = 0
            mdecRITU2 = 0
            ' Element 0 is rebuilt from the key fields. On False it therefore holds the key with
            ' the name "", both rates 0 and ZDATE 0.
            mudtTAXMF(0) = New Data With {.mintKAISYA = mintKAISYA, .mintCD = mintCD, .mstrNM = ""}
            Dim dtr As DataRow = clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsTAXMF", _
                " SELECT NM, RITU1, RITU2, ZDATE FROM TAXMF WHERE KAISYA = :KAISYA AND CD = :CD", "KAISYA", mintKAISYA, "CD", mintCD)
            If dtr Is Nothing Then Return False
            ' Both rates are returned. Choosing between them by mintZDATE is left to the caller.
            mdecRITU1 = CDec(dtr("RITU1"))
            mdecRITU2 = CDec(dtr("RITU2"))
            With mudtTAXMF(0)
                .mstrNM = CStr(dtr("NM"))
                .mdecRITU1 = mdecRITU1
                .mdecRITU2 = mdecRITU2
                .mintZDATE = CInt(dtr("ZDATE"))
            End With
            Return True
        End Function
    End Class

End Namespace

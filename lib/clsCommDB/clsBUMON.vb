Imports System.Data.OracleClient

Namespace clsBUMON

    ''' <summary>
    ''' 部門マスタ(BUMON)：一覧の取得と 1 部門の読込。
    ''' </summary>
    Public Class mclsBUMON
        Public Structure Data
            Public mintKAISYA As Integer            '会社
            Public mintCD As Integer                '部門コード
            Public mstrNM As String                 '部門名
            Public mintTAXNO As Integer             '税番(TAXMF の CD)
            Public mintSIRTAX As Integer            '仕入税区分 0:外税 1:内税 2:非課税
            Public mintIKUBN As Integer             '直送区分
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer                '会社(一覧用)
        ''' <summary>
        ''' Starts with a single element. fnc部門_get reads its key from element 0 and writes the
        ''' result back to element 0.
        ''' </summary>
        Public mudtBUMON() As Data = New Data(0) {}

        '概要：会社の部門すべての CD / NM を dtb に入れ直す(CD 順)
        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            ' The :KAISYA bind comes from mintKAISYA, which must be set before the call. dtb
            ' receives the CD and NM columns.
            Return clsCommDB.fncFill(mcnnMate, mobjcommDB, "clsBUMON", " SELECT CD, NM FROM BUMON WHERE KAISYA = :KAISYA ORDER BY CD", _
                                     dtb, "KAISYA", mintKAISYA)
        End Function

        '概要：mudtBUMON(0).mintKAISYA / mintCD の部門を mudtBUMON(0) に読む。無ければ False
        Public Function fnc部門_get() As Boolean
            ' The non-key fields are cleared before the lookup, so a miss leaves blank values
            ' rather than the previous department's.
            With mudtBUMON(0)
                .mstrNM = ""
                .mintTAXNO = 0
                .mintSIRTAX = 0
                .mintIKUBN = 0
                Dim dtr As DataRow = clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsBUMON", _
                    " SELECT NM, TAXNO, SIRTAX, IKUBN FROM BUMON WHERE KAISYA = :KAISYA AND CD = :CD", "KAISYA", .mintKAISYA, "CD", .mintCD)
                ' No row means no such department, and the cleared fields stay as set above.
                If dtr Is Nothing Then Return False
                ' CStr and CInt throw on a NULL column, so the caller gets an exception rather
                ' than False in that case.
                .mstrNM = CStr(dtr("NM"))
                .mintTAXNO = CInt(dtr("TAXNO"))
                .mintSIRTAX = CInt(dtr("SIRTAX"))
                .mintIKUBN = CInt(dtr("IKUBN"))
                Return True
            End With
        End Function
    End Class

End Namespace

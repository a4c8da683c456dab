Imports System.Data.OracleClient

Namespace clsTENPO

    ''' <summary>
    ''' 店舗マスタ(TENPO)：一覧の取得。
    ''' </summary>
    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' The only bound parameter. Set it before fncSQL_DataTable_Index_Get.
        ''' </summary>
        Public mintKAISYA As Integer                '会社

        '概要：会社の店舗すべての CD / NM を dtb に入れ直す(CD 順)
        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            ' The caller's table is filled through its reference, and the Boolean is fncFill's
            ' result.
            Return clsCommDB.fncFill(mcnnMate, mobjcommDB, "clsTENPO", " SELECT CD, NM FROM TENPO WHERE KAISYA = :KAISYA ORDER BY CD", _
                                     dtb, "KAISYA", mintKAISYA)
        End Function
    End Class

End Namespace

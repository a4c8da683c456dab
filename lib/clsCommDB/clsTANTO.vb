Imports System.Data.OracleClient

Namespace clsTANTO

    ''' <summary>
    ''' 担当者マスタ(TANTO)：一覧の取得と担当者のチェック。
    ''' </summary>
    Public Class mclsTANTO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' mintKAISYA and mlngCD are the key. Set them before calling either method.
        ''' </summary>
        Public mintKAISYA As Integer                '会社
        Public mlngCD As Long                       '担当者コード
        Public mstrTANTO_Name As String = ""        '担当者名
        Public mintPassWord As Integer              'パスワード(0:無し)
        Public mintLevel As Integer                 '担当権限

        '概要：会社の担当者すべての CD / NM を dtb に入れ直す(CD 順)
        Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
            ' The caller's DataTable is filled through the reference it passes, and the Boolean is
            ' fncFill's result.
            Return clsCommDB.fncFill(mcnnMate, mobjcommDB, "clsTANTO", " SELECT CD, NM FROM TANTO WHERE KAISYA = :KAISYA ORDER BY CD", _
                                     dtb, "KAISYA", mintKAISYA)
        End Function

        '概要：mintKAISYA / mlngCD の担当者を読む。無ければ False
        Public Function fncTANTO_Check() As Boolean
            ' These are reset first, so on False the name is "" and the password and level are 0.
            mstrTANTO_Name = ""
            mintPassWord = 0
            mintLevel = 0
            Dim dtr As DataRow = clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsTANTO", _
                " SELECT NM, PASS, TLEVEL FROM TANTO WHERE KAISYA = :KAISYA AND CD = :CD", "KAISYA", mintKAISYA, "CD", mlngCD)
            If dtr Is Nothing Then Return False
            mstrTANTO_Name = CStr(dtr("NM"))
            ' PASS is read as an Integer, so it is held as a number rather than as text.
            mintPassWord = CInt(dtr("PASS"))
            mintLevel = CInt(dtr("TLEVEL"))
            Return True
        End Function
    End Class

End Namespace

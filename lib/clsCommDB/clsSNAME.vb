Imports System.Data.OracleClient

Namespace clsSNAME

    ''' <summary>
    ''' その他名称マスタ(SNAME)：MAIN / SUB で引くオプション値(MAIN 999 がプログラムの設定)。
    ''' </summary>
    Public Class mclsSNAME
        ''' <summary>
        ''' One SNAME row. The caller fills in KAISYA, MAIN and SUB as the key, and the other fields
        ''' are read.
        ''' </summary>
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

        ''' <summary>
        ''' Only element 0 is used. It carries the key in and the result out.
        ''' </summary>
        Public mudtSNAME() As Data = New Data(0) {}

        '概要：mudtSNAME(0) の KAISYA / MAIN / SUB の行を読む。無ければ値を 0 にして False
        Public Function fncその他名_get() As Boolean
            ' With works on the array element itself, so these assignments change the stored
            ' element in place.
            With mudtSNAME(0)
                ' These are cleared before the query. A False result then leaves NM empty and both
                ' values 0, not those of a previous lookup.
                .mstrNM = ""
                .mdecVALUE1 = 0
                .mdecVALUE2 = 0
                Dim dtr As DataRow = clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsSNAME", _
                    " SELECT NM, VALUE1, VALUE2 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB", _
                    "KAISYA", .mintKAISYA, "MAIN", .mintMAIN, "SUB", .mlngSUB)
                ' The key fields are never changed, so the same element can be reused for the next
                ' lookup.
                If dtr Is Nothing Then Return False
                .mstrNM = CStr(dtr("NM"))
                .mdecVALUE1 = CDec(dtr("VALUE1"))
                .mdecVALUE2 = CDec(dtr("VALUE2"))
                Return True
            End With
        End Function
    End Class

End Namespace

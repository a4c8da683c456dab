Imports System.Data.OracleClient

Namespace clsSETMF

    ''' <summary>
    ''' セットマスタ(SETMF)：セット商品(会社・店舗・JAN)を構成するバラ商品の行。
    ''' </summary>
    Public Class mclsSETMF
        ''' <summary>
        ''' One component of the set. The fields are read straight from the SETMF columns of the
        ''' same names.
        ''' </summary>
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
        ''' <summary>
        ''' Element 0 is a placeholder, so the rows sit at 1-based positions.
        ''' </summary>
        Public mudtSETMF() As Data = New Data(0) {}

        '概要：構成行を GYO 順に mudtSETMF(1～) に読み、行数を返す(無ければ 0、エラーは -1)
        Public Function fncGetAll() As Integer
            Dim strSQL As String = " SELECT GYO, JAN, KOSU, DKIN, DKINS, UKIN, UKINS FROM SETMF" & _
                                   " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD ORDER BY GYO"
            Dim lst As New List(Of Data)
            lst.Add(New Data)                       '0 番は使わない
            ' The array is reset before the query. A failed read (-1) then leaves only the
            ' placeholder, with no rows left over from an earlier set.
            mudtSETMF = New Data(0) {}
            Dim dtb As New DataTable
            ' Set mintKaisya, mintTenpo and mlngCd before the call. They are bound as :KAISYA,
            ' :TENPO and :CD, and the store is matched exactly.
            If Not clsCommDB.fncFill(mcnnMate, mobjcommDB, "clsSETMF", strSQL, dtb, _
                                     "KAISYA", mintKaisya, "TENPO", mintTenpo, "CD", mlngCd) Then Return -1
            For Each dtr As DataRow In dtb.Rows
                Dim udt As New Data
                udt.mintGYO = CInt(dtr("GYO"))
                udt.mlngJAN = CLng(dtr("JAN"))
                udt.mdecKOSU = CDec(dtr("KOSU"))
                udt.mdecDKIN = CDec(dtr("DKIN"))
                udt.mdecDKINS = CDec(dtr("DKINS"))
                udt.mdecUKIN = CDec(dtr("UKIN"))
                udt.mdecUKINS = CDec(dtr("UKINS"))
                lst.Add(udt)
            Next
            ' Example: rows with GYO 1, 2 and 5 give an array of length 4, holding them at indices
            ' 1 to 3 in GYO order, and the function returns 3. An index is a position, not the GYO
            ' value.
            mudtSETMF = lst.ToArray()
            Return lst.Count - 1
        End Function
    End Class

End Namespace

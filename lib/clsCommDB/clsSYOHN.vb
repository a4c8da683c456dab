Imports System.Data.OracleClient

Namespace clsSYOHN

    ''' <summary>
    ''' 商品マスタ(SYOHN)：会社・店舗・JAN ごとの商品。店舗 0 が本部の商品。
    ''' どの店舗の行を読むかは mintSyohnTenpoLock で決まる:
    '''   0 (本部店舗検索)  指定店舗の行
    '''   1 (店舗=本部検索) いつも本部(店舗 0)の行
    '''   2 (店舗>本部)     指定店舗の行、無ければ本部(店舗 0)の行
    ''' </summary>
    Public Class mclsSYOHN
        Public Structure Data
            Public mintKAISYA As Integer            '会社
            Public mintTENPO As Integer             '店舗
            Public mlngCD As Long                   'JANコード
            Public mstrNM As String                 '商品名
            Public mintBUMON As Integer             '部門
            Public mintSIIRE As Integer             '仕入先
            Public mintMAKER As Integer             'メーカー
            Public mintSETKUB As Integer            '単品管理区分 1:セット商品
            Public mintSIRTAX As Integer            '仕入税区分 0:外税 1:内税 2:非課税 9:部門に従う
            Public mintITAK As Integer              '直送区分
            Public mdecDKIN As Decimal              '原単価
            Public mdecDKINS As Decimal             '原単価(税込)
            Public mdecUKIN As Decimal              '売単価
            Public mdecUKINS As Decimal             '売単価(税込)
            Public mdecZKOSU As Decimal             '在庫数
            Public mintDELDATE As Integer           '削除日(0:有効)
        End Structure

        ''' <summary>
        ''' This is written into the SQL text as a literal, while the requested store is always a
        ''' bound parameter.
        ''' </summary>
        Private Const C_本部 As Integer = 0

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' Every query reads this, so a change takes effect on the next fnc商品_get or
        ''' fncSyohn_Check. Any value other than 1 or 2 behaves as 0.
        ''' </summary>
        Public mintSyohnTenpoLock As Integer = 0    '商品マスタ検索店舗ロック
        Public mintKaisya As Integer                '会社(fncSyohn_Check 用)
        Public mintTenpo As Integer                 '店舗(fncSyohn_Check 用)
        Public mlngCd As Long                       'JANコード(fncSyohn_Check 用)
        ''' <summary>
        ''' Only element 0 is used. It carries the key in and the product out.
        ''' </summary>
        Public mudtSYOHN() As Data = New Data(0) {}

        '概要：mudtSYOHN を空の 1 要素に戻す
        Public Sub sub商品_Clear_All()
            mudtSYOHN = New Data(0) {}
            ' In the new element every number is 0. The name is set to "" so it is not Nothing.
            mudtSYOHN(0).mstrNM = ""
        End Sub

        '概要：mudtSYOHN(0) の会社・店舗・JAN の商品を読む(店舗は mintSyohnTenpoLock の規則)。無ければ False
        Public Function fnc商品_get() As Boolean
            ' With lock 2, both the requested store and store 0 can match. ORDER BY TENPO DESC
            ' puts the requested store's row (for example store 5) ahead of the head-office row.
            Dim strSQL As String = " SELECT NM, BUMON, SIIRE, MAKER, SETKUB, SIRTAX, ITAK, DKIN, DKINS," & _
                                   " UKIN, UKINS, ZKOSU, DELDATE FROM SYOHN" & _
                                   " WHERE KAISYA = :KAISYA AND CD = :CD AND " & fncTenpo条件() & _
                                   " ORDER BY TENPO DESC"
            ' Only the key is carried over. A False result therefore leaves the name "" and every
            ' number 0, not the previous product.
            Dim udt As New Data
            udt.mintKAISYA = mudtSYOHN(0).mintKAISYA
            udt.mintTENPO = mudtSYOHN(0).mintTENPO
            udt.mlngCD = mudtSYOHN(0).mlngCD
            udt.mstrNM = ""
            mudtSYOHN(0) = udt
            ' Under lock 1, :TENPO is bound as 0 whatever store was requested.
            Dim dtr As DataRow = clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsSYOHN", strSQL, _
                "KAISYA", udt.mintKAISYA, "CD", udt.mlngCD, "TENPO", fncTenpo検索(udt.mintTENPO))
            If dtr Is Nothing Then Return False
            ' TENPO is not selected. mintTENPO therefore keeps the requested store even when the
            ' row read is the head-office one.
            udt.mstrNM = CStr(dtr("NM"))
            udt.mintBUMON = CInt(dtr("BUMON"))
            udt.mintSIIRE = CInt(dtr("SIIRE"))
            udt.mintMAKER = CInt(dtr("MAKER"))
            udt.mintSETKUB = CInt(dtr("SETKUB"))
            udt.mintSIRTAX = CInt(dtr("SIRTAX"))
            udt.mintITAK = CInt(dtr("ITAK"))
            udt.mdecDKIN = CDec(dtr("DKIN"))
            udt.mdecDKINS = CDec(dtr("DKINS"))
            udt.mdecUKIN = CDec(dtr("UKIN"))
            udt.mdecUKINS = CDec(dtr("UKINS"))
            udt.mdecZKOSU = CDec(dtr("ZKOSU"))
            udt.mintDELDATE = CInt(dtr("DELDATE"))
            ' The structure is filled as a local copy and written back only once it is complete.
            mudtSYOHN(0) = udt
            Return True
        End Function

        '概要：mintKaisya / mintTenpo / mlngCd の商品が有るか(店舗は fnc商品_get と同じ規則)
        Public Function fncSyohn_Check() As Boolean
            ' There is no ORDER BY here, because only the existence of a row matters.
            Dim strSQL As String = " SELECT CD FROM SYOHN WHERE KAISYA = :KAISYA AND CD = :CD AND " & fncTenpo条件()
            ' This uses the separate mintKaisya / mintTenpo / mlngCd fields, not mudtSYOHN(0), and
            ' leaves mudtSYOHN untouched.
            Return clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsSYOHN", strSQL, _
                "KAISYA", mintKaisya, "CD", mlngCd, "TENPO", fncTenpo検索(mintTenpo)) IsNot Nothing
        End Function

        '概要：店舗の条件。:TENPO は fncTenpo検索 の店舗、2 の時は本部も読み指定店舗を先にする
        Private Function fncTenpo条件() As String
            ' Lock 2 gives "(TENPO = :TENPO OR TENPO = 0)". Every other value gives "TENPO =
            ' :TENPO", which under lock 1 becomes store 0 through fncTenpo検索.
            If mintSyohnTenpoLock = 2 Then Return "(TENPO = :TENPO OR TENPO = " & C_本部 & ")"
            Return "TENPO = :TENPO"
        End Function

        '概要：検索する店舗(1 の時はいつも本部)
        Private Function fncTenpo検索(ByVal intTenpo As Integer) As Integer
            If mintSyohnTenpoLock = 1 Then Return C_本部
            Return intTenpo
        End Function
    End Class

End Namespace

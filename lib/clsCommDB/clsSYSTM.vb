Imports System.Data.OracleClient

Namespace clsSYSTM

    ''' <summary>
    ''' システムマスタ(SYSTM)：会社ごとに 1 行。
    ''' </summary>
    Public Class mclsSYSTM
        ''' <summary>
        ''' One SYSTM row. The caller sets KAISYA as the key, and the other fields are read.
        ''' </summary>
        Public Structure Data
            Public mintKAISYA As Integer            '会社
            Public mstrNM As String                 '名称
            Public mintHASU As Integer              '税額端数処理 0:無し 1:切上げ 2:切捨て 3:四捨五入
            Public mintSIDENGYO As Integer          '仕入伝票行数
            Public mintIDDENGYO As Integer          '移動伝票行数
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' Only element 0 is used.
        ''' </summary>
        Public mudtSYSTM() As Data = New Data(0) {}

        '概要：mudtSYSTM を空の 1 要素に戻す
        Public Sub subシステム_Clear_All()
            mudtSYSTM = New Data(0) {}
            ' In the new element every number is 0, and the name is "" rather than Nothing.
            mudtSYSTM(0).mstrNM = ""
        End Sub

        '概要：mudtSYSTM(0).mintKAISYA の行を mudtSYSTM(0) に読む。無ければ False
        Public Function fncシステム_get() As Boolean
            ' Set mudtSYSTM(0).mintKAISYA before the call.
            With mudtSYSTM(0)
                Dim dtr As DataRow = clsCommDB.fncRow_Get(mcnnMate, mobjcommDB, "clsSYSTM", _
                    " SELECT NM, HASU, SIDENGYO, IDDENGYO FROM SYSTM WHERE KAISYA = :KAISYA", "KAISYA", .mintKAISYA)
                ' Nothing is cleared before the query. On False the name and numbers keep whatever
                ' they held, for example "" and 0 after subシステム_Clear_All.
                If dtr Is Nothing Then Return False
                .mstrNM = CStr(dtr("NM"))
                .mintHASU = CInt(dtr("HASU"))
                .mintSIDENGYO = CInt(dtr("SIDENGYO"))
                .mintIDDENGYO = CInt(dtr("IDDENGYO"))
                Return True
            End With
        End Function
    End Class

End Namespace

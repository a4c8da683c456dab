Namespace cls共通

    ''' <summary>
    ''' 消費税計算：税抜額と税込額を税率 mintTAX(%)で相互に求め、mintInKeta 桁に丸める。
    ''' mintInType 0:丸め無し 1:切上げ 2:切捨て 3:四捨五入(その他は丸め無し)。
    ''' 切上げは 0 から遠い方、切捨ては 0 に近い方、四捨五入の .5 は 0 から遠い方へ(負の額も対称)。
    ''' </summary>
    Public Class mclsTAX
        Public mdecTAXOutData As Decimal            '税抜額
        Public mdecTAXInData As Decimal             '税込額
        Public mintTAX As Integer                   '税率(%)
        Public mintInType As Integer                '端数処理 0:NON 1:UPER 2:DOUN 3:IN4OUT5
        Public mintInKeta As Integer                '小数点以下桁数

        '概要：税込額 = 税抜額 × (100 + 税率) ÷ 100 を丸める
        Public Sub subTAXIN()
            mdecTAXInData = fnc丸め(mdecTAXOutData * (100 + mintTAX) / 100)
        End Sub

        '概要：税抜額 = 税込額 × 100 ÷ (100 + 税率) を丸める
        Public Sub subTAXOut()
            mdecTAXOutData = fnc丸め(mdecTAXInData * 100 / (100 + mintTAX))
        End Sub

        Private Function fnc丸め(ByVal decValue As Decimal) As Decimal
            Dim obj As New mcls4Out5in
            Select Case mintInType
                Case 1 : obj.mintInType = 1         '切上げ
                Case 2 : obj.mintInType = -1        '切捨て
                Case 3 : obj.mintInType = 0         '四捨五入
                Case Else : Return decValue          '丸め無し
            End Select
            obj.mdecInData = decValue
            obj.mintInKETA = mintInKeta
            obj.sub4Out5In()
            Return obj.mdecOutData
        End Function
    End Class

    ''' <summary>
    ''' 端数処理：mdecInData を小数点以下 mintInKETA 桁に丸めて mdecOutData に入れる。
    ''' mintInType 0:四捨五入 1:切上げ -1:切捨て(その他は四捨五入)。
    ''' 負の値は対称：切上げは 0 から遠い方(-1.2 → -2)、切捨ては 0 に近い方(-1.8 → -1)、
    ''' 四捨五入の .5 は 0 から遠い方(-1.5 → -2)。
    ''' </summary>
    Public Class mcls4Out5in
        Public mdecInData As Decimal                '入力値
        Public mdecOutData As Decimal               '結果
        Public mintInType As Integer                '0:四捨五入 1:切上げ -1:切捨て
        Public mintInKETA As Integer                '小数点以下桁数

        Public Sub sub4Out5In()
            Dim decScale As Decimal = 1
            For i As Integer = 1 To mintInKETA
                decScale *= 10
            Next
            Dim decValue As Decimal = Math.Abs(mdecInData) * decScale
            Select Case mintInType
                Case 1
                    decValue = Decimal.Ceiling(decValue)
                Case -1
                    decValue = Decimal.Truncate(decValue)
                Case Else
                    decValue = Math.Round(decValue, 0, MidpointRounding.AwayFromZero)
            End Select
            mdecOutData = Math.Sign(mdecInData) * decValue / decScale
        End Sub
    End Class

    ''' <summary>
    ''' JAN コードのチェックディジット(モジュラス 10・ウェイト 3/1、右端から 3,1,3,…)。
    ''' JAN-13 と JAN-8 のみ(桁数は数値の桁数、先頭の 0 は数えない)。
    ''' </summary>
    Public Class mClsＪＡＮ管理
        Public mlngInJAN As Long                    '入力JAN
        Public mlngOutJAN As Long                   'チェックディジット付きJAN

        '概要：mlngInJAN が 13 桁か 8 桁で、末尾のチェックディジットが正しい時 True
        Public Function fncＪＡＮ_Chk() As Boolean
            Dim intLen As Integer = mlngInJAN.ToString.Length
            If mlngInJAN <= 0 OrElse (intLen <> 13 AndAlso intLen <> 8) Then Return False
            Return fncCD(mlngInJAN \ 10) = CInt(mlngInJAN Mod 10)
        End Function

        '概要：12 桁か 7 桁の mlngInJAN にチェックディジットを付けて mlngOutJAN に入れる
        Public Function fncＪＡＮ_Chk_Add() As Boolean
            Dim intLen As Integer = mlngInJAN.ToString.Length
            mlngOutJAN = 0
            If mlngInJAN <= 0 OrElse (intLen <> 12 AndAlso intLen <> 7) Then Return False
            mlngOutJAN = mlngInJAN * 10 + fncCD(mlngInJAN)
            Return True
        End Function

        '概要：チェックディジットを除いた本体から求める
        Private Function fncCD(ByVal lngBody As Long) As Integer
            Dim intSum As Integer = 0
            Dim intWeight As Integer = 3
            Do While lngBody > 0
                intSum += CInt(lngBody Mod 10) * intWeight
                intWeight = 4 - intWeight
                lngBody \= 10
            Loop
            Return (10 - intSum Mod 10) Mod 10
        End Function
    End Class

End Namespace

' Shared helpers for a form-based program: converting amounts between tax-exclusive and
' tax-inclusive values, choosing a printer, filling a date box from a calendar dialog, labelling
' tax codes, cleaning text before numeric conversion, checking product codes, padding by byte
' width, and rounding. The tax, product-code and rounding helpers fill fields on shared global
' objects, call one of their methods, and read the result from another field, so each call
' overwrites state those objects hold. Both tax functions follow the same path: department lookup,
' tax master check, rate choice by date, then the tax calculation object.
Option Explicit On

Module modMyTool


    'ADD　サマリー部　税額端数処理対応 INSERT START 2014/05/08
    Public Function fncGet税込額(ByVal dec税抜額 As Decimal, ByVal int端数処理 As Integer, _
                                ByVal intBumon As Integer) As Decimal
        Dim bln処理 As Boolean
        Dim strMsg As String

        Dim dec税率 As Decimal = 0
        ' Tax number 1 is used whenever intBumon is zero or negative, because the department
        ' lookup below is skipped.
        Dim int税番 As Integer = 1
        bln処理 = True

        If 0 < intBumon Then
            ' Resizing to one element discards whatever the shared department array held before
            ' the lookup fills slot 0.
            ReDim gobjBumon.mudtBUMON(0)
            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
            gobjBumon.mudtBUMON(0).mintCD = intBumon
            ' If the lookup fails, bln処理 becomes False, the tax master step is skipped and the
            ' rate stays 0.
            bln処理 = gobjBumon.fnc部門_get()

            If bln処理 Then
                int税番 = gobjBumon.mudtBUMON(0).mintTAXNO
            End If
        End If


        If bln処理 Then


            ReDim gobjTaxmf.mudtTAXMF(0)

            With gobjTaxmf
                .mintKAISYA = gintIni会社
                .mintCD = int税番
                bln処理 = .fncTAXMF_Check
                If bln処理 Then
                    gobjCommDB.pfcGetSysdate()
                    ' The switch value mintZDATE picks the rate. If it is 0, or greater than the
                    ' system value, RITU1 is used; otherwise RITU2. For example, 100 against a
                    ' system value of 50 gives RITU1.
                    If gobjTaxmf.mudtTAXMF(0).mintZDATE = 0 Or gobjTaxmf.mudtTAXMF(0).mintZDATE > gobjCommDB.mintSYSDATE Then
                        dec税率 = .mdecRITU1
                    Else
                        dec税率 = .mdecRITU2
                    End If
                End If

            End With

        End If

        ' The warning does not stop the function; the calculation below still runs with a rate of
        ' 0.
        If Not bln処理 Then
            strMsg = "税率の取得失敗。 税率 = 0"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


        With gobj共通TAX
            .mdecTAXOutData = dec税抜額
            .mintInType = int端数処理  '0:NON 1:UPER 2:DOUN 3:IN4OUT5
            .mintInKeta = 0
            .mintTAX = dec税率
            .subTAXIN()
        End With

        ' subTAXIN leaves its result in mdecTAXInData, which is read back after the With block.
        fncGet税込額 = gobj共通TAX.mdecTAXInData

    End Function
    Public Function fncGet税抜額(ByVal dec税込額 As Decimal, ByVal int端数処理 As Integer, _
                        ByVal intBumon As Integer) As Decimal
        Dim bln処理 As Boolean
        Dim strMsg As String
        Dim int処理 As Integer
        Dim dec税率 As Decimal = 0
        Dim int税番 As Integer = 1
        bln処理 = True

        If 0 < intBumon Then
            ReDim gobjBumon.mudtBUMON(0)
            gobjBumon.mudtBUMON(0).mintKAISYA = gintIni会社
            gobjBumon.mudtBUMON(0).mintCD = intBumon
            bln処理 = gobjBumon.fnc部門_get()

            If bln処理 Then
                int税番 = gobjBumon.mudtBUMON(0).mintTAXNO
            End If
        End If

        If bln処理 Then

            ReDim gobjTaxmf.mudtTAXMF(0)

            With gobjTaxmf

                .mintKAISYA = gintIni会社
                .mintCD = int税番
                bln処理 = .fncTAXMF_Check
                If bln処理 Then
                    gobjCommDB.pfcGetSysdate()
                    If gobjTaxmf.mudtTAXMF(0).mintZDATE = 0 Or gobjTaxmf.mudtTAXMF(0).mintZDATE > gobjCommDB.mintSYSDATE Then
                        dec税率 = .mdecRITU1
                    Else
                        dec税率 = .mdecRITU2
                    End If
                End If

            End With

        End If
        If Not bln処理 Then
            strMsg = "税率の取得失敗。 税率 = 0"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Rounding codes 0 and 2 are swapped for the reverse calculation; codes 1 and 3 pass
        ' through unchanged. A request of 0 sends 2 to subTAXOut.
        int処理 = int端数処理
        If int端数処理 = 0 Then
            int処理 = 2
        ElseIf int端数処理 = 2 Then
            int処理 = 0
        End If

        With gobj共通TAX
            .mdecTAXInData = dec税込額
            .mintInType = int処理   '0:NON 1:UPER 2:DOUN 3:IN4OUT5
            .mintInKeta = 0
            .mintTAX = dec税率
            .subTAXOut()
        End With

        fncGet税抜額 = gobj共通TAX.mdecTAXOutData

    End Function
    'ADD　サマリー部　税額端数処理対応 INSERT END 2014/05/08


    ''' <summary>
    ''' 使用可能なプリンターかどうか調べます。
    ''' </summary>
    ''' <param name="strMyPrinter">使用したいプリンター名</param>
    ''' <returns>使用可能なプリンター名を返す</returns>
    ''' <remarks>使用したいプリンターが使えない場合は</remarks>
    Public Function fncCheckPrinter(ByVal strMyPrinter As String) As String
        Dim sysPS As Drawing.Printing.PrinterSettings
        Dim strPrinter_Default As String = ""
        Dim blnIniPrinter As Boolean = False
        sysPS = New Drawing.Printing.PrinterSettings

        ' A printer whose name equals strMyPrinter returns at once. Otherwise the loop records the
        ' default printer and whether the configured printer is installed.
        For Each printer As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            sysPS.PrinterName = printer

            If sysPS.IsDefaultPrinter Then
                'デフォルトプリンター
                strPrinter_Default = printer
            End If

            If printer = gstrIniプリンター Then
                blnIniPrinter = True
            End If

            If printer = strMyPrinter Then
                Return strMyPrinter
            End If
        Next

        ' Fallback order is the configured printer if installed, then the default printer, then an
        ' empty string when no default was seen.
        If blnIniPrinter Then
            Return gstrIniプリンター
        Else
            Return strPrinter_Default
        End If

    End Function
    ''' <summary>TextBoxがEnter/Leaveイベントの時にカレンダーを表示します
    ''' </summary>
    ''' <param name="sender">TextBox.EnterまたはLeaveイベントの時はsenderを引数として渡す</param>
    Public Sub subShowCalendar(ByVal sender As Object)
        Dim ctrlTextBox As Control

        ' A sender that is not a Control makes CType throw.
        ctrlTextBox = CType(sender, Control)

        ' Disabled controls get no dialog.
        If ctrlTextBox.Enabled Then
            Call mFrmMCalender.ShowDialog()

            ' The text is replaced only when the dialog sets its output flag, formatted as
            ' yyyy/MM/dd.
            If mFrmMCalender.mblnOutFlag Then
                ctrlTextBox.Text = Format(mFrmMCalender.mdtmOutDate, "yyyy/MM/dd")
            End If

        End If

    End Sub
    Public Function fncGetTaxName(ByVal intTax As Integer) As String
        Dim strTAXNAME As String = ""
        ' Any code other than 0, 1 or 2 returns an empty string.
        Select Case intTax
            Case 0
                'OUT TAX(外税)
                strTAXNAME = "外税"
            Case 1
                'IN TAX(内税)
                strTAXNAME = "内税"
            Case 2
                '非課税
                strTAXNAME = "非課税"
        End Select

        Return strTAXNAME
    End Function
    Public Function fncCheckNothing(ByVal objValue As Object) As String
        Dim strTmp As String = ""

        ' Nothing becomes "0". Other values lose commas and backslashes, so "\1,200" gives "1200".
        If objValue Is Nothing Then
            Return "0"
        End If

        strTmp = Replace(objValue.ToString(), ",", "")
        strTmp = Replace(strTmp, "\", "")
        Return strTmp
    End Function
    Public Function fncCheck_CInt(ByVal strValue As String) As Integer
        ' Blank or whitespace-only input gives 0. Commas, slashes and colons are stripped first,
        ' so "1,234" gives 1234 and "12:30" gives 1230; other non-numeric text makes CInt throw.
        If Trim(strValue) = "" Then
            Return 0
        End If

        Dim strTmp As String = Replace(strValue, ",", "")
        strTmp = Replace(strTmp, "/", "")
        strTmp = Replace(strTmp, ":", "")
        Return CInt(strTmp)
    End Function
    Public Function fncCheck_CLng(ByVal strValue As String) As Long
        ' Same cleanup as fncCheck_CInt but converts to Long, which gives a wider range for longer
        ' digit strings.
        If Trim(strValue) = "" Then
            Return 0
        End If

        Dim strTmp As String = Replace(strValue, ",", "")
        strTmp = Replace(strTmp, "/", "")
        strTmp = Replace(strTmp, ":", "")
        Return CLng(strTmp)
    End Function
    Public Function fncCheckJAN_Tool(ByVal strJanValue As String, ByVal blnChk_Cancel As Boolean) As Boolean
        Dim blnReturnValue As Boolean = False
        Dim strMsg As String = ""

        ' OrElse keeps CLng from running on an empty string; non-numeric text still makes CLng
        ' throw.
        If strJanValue = "" OrElse CLng(strJanValue) = 0 Then
            strMsg = "商品コードの入力がありません"
        Else
            gobj共通JAN.mlngInJAN = CLng(strJanValue)
            If gobj共通JAN.fncＪＡＮ_Chk Then
                blnReturnValue = True
            Else
                strMsg = "商品コードのチェックディジット エラー"
            End If
        End If

        ' blnChk_Cancel only suppresses the message box. The return value is False for both empty
        ' and bad check-digit input.
        If strMsg <> "" Then
            If Not blnChk_Cancel Then
                MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        Return blnReturnValue
    End Function
    Public Function fncPadRightByte(ByVal strValue As String, ByVal intWidth As Integer) As String
        Dim rtnValue As String = strValue
        ' Width is measured in Shift_JIS bytes, so full-width characters count as two. For "あA" (3
        ' bytes) and width 5, two spaces are appended.
        Dim byte数 As Integer = Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strValue)
        ' Strings already at or beyond intWidth come back unchanged, never truncated.
        If intWidth > byte数 Then
            rtnValue = strValue & Space(intWidth - byte数)
        End If
        Return rtnValue
    End Function

    ''' <summary>
    ''' 好評小数4捨5入計算
    ''' </summary>
    ''' <param name="decValue">対象数値</param>
    ''' <param name="intDigit">小数点以下桁数</param>
    ''' <returns>計算後の値</returns>
    Public Function fncRound(ByVal decValue As Decimal, ByVal intDigit As Integer, ByVal int小数端数計算 As Integer) As Decimal
        ' Rounding is delegated to the shared object: int小数端数計算 selects the rounding type and
        ' intDigit the decimal places, and sub4Out5In leaves the result in mdecOutData.
        With gobj共通4Out5in
            .mdecInData = decValue
            .mintInType = int小数端数計算
            .mintInKETA = intDigit
            .sub4Out5In()
        End With
        fncRound = gobj共通4Out5in.mdecOutData
    End Function

End Module

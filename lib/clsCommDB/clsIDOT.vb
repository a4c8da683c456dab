Imports System.Data.OracleClient

Namespace clsIDOT

    ''' <summary>
    ''' 移動データ(IDOTZ)：伝票単位の件数・読込・登録・変更・削除と印字フラグの更新。
    ''' 1伝票は キー(会社,処理日付,店舗,区分,伝票日付,伝票番号)と連番(SEQ)で決まり、
    ''' 明細行(GYO, BGYO = 0)とセット商品のバラ行(BGYO = セットの行№)を持つ。
    ''' 削除は DELDATE に削除日を入れる。読込はすべて DELDATE が 0 か 99999999 の行だけを見る。
    ''' </summary>
    Public Class ClsIDOT

        '伝票キー
        Public Structure Data_Key
            ''' <summary>
            ''' The key fields are the company, processing date, store, kind, voucher date, voucher
            ''' number and SEQ. intATEN is carried along but is not part of the WHERE clause built
            ''' by fncKeyWhere.
            ''' </summary>
            Public intKAISYA As Integer     '会社
            Public intS_DATE As Integer     '処理日付
            Public intTENPO As Integer      '店舗(出荷)
            Public intKUBN As Integer       '区分(1:移動)
            ''' <summary>
            ''' Not used for lookup. FncIdotz_DATA_Get fills it from the first row read, and every
            ''' inserted row takes it from here.
            ''' </summary>
            Public intATEN As Integer       '相手店舗(入荷)
            ''' <summary>
            ''' In fncKeyWhere and subKeyParameters, 0 matches any date. FncIdotz_DATA_Get then
            ''' replaces it with the stored date.
            ''' </summary>
            Public intDDATE As Integer      '伝票日付
            Public intDENP As Integer       '伝票番号
            ''' <summary>
            ''' When 0, FncIdotz_Update_DENPR targets every print-waiting voucher of the terminal
            ''' instead of a single voucher.
            ''' </summary>
            Public intSEQ As Integer        '連番
        End Structure

        '明細行
        Public Structure Data_M
            ''' <summary>
            ''' fncReadM sets this to the 1-based read position. subInsertLines matches mudtMB rows
            ''' to their set line through this value, not through the array index.
            ''' </summary>
            Public intLine As Integer       '明細行位置
            Public intMKUBN As Integer      '単品管理区分(1:セット)
            ''' <summary>
            ''' Bundle rows are written with their own intBGYO as BGYO. Line rows are always written
            ''' with 0.
            ''' </summary>
            Public intBGYO As Integer       'バラ行№(0:明細行)
            Public lngTANTO As Long         '担当者
            Public intSIIRE As Integer      '仕入先
            Public intMAKER As Integer      'メーカー
            Public intBUMON As Integer      '部門
            Public intABUMON As Integer     '相手部門
            Public lngJAN As Long           'JANコード(0:部門扱い)
            Public intITAK As Integer       '直送区分
            Public intTAXKUBN As Integer    '仕入税区分
            Public decKOSU As Decimal       '数量
            Public decDKIN As Decimal       '原単価
            Public decDKINS As Decimal      '原単価(税込)
            Public decUKIN As Decimal       '売単価
            Public decUKINS As Decimal      '売単価(税込)
            Public decDKEI As Decimal       '原価計
            Public decDKEIS As Decimal      '原価計(税込)
            Public decUKEI As Decimal       '売価計
            Public decUKEIS As Decimal      '売価計(税込)
            Public intFRKUBN As Integer     '訂正区分
            Public intSKUBN As Integer      '消費税区分
            Public intZKOSIN As Integer     '在庫更新FLG
            Public intNDATE As Integer      '入荷日
            ''' <summary>
            ''' Only read back here. subInsertLines renumbers lines from 1 when writing, so after an
            ''' update the stored GYO can differ from this value.
            ''' </summary>
            Public intGYO As Integer        '登録済の行№(0:新規行)
            ''' <summary>
            ''' On insert or update, a line row is written only when this is 0, and its bundle rows
            ''' are dropped with it.
            ''' </summary>
            Public intchkDelete As Integer  '削除チェック(1:削除)
            Public intERR As Integer        'エラー(99999999:入荷側チェックなし)
            ''' <summary>
            ''' Only mudtM(1)'s memo is stored, on the first line actually written. Every other row
            ''' gets a single space.
            ''' </summary>
            Public strMEMO As String        '備考(先頭行のみ)
            Public strHINBAN As String      '品番
            Public strNAME As String        '名称
            Public strCOLONAME As String    'カラー名
            Public strSIZENAME As String    'サイズ名
            Public intJAN_Out_Flag As Integer   '出荷側未登録フラグ
            Public intJAN_In_Flag As Integer    '入荷側未登録フラグ(2:未登録)
            ''' <summary>
            ''' Bundle rows are written with their set line's DENPR, not their own.
            ''' </summary>
            Public intDENPR As Integer      '伝票印刷(0:しない 1:印刷待ち 2:印刷済)
            Public lngJan_Old As Long       '読込時のJAN
            Public decZKOSU_Old As Decimal  '読込時の数量
            Public decZDKEI_Old As Decimal  '読込時の原価計
            Public decZUKEI_Old As Decimal  '読込時の売価計
        End Structure

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintTNMTNO As Integer            '端末
        Public mlngTANTO As Long                '担当者
        Public mintKaisya As Integer            '会社
        Public mstrPGMID As String = ""         'プログラムID
        ''' <summary>
        ''' Set by the caller before insert or update. It is the last index of mudtM that
        ''' subInsertLines visits.
        ''' </summary>
        Public mintM_udt_Max As Integer         'mudtM の最終明細行
        Public mintMB_udt_Max As Integer        'mudtMB の最終行
        Public mintM_Read_Max As Integer        '読込んだ明細行数
        ''' <summary>
        ''' Index 0 stays empty. FncIdotz_DATA_Get resizes the array to exactly the rows read.
        ''' </summary>
        Public mudtM() As Data_M                '明細(1から)
        Public mudtMB() As Data_M               'バラ(1から)
        Public mudtKey As Data_Key              '伝票キー

        ''' <summary>
        ''' Every read, update and delete filters this way. Rows whose DELDATE was set to the system
        ''' date by FncIdotz_Delete_Syori become invisible.
        ''' </summary>
        Private Const C_DEL_FILTER As String = " AND (DELDATE = 0 OR DELDATE = 99999999)"

        ''' <summary>
        ''' One list serves both SELECT and INSERT. subInsertLines turns it into bind names, so any
        ''' column added here needs a parameter of the same name in subInsertLine.
        ''' </summary>
        Private Const C_COLUMNS As String = "KAISYA, S_DATE, TENPO, KUBN, ATEN, DDATE, DENP, SEQ, GYO, BGYO," & _
            " TANTO, JAN, BUMON, ABUMON, SIIRE, MAKER, MKUBN, ITAK, TAXKUBN," & _
            " KOSU, DKIN, DKINS, UKIN, UKINS, DKEI, DKEIS, UKEI, UKEIS," & _
            " FRKUBN, SKUBN, ZKOSIN, NDATE, ERR, JAN_OUT_FLAG, JAN_IN_FLAG, NAME, MEMO," & _
            " DENPR, DELDATE, TNMTNO, PGMID, INSDATE, UPDDATE"

        ''' <summary>
        ''' mudtKey の伝票(連番は問わない)の数。伝票日付 0 は日付を問わない。エラーは -1。
        ''' </summary>
        Public Function FncIdotz_Check_SEQ() As Integer
            ' Counts distinct SEQ values: many lines of one registration count once, while
            ' separate registrations under the same key count separately. With intDDATE 0,
            ' vouchers of every date are added together.
            Dim strSQL As String = " SELECT COUNT(DISTINCT SEQ) AS CNT FROM IDOTZ WHERE " & fncKeyWhere(False) & C_DEL_FILTER
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                subKeyParameters(cmd, False)
                Return CInt(cmd.ExecuteScalar())
            Catch ex As Exception
                subLogERR(strSQL, ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' mudtKey の伝票の連番を mudtKey.intSEQ に入れる。無ければ False。
        ''' </summary>
        Public Function FncIdotz_SEQ_Get() As Boolean
            ' ExecuteScalar takes the first row, so when several registrations exist this picks
            ' the lowest SEQ. No row gives Nothing.
            Dim strSQL As String = " SELECT SEQ FROM IDOTZ WHERE " & fncKeyWhere(False) & C_DEL_FILTER & _
                                   " ORDER BY SEQ"
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                subKeyParameters(cmd, False)
                Dim objSEQ As Object = cmd.ExecuteScalar()
                If objSEQ Is Nothing OrElse IsDBNull(objSEQ) Then Return False
                mudtKey.intSEQ = CInt(objSEQ)
                Return True
            Catch ex As Exception
                subLogERR(strSQL, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' mudtKey (連番まで)の伝票の明細行を mudtM(1～) に読み、mintM_Read_Max に行数、
        ''' mudtKey に相手店舗と伝票日付を入れる。無ければ False。
        ''' </summary>
        Public Function FncIdotz_DATA_Get() As Boolean
            ' Loads only line rows (BGYO 0), ordered by GYO. Bundle rows are not read into mudtMB
            ' here.
            Dim strSQL As String = " SELECT " & C_COLUMNS & " FROM IDOTZ WHERE " & fncKeyWhere(True) & C_DEL_FILTER & _
                                   " AND BGYO = 0 ORDER BY GYO"
            Dim lstM As New List(Of Data_M)
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                subKeyParameters(cmd, True)
                Dim rdr As OracleDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    ' ATEN and DDATE are the same on every row of a voucher, so the first row
                    ' supplies them. This matters when intDDATE was 0, because later keyed calls
                    ' then use the real date.
                    If lstM.Count = 0 Then
                        mudtKey.intATEN = CInt(rdr("ATEN"))
                        mudtKey.intDDATE = CInt(rdr("DDATE"))
                    End If
                    lstM.Add(fncReadM(rdr, lstM.Count + 1))
                End While
                rdr.Close()
            Catch ex As Exception
                subLogERR(strSQL, ex)
                Return False
            End Try
            ' When nothing is found, mudtM and mintM_Read_Max are left as they were.
            If lstM.Count = 0 Then Return False

            mintM_Read_Max = lstM.Count
            ' ReDim to n gives indexes 0 to n, and CopyTo at 1 fills 1 to n. Example: 3 rows give
            ' mudtM(0..3) with data in 1 to 3.
            ReDim mudtM(mintM_Read_Max)
            lstM.CopyTo(mudtM, 1)
            Return True
        End Function

        ''' <summary>
        ''' 新しい連番で mudtKey の伝票を登録する(削除チェックの無い明細 1～mintM_udt_Max と
        ''' そのバラ 1～mintMB_udt_Max)。
        ''' </summary>
        Public Function FncIdotz_Insert_Syori() As Boolean
            ' SEQ is the company-wide maximum plus 1, not a per-key maximum. COALESCE makes the
            ' first voucher of a company SEQ 1. INSDATE and UPDDATE both receive the system date
            ' fetched by fncTransaction.
            Return fncTransaction(" SELECT COALESCE(MAX(SEQ), 0) + 1 AS SEQ FROM IDOTZ WHERE KAISYA = :KAISYA",
                Function(cmd)
                    cmd.Parameters.AddWithValue("KAISYA", mudtKey.intKAISYA)
                    ' ExecuteScalar runs the SELECT before subInsertLines replaces the command
                    ' text with the INSERT.
                    subInsertLines(cmd, CInt(cmd.ExecuteScalar()), mobjcommDB.mintSYSDATE)
                    Return True
                End Function)
        End Function

        ''' <summary>
        ''' mudtKey (連番まで)の伝票の行を、画面の明細とバラで置き換える(削除チェックの行は除く)。
        ''' </summary>
        Public Function FncIdotz_Update_Syori() As Boolean
            ' The earliest INSDATE of the current rows is read first, so the rewritten rows keep
            ' the original registration date while UPDDATE becomes today.
            Return fncTransaction(" SELECT MIN(INSDATE) AS INSDATE FROM IDOTZ WHERE " & fncKeyWhere(True) & C_DEL_FILTER,
                Function(cmd)
                    subKeyParameters(cmd, True)
                    Dim objINS As Object = cmd.ExecuteScalar()
                    ' Returning False makes fncTransaction roll back without changing anything.
                    If objINS Is Nothing OrElse IsDBNull(objINS) Then Return False      '伝票がない(削除済)

                    ' Delete and reinsert: lines removed on screen disappear, the remaining lines
                    ' are renumbered from 1, and SEQ is kept. The key parameters added above are
                    ' reused because the WHERE clause is the same.
                    cmd.CommandText = " DELETE FROM IDOTZ WHERE " & fncKeyWhere(True) & C_DEL_FILTER
                    cmd.ExecuteNonQuery()
                    subInsertLines(cmd, mudtKey.intSEQ, CInt(objINS))
                    Return True
                End Function)
        End Function

        ''' <summary>
        ''' mudtKey (連番まで)の伝票を削除済にする(DELDATE = システム日付)。
        ''' </summary>
        Public Function FncIdotz_Delete_Syori() As Boolean
            ' A soft delete: the rows stay, but their DELDATE leaves the set that C_DEL_FILTER
            ' lets through. The same :SYSDATE bind fills both DELDATE and UPDDATE.
            Return fncTransaction(" UPDATE IDOTZ SET DELDATE = :SYSDATE, UPDDATE = :SYSDATE, PGMID = :PGMID" &
                                  " WHERE " & fncKeyWhere(True) & C_DEL_FILTER,
                Function(cmd)
                    cmd.Parameters.AddWithValue("SYSDATE", mobjcommDB.mintSYSDATE)
                    cmd.Parameters.AddWithValue("PGMID", fncText(mstrPGMID))
                    subKeyParameters(cmd, True)
                    ' When no row matched, such as an already deleted voucher, the result is False
                    ' and the transaction is rolled back.
                    Return cmd.ExecuteNonQuery() > 0
                End Function)
        End Function

        ''' <summary>
        ''' strSQL の結果で dtb を入れ直し、行数を返す。エラーはログを出して -1。
        ''' </summary>
        Public Function FncSQL_DataTable_EXEC(ByVal strSQL As String, ByVal dtb As DataTable) As Integer
            Try
                ' Rows are cleared so repeated calls do not accumulate. The columns are kept, and
                ' Fill returns the number of rows added.
                dtb.Clear()
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                Dim dap As New OracleDataAdapter(cmd)
                Return dap.Fill(dtb)
            Catch ex As Exception
                subLogERR(strSQL, ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' 区分 intKUBN の印刷待ち(DENPR = 1)の伝票の DENPR を intNext(印刷済)にする。
        ''' mudtKey に連番が無ければ 端末 mintTNMTNO・店舗 mudtKey.intTENPO の印刷待ちの伝票すべて
        ''' (新規の印刷の対象)、連番があれば mudtKey の伝票だけ(変更・削除で表示中の伝票)。
        ''' </summary>
        Public Function FncIdotz_Update_DENPR(ByVal intKUBN As Integer, ByVal intNext As Integer) As Boolean
            ' Only rows waiting to print (DENPR 1) change. The company comes from mintKaisya and
            ' the kind from intKUBN, not from mudtKey.
            Dim strSQL As String = " UPDATE IDOTZ SET DENPR = :DENPR, UPDDATE = :SYSDATE, PGMID = :PGMID" & _
                                   " WHERE KAISYA = :KAISYA AND KUBN = :KUBN AND DENPR = 1" & C_DEL_FILTER & _
                                   " AND TENPO = :TENPO"
            If mudtKey.intSEQ = 0 Then
                strSQL &= " AND TNMTNO = :TNMTNO"
            Else
                ' DDATE is compared directly here, unlike fncKeyWhere, so an intDDATE of 0 matches
                ' only rows whose DDATE is 0.
                strSQL &= " AND S_DATE = :S_DATE AND DDATE = :DDATE AND DENP = :DENP AND SEQ = :SEQ"
            End If
            Return fncTransaction(strSQL,
                Function(cmd)
                    cmd.Parameters.AddWithValue("DENPR", intNext)
                    cmd.Parameters.AddWithValue("SYSDATE", mobjcommDB.mintSYSDATE)
                    cmd.Parameters.AddWithValue("PGMID", fncText(mstrPGMID))
                    cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
                    cmd.Parameters.AddWithValue("KUBN", intKUBN)
                    cmd.Parameters.AddWithValue("TENPO", mudtKey.intTENPO)
                    If mudtKey.intSEQ = 0 Then
                        cmd.Parameters.AddWithValue("TNMTNO", mintTNMTNO)
                    Else
                        cmd.Parameters.AddWithValue("S_DATE", mudtKey.intS_DATE)
                        cmd.Parameters.AddWithValue("DDATE", mudtKey.intDDATE)
                        cmd.Parameters.AddWithValue("DENP", mudtKey.intDENP)
                        cmd.Parameters.AddWithValue("SEQ", mudtKey.intSEQ)
                    End If
                    ' The row count is not checked, so a call that changes no rows still returns
                    ' True.
                    cmd.ExecuteNonQuery()
                    Return True
                End Function)
        End Function

        '------------------------------------------------------------------------------------------

        ''' <summary>
        ''' fncWork を 1 トランザクションで、strSQL で始まるコマンド(システム日付は取得済)で実行する。
        ''' True なら確定、False なら取消。エラーはその時の SQL をログに出して取消し、False。
        ''' </summary>
        Private Function fncTransaction(ByVal strSQL As String, ByVal fncWork As Func(Of OracleCommand, Boolean)) As Boolean
            ' The system date is refreshed before each transaction, so every SYSDATE, UPDDATE and
            ' INSDATE bound by the work comes from the same moment.
            mobjcommDB.pfcGetSysdate()
            Dim tran As OracleTransaction = mcnnMate.BeginTransaction()
            ' The work may change CommandText. The catch therefore logs the statement that failed
            ' rather than the opening SQL.
            Dim cmd As New OracleCommand(strSQL, mcnnMate, tran)
            Try
                If fncWork(cmd) Then
                    tran.Commit()
                    Return True
                End If
                tran.Rollback()
                Return False
            Catch ex As Exception
                tran.Rollback()
                subLogERR(cmd.CommandText, ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' 明細 1～mintM_udt_Max(削除チェック無し)を行№ 1 から、続けてその明細のバラ(intLine が同じ)を
        ''' BGYO = セットの行№で、cmd で書く。
        ''' </summary>
        Private Sub subInsertLines(ByVal cmd As OracleCommand, ByVal intSEQ As Integer, ByVal intINSDATE As Integer)
            ' Builds the bind list by removing spaces and turning each comma into ', :', then
            ' adding a leading ':'. Example: 'A, B' becomes 'A,B', then 'A, :B', then ':A, :B'.
            cmd.CommandText = " INSERT INTO IDOTZ (" & C_COLUMNS & ") VALUES (" & _
                              ":" & C_COLUMNS.Replace(" ", "").Replace(",", ", :") & ")"
            ' Counts only the lines actually written, so deleted lines leave no gaps. Rows 1, 2
            ' and 3 with row 2 deleted are written as GYO 1 and 2.
            Dim intGYO As Integer = 0
            ' Requires mudtM(1) to exist. Its memo is used even when that row is marked for
            ' deletion.
            Dim strMEMO As String = mudtM(1).strMEMO

            For intRow As Integer = 1 To mintM_udt_Max
                If mudtM(intRow).intchkDelete = 0 Then
                    intGYO += 1
                    subInsertLine(cmd, mudtM(intRow), intSEQ, intGYO, 0, mudtM(intRow).intDENPR, _
                                  If(intGYO = 1, strMEMO, " "), intINSDATE)
                    ' Each bundle row matching by intLine is written right after its set line,
                    ' with the same GYO. The bundle row's own intchkDelete is not checked.
                    For intB As Integer = 1 To mintMB_udt_Max
                        If mudtMB(intB).intLine = mudtM(intRow).intLine Then
                            subInsertLine(cmd, mudtMB(intB), intSEQ, intGYO, mudtMB(intB).intBGYO, mudtM(intRow).intDENPR, _
                                          " ", intINSDATE)
                        End If
                    Next
                End If
            Next
        End Sub

        Private Sub subInsertLine(ByVal cmd As OracleCommand, ByVal udtM As Data_M, ByVal intSEQ As Integer, _
                                  ByVal intGYO As Integer, ByVal intBGYO As Integer, ByVal intDENPR As Integer, _
                                  ByVal strMEMO As String, ByVal intINSDATE As Integer)
            With cmd.Parameters
                ' The command is reused across statements, so the old parameters are cleared and
                ' all columns are bound fresh for each row.
                .Clear()
                .AddWithValue("KAISYA", mudtKey.intKAISYA)
                .AddWithValue("S_DATE", mudtKey.intS_DATE)
                .AddWithValue("TENPO", mudtKey.intTENPO)
                .AddWithValue("KUBN", mudtKey.intKUBN)
                .AddWithValue("ATEN", mudtKey.intATEN)
                .AddWithValue("DDATE", mudtKey.intDDATE)
                .AddWithValue("DENP", mudtKey.intDENP)
                .AddWithValue("SEQ", intSEQ)
                .AddWithValue("GYO", intGYO)
                .AddWithValue("BGYO", intBGYO)
                ' TANTO and TNMTNO come from the class fields, not from the row, so every row gets
                ' the current operator and terminal.
                .AddWithValue("TANTO", mlngTANTO)
                .AddWithValue("JAN", udtM.lngJAN)
                .AddWithValue("BUMON", udtM.intBUMON)
                .AddWithValue("ABUMON", udtM.intABUMON)
                .AddWithValue("SIIRE", udtM.intSIIRE)
                .AddWithValue("MAKER", udtM.intMAKER)
                .AddWithValue("MKUBN", udtM.intMKUBN)
                .AddWithValue("ITAK", udtM.intITAK)
                .AddWithValue("TAXKUBN", udtM.intTAXKUBN)
                .AddWithValue("KOSU", udtM.decKOSU)
                .AddWithValue("DKIN", udtM.decDKIN)
                .AddWithValue("DKINS", udtM.decDKINS)
                .AddWithValue("UKIN", udtM.decUKIN)
                .AddWithValue("UKINS", udtM.decUKINS)
                .AddWithValue("DKEI", udtM.decDKEI)
                .AddWithValue("DKEIS", udtM.decDKEIS)
                .AddWithValue("UKEI", udtM.decUKEI)
                .AddWithValue("UKEIS", udtM.decUKEIS)
                .AddWithValue("FRKUBN", udtM.intFRKUBN)
                .AddWithValue("SKUBN", udtM.intSKUBN)
                .AddWithValue("ZKOSIN", udtM.intZKOSIN)
                .AddWithValue("NDATE", udtM.intNDATE)
                .AddWithValue("ERR", udtM.intERR)
                .AddWithValue("JAN_OUT_FLAG", udtM.intJAN_Out_Flag)
                .AddWithValue("JAN_IN_FLAG", udtM.intJAN_In_Flag)
                .AddWithValue("NAME", fncText(udtM.strNAME))
                .AddWithValue("MEMO", fncText(strMEMO))
                .AddWithValue("DENPR", intDENPR)
                ' DELDATE 0 marks the row as live, so it passes C_DEL_FILTER.
                .AddWithValue("DELDATE", 0)
                .AddWithValue("TNMTNO", mintTNMTNO)
                .AddWithValue("PGMID", fncText(mstrPGMID))
                ' INSDATE is either today, on insert, or the original date, on update. UPDDATE is
                ' always today.
                .AddWithValue("INSDATE", intINSDATE)
                .AddWithValue("UPDDATE", mobjcommDB.mintSYSDATE)
            End With
            cmd.ExecuteNonQuery()
        End Sub

        ''' <summary>
        ''' CInt, CDec, CLng and CStr throw on NULL columns. fncText keeps NAME and MEMO non-empty
        ''' on write, and TrimEnd here turns the stored single space back into ''.
        ''' </summary>
        Private Function fncReadM(ByVal rdr As OracleDataReader, ByVal intLine As Integer) As Data_M
            Dim udtM As New Data_M
            With udtM
                .intLine = intLine
                .intGYO = CInt(rdr("GYO"))
                .intBGYO = CInt(rdr("BGYO"))
                .lngTANTO = CLng(rdr("TANTO"))
                .lngJAN = CLng(rdr("JAN"))
                .intBUMON = CInt(rdr("BUMON"))
                .intABUMON = CInt(rdr("ABUMON"))
                .intSIIRE = CInt(rdr("SIIRE"))
                .intMAKER = CInt(rdr("MAKER"))
                .intMKUBN = CInt(rdr("MKUBN"))
                .intITAK = CInt(rdr("ITAK"))
                .intTAXKUBN = CInt(rdr("TAXKUBN"))
                .decKOSU = CDec(rdr("KOSU"))
                .decDKIN = CDec(rdr("DKIN"))
                .decDKINS = CDec(rdr("DKINS"))
                .decUKIN = CDec(rdr("UKIN"))
                .decUKINS = CDec(rdr("UKINS"))
                .decDKEI = CDec(rdr("DKEI"))
                .decDKEIS = CDec(rdr("DKEIS"))
                .decUKEI = CDec(rdr("UKEI"))
                .decUKEIS = CDec(rdr("UKEIS"))
                .intFRKUBN = CInt(rdr("FRKUBN"))
                .intSKUBN = CInt(rdr("SKUBN"))
                .intZKOSIN = CInt(rdr("ZKOSIN"))
                .intNDATE = CInt(rdr("NDATE"))
                .intERR = CInt(rdr("ERR"))
                .intJAN_Out_Flag = CInt(rdr("JAN_OUT_FLAG"))
                .intJAN_In_Flag = CInt(rdr("JAN_IN_FLAG"))
                .strNAME = CStr(rdr("NAME")).TrimEnd
                .strMEMO = CStr(rdr("MEMO")).TrimEnd
                ' These fields have no IDOTZ column and are set to one space.
                .strHINBAN = " "
                .strCOLONAME = " "
                .strSIZENAME = " "
                .intDENPR = CInt(rdr("DENPR"))
                .intchkDelete = 0
            End With
            Return udtM
        End Function

        '伝票キーの条件(blnSEQ:連番も)。伝票日付 0 は日付を問わない
        Private Function fncKeyWhere(ByVal blnSEQ As Boolean) As String
            ' ATEN is not part of the condition. The DDATE and SEQ parts are added conditionally.
            Dim strWhere As String = "KAISYA = :KAISYA AND S_DATE = :S_DATE AND TENPO = :TENPO AND KUBN = :KUBN AND DENP = :DENP"
            If mudtKey.intDDATE <> 0 Then strWhere &= " AND DDATE = :DDATE"
            If blnSEQ Then strWhere &= " AND SEQ = :SEQ"
            Return strWhere
        End Function

        Private Sub subKeyParameters(ByVal cmd As OracleCommand, ByVal blnSEQ As Boolean)
            With cmd.Parameters
                .AddWithValue("KAISYA", mudtKey.intKAISYA)
                .AddWithValue("S_DATE", mudtKey.intS_DATE)
                .AddWithValue("TENPO", mudtKey.intTENPO)
                .AddWithValue("KUBN", mudtKey.intKUBN)
                .AddWithValue("DENP", mudtKey.intDENP)
                ' The binds mirror fncKeyWhere under the same conditions, so the SQL text and the
                ' parameter list stay in step.
                If mudtKey.intDDATE <> 0 Then .AddWithValue("DDATE", mudtKey.intDDATE)
                If blnSEQ Then .AddWithValue("SEQ", mudtKey.intSEQ)
            End With
        End Sub

        '空の文字列は空白1文字で書く(Oracle では空文字は NULL)
        Private Function fncText(ByVal strText As String) As String
            ' Nothing and '' both become a single space.
            If String.IsNullOrEmpty(strText) Then Return " "
            Return strText
        End Function

        Private Sub subLogERR(ByVal strSQL As String, ByVal ex As Exception)
            ' When mobjcommDB is not set, the error is not logged, but the caller still receives
            ' -1 or False.
            If mobjcommDB IsNot Nothing Then mobjcommDB.psbログ出力ERR(mstrPGMID, strSQL, ex)
        End Sub

    End Class

End Namespace

Imports System.Data.OracleClient

Namespace clsCommDB

    ''' <summary>
    ''' マスタクラスの共通の読込。引数は名前と値を交互に(例 "KAISYA", 1, "CD", 2)。
    ''' </summary>
    Friend Module modMasterRead

        '概要：strSQL の結果で dtb を入れ直す(値は dtb の列の型になる)。エラーはログを出して False
        Friend Function fncFill(ByVal cnn As OracleConnection, ByVal objCommDB As mclsCommDB, ByVal strPGMID As String, _
                                ByVal strSQL As String, ByVal dtb As DataTable, ByVal ParamArray objParams() As Object) As Boolean
            Try
                Dim cmd As New OracleCommand(strSQL, cnn)
                ' Parameters arrive as name/value pairs, and the loop stops at Length - 2, so a
                ' trailing name with no value is ignored and an empty array adds nothing; for
                ' example ("KAISYA", 1, "CD", 2) visits intI 0 and 2.
                For intI As Integer = 0 To objParams.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(objParams(intI)), objParams(intI + 1))
                Next
                ' Clearing first leaves the table holding only this query's rows.
                dtb.Clear()
                Dim da As New OracleDataAdapter(cmd)
                da.Fill(dtb)
                Return True
            Catch ex As Exception
                ' A failure is logged only when objCommDB is given, and the caller sees just
                ' False.
                If objCommDB IsNot Nothing Then objCommDB.psbログ出力ERR(strPGMID, strSQL, ex)
                Return False
            End Try
        End Function

        '概要：strSQL の結果の最初の行。行が無い時とエラーの時(ログを出す)は Nothing
        Friend Function fncRow_Get(ByVal cnn As OracleConnection, ByVal objCommDB As mclsCommDB, ByVal strPGMID As String, _
                                   ByVal strSQL As String, ByVal ParamArray objParams() As Object) As DataRow
            Dim dtb As New DataTable
            ' objParams is handed on as the array itself, so the pairs reach fncFill unchanged; a
            ' failed query and an empty result both give Nothing.
            If Not fncFill(cnn, objCommDB, strPGMID, strSQL, dtb, objParams) OrElse dtb.Rows.Count = 0 Then Return Nothing
            Return dtb.Rows(0)
        End Function

    End Module

End Namespace

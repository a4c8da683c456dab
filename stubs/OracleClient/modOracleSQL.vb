' Stand-in for the Oracle server and client (System.Data.OracleClient): turns the Oracle forms that the
' program's SQL uses into PostgreSQL, once per command: NVL, DECODE, old-style outer joins (+) and
' :NAME binds. A small translator for these forms only, not a SQL parser.
Imports System.Text.RegularExpressions

Namespace System.Data.OracleClient

    Friend Module modOracleSQL
        Private Const C_PLUS As String = "\(\s*\+\s*\)"
        Private Const C_AND As String = "\bAND\b"

        Friend Function fncToPostgreSQL(ByVal strSQL As String) As String
            strSQL = fncFunctions(strSQL)
            If Regex.IsMatch(fncMask(strSQL, False), C_PLUS) Then strSQL = fncOuterJoin(strSQL)
            Return fncBinds(strSQL)
        End Function

        ''' <summary>
        ''' NVL(a, b) becomes COALESCE(a, b); DECODE(x, a1, b1, ..., c) becomes a CASE. The rightmost
        ''' call goes first, so calls nested in arguments are done before their outer call.
        ''' </summary>
        Private Function fncFunctions(ByVal strSQL As String) As String
            Do
                Dim mts As MatchCollection = Regex.Matches(fncMask(strSQL, False), "\b(NVL|DECODE)\s*\(", RegexOptions.IgnoreCase)
                If mts.Count = 0 Then Return strSQL
                Dim mt As Match = mts(mts.Count - 1)
                Dim intOpen As Integer = mt.Index + mt.Length - 1
                Dim intClose As Integer = fncCloseParen(strSQL, intOpen)
                Dim strArgs As List(Of String) = fncSplit(strSQL.Substring(intOpen + 1, intClose - intOpen - 1), ",")
                Dim strNew As String
                If mt.Groups(1).Value.ToUpperInvariant = "NVL" Then
                    ' Oracle turns b into a's type. A whole number written as an untyped literal '0' is
                    ' read by PostgreSQL as a's type: NVL(B.NM, 0) gives '0', NVL(A.JAN, 0) gives 0.
                    Dim strB As String = strArgs(1).Trim
                    If Regex.IsMatch(strB, "^-?\d+$") Then strB = "'" & strB & "'"
                    strNew = "COALESCE(" & strArgs(0).Trim & ", " & strB & ")"
                Else
                    ' Like DECODE, a null x matches a null search value.
                    strNew = "CASE"
                    For intI As Integer = 1 To strArgs.Count - 2 Step 2
                        strNew &= " WHEN " & strArgs(0).Trim & " IS NOT DISTINCT FROM " & strArgs(intI).Trim & " THEN " & strArgs(intI + 1).Trim
                    Next
                    If strArgs.Count Mod 2 = 0 Then strNew &= " ELSE " & strArgs(strArgs.Count - 1).Trim
                    strNew &= " END"
                End If
                strSQL = strSQL.Substring(0, mt.Index) & strNew & strSQL.Substring(intClose + 1)
            Loop
        End Function

        ''' <summary>
        ''' "FROM T1 A, T2 B WHERE c1 AND A.X = B.Y(+) AND 0 = B.Z(+)": every condition marked (+) on an
        ''' alias moves into the ON of a LEFT JOIN of that alias, in FROM order after the other tables:
        ''' "FROM T1 A LEFT JOIN T2 B ON A.X = B.Y AND 0 = B.Z WHERE c1".
        ''' </summary>
        Private Function fncOuterJoin(ByVal strSQL As String) As String
            Dim strMask As String = fncMask(strSQL, True)
            Dim intFrom As Integer = Regex.Match(strMask, "\bFROM\b", RegexOptions.IgnoreCase).Index + 4
            Dim intWhere As Integer = Regex.Match(strMask, "\bWHERE\b", RegexOptions.IgnoreCase).Index
            Dim mtEnd As Match = Regex.Match(strMask.Substring(intWhere), "\b(GROUP\s+BY|ORDER\s+BY|HAVING|FOR\s+UPDATE)\b", RegexOptions.IgnoreCase)
            Dim intEnd As Integer = If(mtEnd.Success, intWhere + mtEnd.Index, strSQL.Length)

            Dim dicOn As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim lstWhere As New List(Of String)
            For Each strCond As String In fncSplit(strSQL.Substring(intWhere + 5, intEnd - intWhere - 5), C_AND)
                Dim mt As Match = Regex.Match(strCond, "(\w+)\s*\.\s*\w+\s*" & C_PLUS)
                If mt.Success Then
                    If Not dicOn.ContainsKey(mt.Groups(1).Value) Then dicOn.Add(mt.Groups(1).Value, New List(Of String))
                    dicOn(mt.Groups(1).Value).Add(Regex.Replace(strCond, C_PLUS, "").Trim)
                Else
                    lstWhere.Add(strCond.Trim)
                End If
            Next

            Dim lstInner As New List(Of String)
            Dim strJoins As String = ""
            For Each strTable As String In fncSplit(strSQL.Substring(intFrom, intWhere - intFrom), ",")
                strTable = strTable.Trim
                Dim strAlias As String = Regex.Match(strTable, "\w+$").Value
                If dicOn.ContainsKey(strAlias) Then
                    strJoins &= " LEFT JOIN " & strTable & " ON " & String.Join(" AND ", dicOn(strAlias))
                Else
                    lstInner.Add(strTable)
                End If
            Next
            Return strSQL.Substring(0, intFrom) & " " & String.Join(" CROSS JOIN ", lstInner) & strJoins &
                   If(lstWhere.Count > 0, " WHERE " & String.Join(" AND ", lstWhere), "") & " " & strSQL.Substring(intEnd)
        End Function

        ' :NAME becomes Npgsql's @NAME (not inside quotes, not a :: cast).
        Private Function fncBinds(ByVal strSQL As String) As String
            Dim chrSQL() As Char = strSQL.ToCharArray
            For Each mt As Match In Regex.Matches(fncMask(strSQL, False), "(?<!:):(?=[^\W\d])")
                chrSQL(mt.Index) = "@"c
            Next
            Return New String(chrSQL)
        End Function

        ''' <summary>
        ''' The SQL with quoted text blanked out and, with blnParen, everything inside brackets too (the
        ''' outermost brackets stay), so that words and commas are found at the top level only.
        ''' </summary>
        Private Function fncMask(ByVal strSQL As String, ByVal blnParen As Boolean) As String
            Dim chrSQL() As Char = strSQL.ToCharArray
            Dim chrQuote As Char = Nothing
            Dim intDepth As Integer = 0
            For intI As Integer = 0 To chrSQL.Length - 1
                Dim chr As Char = chrSQL(intI)
                If chrQuote <> Nothing Then
                    If chr = chrQuote Then chrQuote = Nothing Else chrSQL(intI) = " "c
                ElseIf chr = "'"c OrElse chr = """"c Then
                    chrQuote = chr
                ElseIf blnParen AndAlso chr = "("c Then
                    intDepth += 1
                    If intDepth > 1 Then chrSQL(intI) = " "c
                ElseIf blnParen AndAlso chr = ")"c Then
                    intDepth -= 1
                    If intDepth > 0 Then chrSQL(intI) = " "c
                ElseIf intDepth > 0 Then
                    chrSQL(intI) = " "c
                End If
            Next
            Return New String(chrSQL)
        End Function

        ' The index of the bracket closing the one at intOpen.
        Private Function fncCloseParen(ByVal strSQL As String, ByVal intOpen As Integer) As Integer
            Dim strMask As String = fncMask(strSQL, False)
            Dim intDepth As Integer = 0
            For intI As Integer = intOpen To strMask.Length - 1
                If strMask(intI) = "("c Then intDepth += 1
                If strMask(intI) = ")"c Then intDepth -= 1
                If intDepth = 0 Then Return intI
            Next
            Throw New ArgumentException("Unbalanced brackets: " & strSQL)
        End Function

        ''' <summary>
        ''' Splits at the top-level matches of strPattern. Split at AND, a BETWEEN keeps its own AND.
        ''' </summary>
        Private Function fncSplit(ByVal strText As String, ByVal strPattern As String) As List(Of String)
            Dim lstParts As New List(Of String)
            Dim strMask As String = fncMask(strText, True)
            Dim intStart As Integer = 0
            Dim blnBetween As Boolean = False
            For Each mt As Match In Regex.Matches(strMask, strPattern, RegexOptions.IgnoreCase)
                Dim blnHere As Boolean = strPattern = C_AND AndAlso Regex.IsMatch(strMask.Substring(intStart, mt.Index - intStart), "\bBETWEEN\b", RegexOptions.IgnoreCase)
                If blnHere AndAlso Not blnBetween Then
                    blnBetween = True
                    Continue For
                End If
                blnBetween = False
                lstParts.Add(strText.Substring(intStart, mt.Index - intStart))
                intStart = mt.Index + mt.Length
            Next
            lstParts.Add(strText.Substring(intStart))
            Return lstParts
        End Function
    End Module

End Namespace

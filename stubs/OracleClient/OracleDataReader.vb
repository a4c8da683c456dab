' Stand-in for the Oracle server and client (System.Data.OracleClient): the rows of a query, as Oracle
' gives them: column names in upper case, every number as Decimal (Oracle NUMBER).
Imports Npgsql

Namespace System.Data.OracleClient

    Public Class OracleDataReader
        Implements IDisposable
        ' The rows read; column names made unique (a second CD becomes CD1), the real names in mstrNames.
        Friend mdtbRows As DataTable
        Private mstrNames() As String
        Private mintRow As Integer = -1

        Friend Sub New(ByVal dtb As DataTable)
            mdtbRows = dtb
            mstrNames = CType(dtb.ExtendedProperties("NAMES"), String())
        End Sub

        Friend Shared Function fncLoad(ByVal rd As NpgsqlDataReader) As DataTable
            Dim dtb As New DataTable
            Dim strNames(rd.FieldCount - 1) As String
            For intI As Integer = 0 To rd.FieldCount - 1
                ' Every name is upper-cased, a quoted mixed-case alias too, which Oracle returns
                ' as written.
                strNames(intI) = rd.GetName(intI).ToUpperInvariant
                Dim strUnique As String = strNames(intI)
                Dim intN As Integer = 0
                While dtb.Columns.Contains(strUnique)
                    intN += 1
                    strUnique = strNames(intI) & intN.ToString
                End While
                Dim typ As Type = rd.GetFieldType(intI)
                If fncIsNumber(typ) Then typ = GetType(Decimal)
                dtb.Columns.Add(strUnique, typ)
            Next
            dtb.ExtendedProperties("NAMES") = strNames
            Dim objValues(rd.FieldCount - 1) As Object
            While rd.Read()
                rd.GetValues(objValues)
                For intI As Integer = 0 To objValues.Length - 1
                    If objValues(intI) IsNot DBNull.Value AndAlso fncIsNumber(objValues(intI).GetType) Then
                        objValues(intI) = fncNumber(objValues(intI))
                    End If
                Next
                dtb.Rows.Add(objValues)
            End While
            Return dtb
        End Function

        Private Shared Function fncIsNumber(ByVal typ As Type) As Boolean
            Return typ Is GetType(Short) OrElse typ Is GetType(Integer) OrElse typ Is GetType(Long) OrElse
                   typ Is GetType(Decimal) OrElse typ Is GetType(Single) OrElse typ Is GetType(Double)
        End Function

        ' Oracle keeps no trailing zeros: numeric(12,2) 120.00 comes back as 120.
        Private Shared Function fncNumber(ByVal value As Object) As Decimal
            Return Convert.ToDecimal(value) / 1.0000000000000000000000000000D
        End Function

        Public Function Read() As Boolean
            If mintRow < mdtbRows.Rows.Count Then mintRow += 1
            Return mintRow < mdtbRows.Rows.Count
        End Function

        Public Function GetName(ByVal intI As Integer) As String
            Return mstrNames(intI)
        End Function

        Default Public ReadOnly Property Item(ByVal intI As Integer) As Object
            Get
                Return mdtbRows.Rows(mintRow)(intI)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Dim intI As Integer = Array.FindIndex(mstrNames, Function(s) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
                If intI < 0 Then Throw New IndexOutOfRangeException(strName)
                Return Item(intI)
            End Get
        End Property

        Public Function IsDBNull(ByVal intI As Integer) As Boolean
            Return Item(intI) Is DBNull.Value
        End Function

        Public Sub Close()
            ' Close only moves past the last row, so a later Read returns False rather than
            ' throwing as a closed ADO.NET reader does, and Item then fails on the row index.
            mintRow = mdtbRows.Rows.Count
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace

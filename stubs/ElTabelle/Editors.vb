' Stand-in for the GrapeCity ElTabelle MultiRowSheet grid, built on DataGridView: the number editor
' that a template cell can carry.
Namespace GrapeCity.Win.ElTabelle.Editors

    ''' <summary>Number editor of a cell: Format gives the decimals allowed while editing,
    ''' DisplayFormat the shown text. SpinOnKeys is kept; the arrows always move the cursor.</summary>
    Public Class NumberEditor
        Public SpinOnKeys As Boolean
        Public Format As NumberFormat
        Public DisplayFormat As NumberFormat
    End Class

    ''' <summary>A .NET number pattern such as "###,###,##0.00". The six texts after it (prefixes,
    ''' suffixes, sign) are taken but not used: the pattern's own minus sign is shown.</summary>
    Public Class NumberFormat
        Private mstrPattern As String
        Public Sub New(ByVal strPattern As String, ByVal strPosPrefix As String, ByVal strPosSuffix As String, _
                       ByVal strNegPrefix As String, ByVal strNegSuffix As String, ByVal strZeroPrefix As String, _
                       ByVal strZeroSuffix As String)
            mstrPattern = strPattern
        End Sub
        Public ReadOnly Property Pattern() As String
            Get
                Return mstrPattern
            End Get
        End Property
        ''' <summary>Digits after the decimal point in the pattern.</summary>
        Friend ReadOnly Property Decimals() As Integer
            Get
                Dim intP As Integer = mstrPattern.IndexOf("."c)
                If intP < 0 Then Return 0
                Return mstrPattern.Length - intP - 1
            End Get
        End Property
    End Class

End Namespace

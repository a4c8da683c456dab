' Builds and caches code-to-name tables for stores, persons in charge and departments, binds them
' to combo boxes and looks names up by code. On its first call each loader creates its table with
' a CD primary key and an NM column. Later calls reuse that same table, which the matching helper
' fills for the current company. A table is sorted by name when its display-order setting is 1,
' and it is shared with the slip-retrieval object. fncGetNM_MyTable depends on that CD primary key
' for Rows.Find.
Option Explicit On

Imports Microsoft.VisualBasic

Module modMyMF_IndexGet
    Public gdtbTENPO As DataTable
    Public gdtbSIIRE As DataTable
    Public gdtbTANTO As DataTable
    Public gdtbBUMON As DataTable
    ''' <summary>
    ''' Returned by fncGetNM_MyTable when a table exists but holds no row for the code.
    ''' </summary>
    Public Const C_NM_NG As String = "未登録"

    Public Sub subMF_Index_Get_Tenpo(Optional ByRef ctrl As ComboBox = Nothing)
        Dim arPrimary(0) As DataColumn

        With gdtbTENPO
            ' The table is created only once, so later calls refill the same object that bound
            ' combo boxes and mobjDENP_Get already hold.
            If IsNothing(gdtbTENPO) Then
                gdtbTENPO = New DataTable
                arPrimary(0) = gdtbTENPO.Columns.Add("CD", GetType(Integer))
                gdtbTENPO.PrimaryKey = arPrimary
                gdtbTENPO.Columns.Add("NM", Type.GetType("System.String"))
            End If

            With gobjTenpo
                .mintKAISYA = gintIni会社
                .fncSQL_DataTable_Index_Get(gdtbTENPO)     'Ver3.02 追加
            End With
        End With

        '2014/04/09 項目表示順序
        If gintDispSort_03 = 1 Then Call SubCboBox_Sort(gdtbTENPO)
        '印刷用伝票取出クラス(mFrmDENP_GET)
        mobjDENP_Get.gdtbTENPO = gdtbTENPO


        ' Binding is skipped when no combo box is passed, so the table can be refreshed without
        ' touching any control.
        If IsNothing(ctrl) = False Then
            With ctrl
                .DataSource = gdtbTENPO
                .DisplayMember = "NM"
            End With
        End If
    End Sub

    Public Sub subMF_Index_Get_Siire(Optional ByRef ctrl As ComboBox = Nothing)
    End Sub

    Public Sub subMF_Index_Get_Tanto(Optional ByRef ctrl As ComboBox = Nothing)
        Dim arPrimary(0) As DataColumn

        With gdtbTANTO
            If IsNothing(gdtbTANTO) Then
                gdtbTANTO = New DataTable
                ' Person codes use an Int64 key, matching the Long type of glngIni担当者.
                arPrimary(0) = gdtbTANTO.Columns.Add("CD", Type.GetType("System.Int64"))
                gdtbTANTO.PrimaryKey = arPrimary
                gdtbTANTO.Columns.Add("NM", Type.GetType("System.String"))
            End If

            With gobjTanto
                .mintKAISYA = gintIni会社
                .fncSQL_DataTable_Index_Get(gdtbTANTO)     'Ver3.02 追加
            End With
        End With
        '2014/04/09 項目表示順序
        If gintDispSort_14 = 1 Then Call SubCboBox_Sort(gdtbTANTO)
        '印刷用伝票取出クラス(mFrmDENP_GET)
        mobjDENP_Get.gdtbTANTO = gdtbTANTO

        If IsNothing(ctrl) = False Then
            With ctrl
                .DataSource = gdtbTANTO
                .DisplayMember = "NM"
            End With
        End If
    End Sub

    Public Sub subMF_Index_Get_Bumon(Optional ByRef ctrl As ComboBox = Nothing)
        Dim arPrimary(0) As DataColumn

        With gdtbBUMON
            If IsNothing(gdtbBUMON) Then
                gdtbBUMON = New DataTable
                arPrimary(0) = gdtbBUMON.Columns.Add("CD", GetType(Integer))
                gdtbBUMON.PrimaryKey = arPrimary
                gdtbBUMON.Columns.Add("NM", Type.GetType("System.String"))
            End If

            With gobjBumon
                .mintKaisya = gintIni会社
                .fncSQL_DataTable_Index_Get(gdtbBUMON)     'Ver3.02 追加
            End With
        End With
        '2014/04/09 項目表示順序
        If gintDispSort_05 = 1 Then Call SubCboBox_Sort(gdtbBUMON)
        '印刷用伝票取出クラス(mFrmDENP_GET)
        mobjDENP_Get.gdtbBUMON = gdtbBUMON


        If IsNothing(ctrl) = False Then
            With ctrl
                .DataSource = gdtbBUMON
                .DisplayMember = "NM"
            End With
        End If
    End Sub

    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        Dim objKey(0) As Object
        Dim dtr As DataRow
        ' A missing table gives an empty string, while a missing code gives 未登録; for example,
        ' looking up code 5 in a store table without that code returns 未登録.
        Dim strNM As String = C_NM_NG

        ' データなし:テーブル未定義
        If IsNothing(dtb) = True Then Return ""

        objKey(0) = objCD
        ' Rows.Find searches by the primary key, which each loader sets on CD.
        dtr = dtb.Rows.Find(objKey)
        If IsNothing(dtr) = False Then
            strNM = dtr.Item("NM").ToString
        End If

        Return strNM
    End Function

    ''' <summary>
    ''' The rows are put back into the same table in NM order, so a combo box already bound to it
    ''' keeps its items.
    ''' </summary>
    Private Sub SubCboBox_Sort(ByRef dtbtable As DataTable)
        Dim dtvtable As DataView
        Dim dtwtable As DataTable
        Dim dtrowin As DataRowView
        Dim strSort As String

        strSort = " NM "

        ' Clone copies the columns and primary key but no rows, giving an empty table with the
        ' same layout to collect the sorted rows.
        dtvtable = dtbtable.DefaultView
        dtwtable = dtbtable.Clone

        ' The NM sort stays set on the table's DefaultView after this method returns.
        dtvtable.Sort = strSort
        For Each dtrowin In dtvtable
            dtwtable.ImportRow(dtrowin.Row)
        Next

        ' Because the table is emptied first, Merge adds every sorted row back with no primary-key
        ' clashes, in NM order.
        dtbtable.Clear()
        dtbtable.Merge(dtwtable)
    End Sub

End Module

''' <summary>
''' Fixed message texts for records that are not registered and for an invalid tax category.
''' </summary>
Module modMessage

    Public gstrMsg担当者未登録 As String = "担当者 未登録"
    Public gstrMsg店舗未登録 As String = "店舗 未登録"
    Public gstrMsg商品未登録 As String = "商品 未登録"
    Public gstrMsg部門未登録 As String = "部門 未登録"
    Public gstrMsg部門扱い As String = "部門扱い"
    Public gstrMsg客層未登録 As String = "客層 未登録"
    Public gstrMsg税区分不正 As String = "税区分 不正"

End Module

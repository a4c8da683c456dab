' Partial Windows Forms class that declares the form's controls, integer result codes, per-form
' state fields and the disposal of its component container. The controls are WithEvents fields, so
' any Handles clause on one stays bound even when the field is assigned a new control; until a
' control is assigned, its field holds Nothing. Dispose releases the container first and then
' hands off to the base Form, which tears down the window and its child controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel

    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblOutTenpoCD As System.Windows.Forms.Label
    Friend WithEvents lblOutTenpoNM As System.Windows.Forms.Label
    Friend WithEvents lblTantoCD As System.Windows.Forms.Label
    Friend WithEvents lblTantoNM As System.Windows.Forms.Label
    Friend WithEvents lblDDate As System.Windows.Forms.Label
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents lblBiko As System.Windows.Forms.Label
    Friend WithEvents txtBiko As NnsTextBox.NnsTextBox
    Friend WithEvents lblDenp As System.Windows.Forms.Label
    Friend WithEvents txtSDate As NnsTextBox.NnsTextBox
    Friend WithEvents txtDenp As NnsTextBox.NnsTextBox
    Friend WithEvents txtDDate As NnsTextBox.NnsTextBox
    Friend WithEvents txtOutTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents txtTanto As NnsTextBox.NnsTextBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Friend WithEvents lblKOSU As System.Windows.Forms.Label
    Friend WithEvents lblDKEI As System.Windows.Forms.Label
    Friend WithEvents lblUKEI As System.Windows.Forms.Label
    Friend WithEvents pnlTAIL As System.Windows.Forms.Panel
    Friend WithEvents lblTkosu As System.Windows.Forms.Label
    Friend WithEvents lblTUkei As System.Windows.Forms.Label
    Friend WithEvents lblTDkei As System.Windows.Forms.Label
    Friend WithEvents cboOutTenpo As System.Windows.Forms.ComboBox
    Friend WithEvents cboTanto As System.Windows.Forms.ComboBox
    Friend WithEvents cboInTenpo As System.Windows.Forms.ComboBox
    Friend WithEvents txtInTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents lblInTenpoNM As System.Windows.Forms.Label
    Friend WithEvents lblInTenpoCD As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblPrnTitle As System.Windows.Forms.Label
    ''' <summary>
    ''' Multi-row grid control from the GrapeCity ElTabelle library; as a WithEvents field it can
    ''' raise events to handlers in the same way as the standard controls above.
    ''' </summary>
    Friend WithEvents mrsMEISAI As GrapeCity.Win.ElTabelle.MultiRowSheet

#Region " Declarations "
#Region " Constants "

    Private Const C_FILE_MyXML As String = "\INI\MT0401_移動入力.xml"       'このフォーム定義ファイル

    ''' <summary>
    ''' Each value is distinct, so one integer can identify exactly one choice; the numbering skips
    ''' 2, 4, 10, 14 and 16.
    ''' </summary>
    Private Const F終了 As Integer = 1          '検索選択時の戻り
    Private Const F中止 As Integer = 3
    Private Const Fフリー As Integer = 5
    Private Const F新規 As Integer = 6
    Private Const F変更 As Integer = 7
    Private Const F削除 As Integer = 8
    Private Const F印刷 As Integer = 9
    Private Const F検索 As Integer = 11
    Private Const F実行 As Integer = 12
    Private Const F担当 As Integer = 13
    Private Const F印刷ｸﾘｱ As Integer = 15
    Private Const F設定 As Integer = 17

#End Region
#Region " Variables and Objects "

    Private mblnChk_Cancel As Boolean       '中止チェック用(一覧表)

    Private mblnERR_On As Boolean           'ｴﾗｰﾁｪｯｸﾌﾗｸﾞ(一覧表)

    Private blnFlgUpKey As Boolean          'Previewで上キーを押されたのかのフラグ

    Private mXml画面定義 As XmlData      'XML定義ﾃﾞｰﾀ部

    ''' <summary>
    ''' Holds a System.Data.ConnectionState value, such as Open or Closed.
    ''' </summary>
    Private mIniCnnState As ConnectionState

    'ＡＳＰモード時のフラグ

    Private mblnFlagTenpoOutMouse As Boolean    'マウスイベントを拡張するため

    Private mintMouseX As Integer
    Private mintPosX1_mrsJAN As Integer
    Private mintPosX2_mrsJAN As Integer

    Private mintPosX1_mrsBUMON As Integer
    Private mintPosX2_mrsBUMON As Integer

#End Region

#End Region

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components is never dereferenced when it is Nothing. When
        ' disposing is False, managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not the container existed, so the base Form always gets its own cleanup
        ' call.
        MyBase.Dispose(disposing)
    End Sub

End Class

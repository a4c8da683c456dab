Imports System.Data.OracleClient
Imports GrapeCity.Win.MultiRow

Partial Public Class frmMT0401
    Inherits System.Windows.Forms.Form

    '========================================================================================
    '   モジュール変数：共通（フォームモジュール）
    '========================================================================================
    Private mblnFkeyUse(C_MAX_Fkey) As Boolean          'Fキー使用可／不可フラグ

    ''' <summary>
    ''' The upper bound is 9, so this holds ten controls, index 0 to 9.
    ''' </summary>
    Private mctrlKey(C_MAX_項目) As Control              'Fキー使用対象Ctrlオブジェクト

    ''' <summary>
    ''' The slip number reserved for the next new slip; 0 until one is reserved.
    ''' </summary>
    Private mintNewDenp As Integer = 0          '新規伝票番号

    Private mblnDoubleAction As Boolean = False  '''10/29A
    Private mblnModeASP As Boolean = False       '''11/26
    Private mblnBUMON As Boolean = False        '部門毎の入力 true:部門毎で処理　flase:部門区分なし(配布は全社で処理）
    Private mblnEOS As Boolean = False          '部門毎の入力 true:部門毎で処理　flase:部門区分なし(配布は全社で処理）V1.21

    ''' <summary>
    ''' Every other constructor chains here, so InitializeComponent runs and gstrVER is set from
    ''' this form's ProductVersion whichever overload is used.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        modMT0401.gstrVER = "Ver " + Me.ProductVersion  ' ''ver-213 ver-214 差替え
    End Sub

    Public Sub New(ByVal strArg As String)
        Me.New()
    End Sub

    ''' <summary>
    ''' Me.New() has to stay first: the controls are created and gstrVER is set before gobjCommDB is
    ''' assigned.
    ''' </summary>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
        Me.New()

        gobjCommDB = objCommDB
    End Sub

    ''' <summary>
    ''' Builds the form the same way as the overload that takes only objCommDB: the default
    ''' constructor runs, then gobjCommDB is set from objCommDB.
    ''' </summary>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
        Me.New()

        gobjCommDB = objCommDB
    End Sub

End Class

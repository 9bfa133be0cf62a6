' Declares process-wide state that the application's modules share: settings such as company,
' store and terminal numbers, levels and file paths; one shared instance each of the department,
' tax-rate, store, tax-calculation and JAN objects; and a table describing input items. Nothing
' here assigns the settings, so they hold their defaults (0, Nothing, False) until other code sets
' them. fncGet税込額 and fncGet税抜額 in modQuickTool read gintIni会社 and call gobjCommDB, so both must
' be set before those functions run.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Module modQuickSyohn
    'INI ﾌｧｲﾙ関連
    Public gintIni会社 As Int32            'ｲﾝｽﾄ時に決定
    Public gintIni店舗 As Int32            'ｲﾝｽﾄ時に決定
    Public gstrIni名称 As String           'インストール時に決定
    Public gintIni端末 As Int32
    Public gstrIni端末名称 As String       'インストール時に決定
    Public glngIni担当者 As Long           'インストール時に決定  2008/11/07　追加
    Public gintIni複数起動 As Int32
    Public gstrIniオラクル As String        'インストール時に決定
    Public gstrIniCSV_READ_PATH As String    'インストール時に決定
    Public gstrIniCSV_READ_PATHLast As String    'インストール時に決定
    Public gintIniCSV_READ_Last As Int32
    Public gstrIniCSV_WRITE_PATH As String    'インストール時に決定
    Public gstrIniCSV_WRITE_PATHLast As String    'インストール時に決定
    Public gintIniCSV_WRITE_Last As Int32
    Public gstrIniEXCEL_PATH As String    'インストール時に決定
    Public gstrIniPDF_PATH As String    'インストール時に決定
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String             'インストール時に決定
    Public gintIni端末Level As Int32
    Public gintIni担当Level As Int32
    Public gintIniメンテMode As Int32
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Int32
    Public gintIniPrintNo As Int32
    Public gintIni検索 As Int32
    Public gintIni処理店舗 As Int32    '2017A050 19/01/29

    'クラス関連
    Public gobjCommDB As clsCommDB.mclsCommDB
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjTaxmf As New clsTAXMF.mclsTAXMF
    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobj共通TAX As New cls共通.mclsTAX
    Public gobj共通JAN As New cls共通.mClsＪＡＮ管理

    '項目用構造体
    Public Const C_MAX_項目 As Integer = 3              '最大項目数
    ''' <summary>
    ''' The values 1 to 3 match the upper bound C_MAX_項目, so a KeyCtrl member can index gudt項目
    ''' directly.
    ''' </summary>
    Public Enum KeyCtrl As Integer
        部門 = 1
        商品名 = 2               'm項目は制御無し
        売価 = 3
    End Enum
    Public Structure 項目
        Dim strName As String       'コード+名称
        Dim intLevel As Integer     '必須
        Dim intInit As Integer      '入力完了時の初期化 1:入力後初期化 2:使用しない
        Dim intIndex As Integer     'Indexはコントロールの番号と一致
        Dim intTabStop As Integer   'Tabチェック対象(True:1)
        Dim intFocus As Integer     'Focusチェック対象(True:1)
        Dim strNewSet As String     '新規時の設定値
        Dim strMemo1 As String      '使用者用
        Dim strMemo2 As String      '使用者用
    End Structure
    ''' <summary>
    ''' Declared with upper bound C_MAX_項目, so it has four elements, 0 to 3; KeyCtrl never points at
    ''' element 0.
    ''' </summary>
    Public gudt項目(C_MAX_項目) As 項目

    '固定定数
    Public gstrAPL_PATH As String

    '【複数起動抑止】開始日時
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

End Module

' Declares the constants and plain data holders that the rest of the form's partial class uses.
' These are column indices for the detail grid, screen mode and tax option values, and record
' types that carry a background update or program launch request in and its outcome back out. Enum
' members get their numbers from declaration order unless given explicitly, so inserting or moving
' a member renumbers the ones after it.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports MiteRio.GlobalVariable
Imports MiteRio.DB_Access
Imports MiteRio.CommonModule
Imports MiteRio.FRM_COM00_001
Imports MiteRio.FRM_COMXXX_001
Imports VBReport

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数"

    ''' <summary>
    ''' Column positions of the detail grid, counted from 0. With the members as declared, KAZEI_RM
    ''' is 30, so Count_Dsp comes out at 31 displayed columns.
    ''' </summary>
    Private Enum fldId
        DelChk = 0          '追加行削除ボタン
        DENKU_RM            '----計上年度＋計上月
        SYUKKA_RM           '----出荷月
        HIN_CD              '----品名CD
        HIN_NM1             '----品名
        KIKAKU              '----品名規格
        SOUKO_RM            '----倉庫
        SUR                 '----数量
        TANI_NM             '----単位
        HIN_SYU_RM          '----品種
        KIKAN_FROM
        Kikan_Between
        KIKAN_TO
        HAIT_KBN_NM         '----配送区分1
        TUKISU              '----個月
        NISSU               '----日数
        GENTANKA            '----現単価
        GENKA               '----原価
        TANKA               '----単価
        KIN                 '----金額
        KIHON_GENTANKA      '----基本原単価
        KIHON_GENKA         '----基本原価
        KIHON_TANKA         '----基本単価
        KIHON_KIN           '----基本金額
        SIRSK_RM            '----仕入先
        BIKOU               '----備考
        IDLE_NISSU          '----遊休日数(可変倉庫の場合に設定） 
        KensyuHinCd         '----検収品番
        KensyuHinNm         '----検収品名
        CHECK_MK            '----※調査中
        KAZEI_RM            '----課税区分
        Count_Dsp

        ''' <summary>
        ''' The hidden row-deletion check column reuses the value 31, which places it just after the
        ''' last displayed column, and Count_All follows at 32.
        ''' </summary>
        SpdHideFldLstIdx = Count_Dsp        '----削除行判定用、CheckBox行Index
        Count_All                           '----削除行判定を除く明細項目総数

    End Enum

    ''' <summary>
    ''' InitErr is 0, so a mode variable left at its default value reads as an initialisation error
    ''' rather than as any working mode.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0             '----初期化エラー
        Add_1                   '----新規作成モード
        Edit_1                  '----編集モード
        Delete_1                '----削除
        Add_2                   '----新規作成モード(ゴーンバック)
        Edit_2                  '----編集モード
        Delete_2                '----削除モード(ゴーンバック)
    End Enum

    Private Enum enmCboTaxProcFlLstIdx
        SeiqSoto = 0            '----請求ごとに消費税を計算（外税）
        DenSoto                 '----納品ごとに消費税を計算（外税）
        Nasi                    '----消費税なし
    End Enum
    ''' <summary>
    ''' Values are fixed explicitly from 0 to 5, so reordering the members does not change them.
    ''' </summary>
    Private Enum bgKousinType
        Empty = 0
        DataInsert = 1
        DataUpdate = 2
        DataUpdate_IkkatuZei = 3
        DataDelete = 4
        DataDelete_IkkatuZei = 5
    End Enum
    '----更新処理処理結果
    Private Enum bgKousinResult
        Ok = 0
        Warikomi = 1
        Err = 2
    End Enum
    '----処理終了後イベント引数型
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    Private Enum bgKickType
        Empty = 0
        KickKizaiLst
        KickYoteiLst
        Mst_NoWait
        ID_Get_Mibunrui
        Kick
        Normal
    End Enum
    Private Enum bgKickResult
        Ok = 0
        Err = 1
    End Enum
    '----処理終了後イベント引数型
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)


    ''' <summary>
    ''' Carries one background update request and its outcome. The focus fields record the grid cell
    ''' or control that a warning message relates to.
    ''' </summary>
    Private Structure typBgKousinInfo
        Dim TaskType As bgKousinType
        Dim MntYmd As String

        Dim Result As bgKousinResult
        Dim ErrMsg As String            '----エラーメッセージ
        Dim SaiWrnMsg As String         '----再計算警告メッセージ(ｸﾞﾘｯﾄﾞにフォーカスセット)
        Dim DenNoMsg As String          '----管理No警告メッセージ(ｸﾞﾘｯﾄﾞにフォーカスセット)
        Dim FocusRow As Integer
        Dim FocusCol As Integer
        Dim FocusCtl As Control
        '-----------------------------------------------------------------------
        Public Sub Initialize()
            Me.TaskType = bgKousinType.Empty
            Me.MntYmd = ""

            ' Result starts as Err, so an update that ends without setting it is reported as
            ' failed rather than successful.
            Me.Result = bgKousinResult.Err
            Me.ErrMsg = ""

            Me.SaiWrnMsg = ""
            Me.DenNoMsg = ""
            ' A value of -1 in both row and column marks that no grid cell has been chosen.
            Me.FocusRow = -1
            Me.FocusCol = -1
            Me.FocusCtl = Nothing
        End Sub
    End Structure
    ''' <summary>
    ''' Carries one program launch request. The target id, executable path and command line go in,
    ''' and the entry and launch flags plus any error message come back.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        '----
        Dim IsEntryOk As Boolean    '----起動可否（ファイル存在チェック＆二重起動チェックの結果）
        Dim IsKickOk As Boolean     '----起動済み/起動出来た/未起動
        Dim ErrMsg As String      '----エラーメッセージ

        '-----------------------------------------------------------------------
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TargetPgId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub
    End Structure

#End Region

#Region "画面項目定義"

    ''' <summary>
    ''' Four independent permission flags for view, add, update and delete, all False by default.
    ''' </summary>
    Private Structure typKengen
        Dim Syokai As Boolean       '----処理権限(参照)
        Dim Add As Boolean          '----処理権限(追加)
        Dim Edit As Boolean         '----処理権限(更新)
        Dim Delete As Boolean       '----処理権限(削除)
    End Structure

#End Region


    ''' <summary>
    ''' Holds a warehouse code and name, an item code and a KANRI_NO value together as one record.
    ''' </summary>
    Private Structure typZaikoChecked
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_CD As String
        Dim KANRI_NO As String

    End Structure

End Class

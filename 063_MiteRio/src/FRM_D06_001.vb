' Holds the constants and per-instance state of a designer-generated order-entry form that
' inherits FRM_COM01_001. The constants cover the screen title, program IDs and executable names
' of linked master and list programs, and style names for the detail spread. The fields hold
' permission values, order header data, combo-box source arrays, running totals and handles for
' background work. Nothing in this part runs code except a declaration of the Win32 Sleep
' function.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports VBReport.CellReport
Imports System.Data.SqlClient
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数"
    Private Const C_GAMEN_NAME As String = "受注入力"

    '明細スプレッド縦行数(OneLine)
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    '売区分／売変更区分の初期値
    Private Const C_HAIT_KBN_DEF As String = "2000"
    Private Const C_HENK_KBN_DEF As String = "2000"

    '各マスタのPGID
    Private Const C_TOKMST_PGID As String = "M32"

    Private Const C_GENBAMST_PGID As String = "M33"

    Private Const C_HINMST_PGID As String = "M52"

    '機材リストのPGID
    Private Const C_KIZAILST_PGID As String = "LG03"
    ''' <summary>
    ''' Each external list pairs a program ID with a separate executable file name, so the two
    ''' constants must change together.
    ''' </summary>
    Private Const C_KIZAILST_EXENAME As String = "FkHb_LG03.exe"

    '予定リストのPGID
    Private Const C_YOTEILST_PGID As String = "LG01"
    Private Const C_YOTEILST_EXENAME As String = "FkHb_LG01.exe"

    '出荷リストのPGID（出荷処理からのみ利用）
    Private Const C_SYULST_PGID As String = "DL10"

    '納品Ｓｅｑリストのプログラムパス（出荷処理からのみ利用）
    Private Const C_NHNSEQLST_PGID As String = "DL11"

    ''' <summary>
    ''' The program ID for the quote reference pairs with the executable name declared below it.
    ''' </summary>
    Private Const C_MITDSP_PGID As String = "D01S"

    '見積参照のプログラムパス
    Private Const C_MITSP_EXENAME As String = "FkHb_D01S.exe"

    'スタイル
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' Style names are string keys, so each name here must stay distinct from the others.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_GEN_TANKA As String = "styGenTanka"
    Private Const C_STYLENAME_GENKA As String = "styGenka"

#End Region

#Region "変数"
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    Private m_curEditor As Control
    Private m_Mode As MyMode
    Private m_Kengen As typKengen
    Private m_GamenKyoka As typGamenKyoka
    Private m_Target As typTarget

    '各マスタの許可区分
    Private m_nKyokaKbn_TokMst As Integer

    ''' <summary>
    ''' There is one Integer per linked master or list, matching the program IDs above. Each reads
    ''' zero until it is assigned.
    ''' </summary>
    Private m_nKyokaKbn_GenbaMst As Integer

    Private m_nKyokaKbn_HinMst As Integer

    Private m_nKyokaKbn_KizaiLst As Integer

    Private m_nKyokaKbn_YoteiLst As Integer

    Private m_nKyokaKbn_SyukkaLst As Integer

    Private m_nKyokaKbn_NhnSeqLst As Integer

    Private m_nKyokaKbn_MitDsp As Integer

    '出荷リスト／納品Ｓｅｑリストの印刷指示がされているかのフラグ

    '見積書き出しクラス
    Private m_clsMit As CLS_D01_Mit

    ' 更新用情報
    Private m_JyuOld As CLS_D06_Jyu.gtypJyuHd
    ''' <summary>
    ''' Both fields share one header type. The old and new copies let an update see the values
    ''' before and after editing.
    ''' </summary>
    Private m_JyuNew As CLS_D06_Jyu.gtypJyuHd

    ' 出荷取消処理のメッセージ

    '採番
    Private m_Saiban As FKDef.typSaiban

    '担当者マスタのマスター情報
    Private m_Tanto As FK02.gtypTanto_Rec

    ''' <summary>
    ''' A DataTable field is Nothing until assigned, so any reader must allow for Nothing.
    ''' </summary>
    Private m_dtTanpin As DataTable      '2018/12/17 車輌追加

    'コンボボックスに表示している行の元となる明細情報
    Private m_DenkuJyuAll() As FK07.gtypFK07Denku
    'スプレッド、明細行初期時にコンボボックスのDBに接続する際のＤＢ番号
    Private m_nInitDenkuIdx As Integer

    ''' <summary>
    ''' Dynamic arrays declared without bounds are Nothing until filled, so their length or elements
    ''' can't be read before loading.
    ''' </summary>
    Private m_Hinsyu() As FK07.gtypFK07Hinsyu
    Private m_HaitKbn() As FK07.gtypFK07HaiHen
    Private m_HenkKbn() As FK07.gtypFK07HaiHen
    Private m_Tani() As FK07.gtypFK07Tani
    Private m_KazeiUri() As FK07.gtypFK07Kazei

    '現在修正されている商品マスタのマスター情報
    Private m_MeisaiInput_Hin As FK02.gtypHin_Rec
    '現在修正されている倉庫マスタのマスター情報
    Private m_MeisaiInput_Souko As FK02.gtypSouko_Rec
    '現在修正されている仕入先マスタのマスター情報
    Private m_MeisaiInput_Sirsk As FK02.gtypSirsk_Rec

    '明細編集開始時の値
    Private m_PreVal As typPreVal

    '明細下部の合計値
    Private m_BdTotal As typBdTotal

    '現在の明細の行に紐づくデータの有無情報
    Private m_MeisaiExist As typMeisaiExist

    '速伝の受注出荷指示を実施できるかのフラグ
    Private m_bLetSokudenSyukka As Boolean
    '速伝の納品Ｓｅｑ発行指示を実施できるかのフラグ
    Private m_bLetSokudenNhnSeq As Boolean


    '受注更新処理デタッチ情報
    Private m_BgKousin As typBgKousinInfo
    ''' <summary>
    ''' A public event lets code outside the form subscribe. The handler delegate type sets the
    ''' arguments each listener receives.
    ''' </summary>
    Public Event AfterBgwKousin As AfterBgwKousinEventHandler

    '軽量更新処理デタッチ情報（後続処理待ちあり）
    Private m_BgKick_WithWait As typBgKickInfo
    '軽量更新処理デタッチ情報（後続処理待ちなし）
    Private m_BgKick_NoWait As typBgKickInfo
    Public Event AfterBgwKick As AfterBgwKickEventHandler

    '受注出荷指示(D10)処理デタッチ情報
    Private m_BgPrint_Syukka As Thread
    ''' <summary>
    ''' Each print job has its own Thread field, so the two prints can run apart from each other and
    ''' from the form's thread.
    ''' </summary>
    Private m_BgPrint_NhnSeq As Thread


    '加算日付を検索して求める時の前後の検索範囲
    Private m_KjnDate As typKjnDate

    '基準JobDataのマスタ情報、事業コード（更新時の１件目以降　または　登録モード時に補完的に使用する）

    Private m_ZaikoChecked() As typZaikoChecked

    Private m_KanrenExist As typKanrenExist

#End Region

    ''' <summary>
    ''' Sleep from kernel32 blocks the calling thread for the given milliseconds. Called on the
    ''' form's thread, it freezes the window for that time.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

End Class

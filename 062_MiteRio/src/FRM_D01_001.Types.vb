' Declares the private enums and structures that the partial form FRM_D01_001 uses to hold its
' screen mode, permission flags, line totals, target record, base dates, spread field positions,
' and the state of background launch and update tasks. Most structures have an Initialize method
' that sets their fields to starting values. A structure made with Dim starts with zeros, False,
' Nothing strings and the zero enum member. Code that needs other defaults, such as all-True
' flags, empty strings or a focus of -1, must call Initialize first.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' InitErr is value 0, so an unassigned MyMode variable reads as InitErr; the Add, Edit and
    ''' Delete members come in two sets, numbered 1 and 2.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Add_1
        Edit_1
        Delete_1
        Add_2
        Edit_2
        Delete_2
    End Enum


    ''' <summary>
    ''' Initialize sets every flag True, unlike a new instance, where all five are False.
    ''' </summary>
    Private Structure typGamenKyoka
        Public EditValue As Boolean
        Public RowAdd As Boolean
        Public RowDel As Boolean
        Public RowMov As Boolean
        Public DbKousin As Boolean

        Public Sub Initialize()
            EditValue = True
            RowAdd = True
            RowDel = True
            RowMov = True
            DbKousin = True
        End Sub
    End Structure

    ''' <summary>
    ''' Initialize sets the same zeros a new instance already has, so it only matters for clearing a
    ''' reused instance.
    ''' </summary>
    Private Structure typGenZaiko
        Public JituSur As Decimal
        Public SaiteiZai As Decimal
        Public SaidaiZai As Decimal

        Public Sub Initialize()
            JituSur = 0
            SaiteiZai = 0
            SaidaiZai = 0
        End Sub

    End Structure
    ''' <summary>
    ''' Initialize zeroes LineCnt and every amount, so a reused instance starts a new sum from zero.
    ''' </summary>
    Private Structure typBdTotal
        Public LineCnt As Integer
        Public GENKA As Decimal
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public KIN_Rental As Decimal
        Public KIN_Other As Decimal
        Public KIN_Kihon As Decimal
        Public JUR As Decimal

        Public Sub Initialize()
            LineCnt = 0
            GENKA = 0
            KIN = 0
            ZEIOFF = 0
            ZEI = 0
            KIN_Rental = 0
            KIN_Other = 0
            KIN_Kihon = 0
            JUR = 0
        End Sub
    End Structure

    Private Structure typTarget
        Public MDATA_NO As Integer
        Public TAX_PROC_FL As FKDef.genmTaxProcFl
        Public MIT_STATE As FKDef.genmMitState
        Public MEMO As String

        ''' <summary>
        ''' A reset target has MDATA_NO 0, tax processing SeiqSoto, state Mitumori and an empty
        ''' MEMO.
        ''' </summary>
        Public Sub Initialize()
            MDATA_NO = 0
            TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
            MIT_STATE = FKDef.genmMitState.Mitumori
            MEMO = ""
        End Sub
    End Structure

    Private Structure typKjnDate
        Public StartUpSysYmd As String
        Public TaxKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String
        Public DefaultDenYmd As String

        ''' <summary>
        ''' Initialize clears the other four dates but leaves StartUpSysYmd as it was, so a reset
        ''' keeps the start-up date.
        ''' </summary>
        Public Sub Initialize()
            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
            DefaultDenYmd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Holds the same three base dates as typKjnDate under the same names, so the two can be
    ''' compared field by field.
    ''' </summary>
    Private Structure typPreVal
        Public TaxKjnYmd As String
        Public GenkaKjnYmd As String
        Public ZaikoKjnYmd As String

        Public Sub Initialize()
            TaxKjnYmd = ""
            GenkaKjnYmd = ""
            ZaikoKjnYmd = ""
        End Sub
    End Structure

    Private Enum enmSokudenType As Integer
        None = 0
        MitLst = 1
    End Enum

    ''' <summary>
    ''' Integer positions 0 to 2; where they are used as list indexes, the list items must stay in
    ''' this order.
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto = 1
        Nasi = 2
    End Enum

    '=========================================================================================

    Private Structure typKengen

        ''' <summary>
        ''' There is no Initialize here, so a new instance has Syokai, Add, Edit and Delete all
        ''' False.
        ''' </summary>
        Public Syokai As Boolean
        Public Add As Boolean
        Public Edit As Boolean
        Public Delete As Boolean

    End Structure

    '画面制御-フィールドID
    Private Enum fldId As Integer

        ''' <summary>
        ''' Each value is a fixed position counted from 0, so inserting a member shifts every id
        ''' after it.
        ''' </summary>
        DelChk = 0
        LOSS_FL = 1
        DENKU_RM = 2
        JYU_SUMI_FL = 3
        HIN_CD = 4
        HIN_NM1 = 5
        KIKAKU = 6
        SOUKO_RM = 7
        SUR = 8
        TANI_NM = 9
        HIN_SYU_RM = 10
        HENK_YMD = 11
        HAIT_KBN_NM = 12
        TUKISU = 13
        NISSU = 14
        HOSYO_NISSU = 15
        GENTANKA = 16
        GENKA = 17
        TANKA = 18
        KIN = 19
        KIHON_GENTANKA = 20
        KIHON_GENKA = 21
        KIHON_TANKA = 22
        KIHON_KIN = 23
        SIRSK_RM = 24
        BIKOU = 25
        CHECK_MK = 26
        KAZEI_RM = 27

        ''' <summary>
        ''' Count_Dsp and MMEI_SEQ share 28 because the on-screen fields are ids 0 to 27, DelChk
        ''' through KAZEI_RM. A loop from 0 to Count_Dsp - 1 therefore covers those 28 fields, and
        ''' the ids kept only in data begin at 28.
        ''' </summary>
        Count_Dsp = 28
        MMEI_SEQ = 28       '画面上なく、登録時に付番する

        DENKU_CD = 29       '画面上なく、商品検索、SPREAD⇔定義体のやりとりでのみ使用
        SOUKO_CD = 30       '画面上なく、商品検索、SPREAD⇔定義体のやりとりでのみ使用
        KAZEI_CD = 31       '画面上なく、商品検索、SPREAD⇔定義体のやりとりでのみ使用
        ZEIRIT = 32         '画面上ない。
        ZEIOFF = 33
        ZEI = 34
        KIHON_ZEIOFF = 35   '画面上ない
        KIHON_ZEI = 36      '上記と同様

        '↓商品検索とSPREADのやりとりでのみ使う。
        HIN_SYU_CD = 37
        HIN_SYU_BNR = 38
        HAIT_KBN_CD = 39
        SIRSK_CD = 40
        SET_OYAKO_FL = 41   '画面上ない

        Hin_HIN_NM = 42
        Hin_JIGYOU_CD = 43
        Hin_JISYA_TASYA_FL = 44
        Hin_TANI_JUR = 45
        Hin_HGEN_TNK_NUKI_RENT = 46
        Hin_HGEN_TNK_NUKI_HI = 47
        Hin_HGEN_TNK_NUKI_TUKI = 48
        Hin_HURI_TNK_NUKI_KIHON = 49
        Hin_HGEN_TNK_NUKI_KIHON = 50
        Hin_MESSON_TNK_NUKI = 51
        Hin_MESSON_GEN_TNK_NUKI = 52
        Hin_HOSYO_NISSU = 53
        Hin_ZAIKO_YOUHI = 54
        Hin_TANPIN_FL = 55
        Hin_GENKA_HOU = 56

        GenTnk_Standard = 57
        GenTnk_LastSir = 58
        GenTnk_SoukoAvg = 59

        ''' <summary>
        ''' Count_All is one more than the last id, GenTnk_SoukoAvg = 59, so sizing by Count_All
        ''' gives 60 slots, one for each id from 0 to 59.
        ''' </summary>
        Count_All = 60

    End Enum



    ''' <summary>
    ''' Ok is 0 and Err is 1.
    ''' </summary>
    Private Enum bgKickResult As Integer
        Ok = 0
        Err
    End Enum

    ''' <summary>
    ''' Empty is 0, matching the zero default, and the other five take 1 to 5 in order.
    ''' </summary>
    Private Enum bgKickType As Integer
        Empty = 0
        KickKizaiLst
        KickYoteiLst
        Mst_NoWait
        Self_TopPG_Send
        Self_TopPG_Recv
    End Enum

    Private Structure typBgKickInfo
        ''' <summary>
        ''' Resets to no task, with empty strings, and with IsEntryOk and IsKickOk False until a
        ''' step sets them.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = bgKickType.Empty
            Me.TargetPgId = ""
            Me.ExeFullPath = ""
            Me.ExeCmdLine = ""
            Me.IsEntryOk = False
            Me.IsKickOk = False
            Me.ErrMsg = ""
        End Sub

        Public TaskType As bgKickType
        Public TargetPgId As String         '起動対象PG
        Public ExeFullPath As String        '起動対象PG実行ﾌｧｲﾙの完全ﾊﾟｽ
        Public ExeCmdLine As String         'コマンドライン
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String
    End Structure


    ''' <summary>
    ''' sender is passed ByRef, so a handler can replace the caller's reference.
    ''' </summary>
    Public Delegate Sub AfterBgwKousinEventHandler(ByRef sender As Object)

    Private Enum bgKousinResult As Integer
        Ok = 0
        Warikomi
        Err
        SaiExpand
    End Enum

    ''' <summary>
    ''' Empty = 0 means no update task, which is also what a new instance holds.
    ''' </summary>
    Private Enum bgKousinType As Integer
        Empty = 0
        DataInsert
        DataUpdate
        DataDelete
    End Enum

    Private Structure typBgKousinInfo
        ''' <summary>
        ''' Result starts as Err, not the zero default Ok, so a task must set Ok itself to report
        ''' success. FocusRow and FocusCol start at -1 and FocusCtl at Nothing, meaning no focus
        ''' target.
        ''' </summary>
        Public Sub Initialize()
            Me.TaskType = bgKousinType.Empty
            Me.MntYmd = ""
            Me.Result = bgKousinResult.Err
            Me.ErrMsg = ""
            Me.SaiWrnMsg = ""
            Me.DenNoMsg = ""
            Me.FocusRow = -1
            Me.FocusCol = -1
            Me.FocusCtl = Nothing
        End Sub

        Public TaskType As bgKousinType
        Public MntYmd As String

        Public Result As bgKousinResult
        Public ErrMsg As String

        Public SaiWrnMsg As String
        Public DenNoMsg As String

        '成功復帰後、フォーカス設定に使う。
        Public FocusRow As Integer
        Public FocusCol As Integer
        Public FocusCtl As Control
    End Structure


End Class

' Declares data shapes for the partial class: a per-tax-rate totals structure with a reset method,
' two public enumerations of operation codes, and a private numbering structure. The only logic is
' the reset of the totals fields.
Option Explicit On

Imports MiteRio.CLS_FK_CMN
Imports MiteRio.FKDef
Imports MiteRio_C22.DM_Cls
Imports MiteRio_C22.KHDEF
Imports MiteRio_C22.YRDef
Imports GrapeCity.Spreadsheet.Data


Partial Public Class CLS_D31_Sir

    Public Structure typTotalByZeirit_Sir
        Public ZEIRIT As Decimal                 '税率
        Public KAZEI_CD As String                '課税区分
        Public ZEIOFF As Decimal                 '内消費税額
        Public ZEI As Decimal                    '消費税．地方消費税 合計額
        Public IKKATUZEI As Decimal              '一括消費税額（込　内消費税）課税 消費税．地方消費税 合計額
        Public HasuuZei As Decimal               '端数消費税額（切捨、切上、四捨五入）

        Public Sub Initialize()
            ' Assigning Nothing to a Decimal gives zero, so after Initialize every amount is 0 and
            ' KAZEI_CD is an empty string, not Nothing.
            ZEIRIT = Nothing                     '税率
            KAZEI_CD = ""                        '課税区分
            ZEIOFF = Nothing                     '内消費税額
            ZEI = Nothing                        '消費税．地方消費税 合計額
            IKKATUZEI = Nothing                  '一括消費税額（込　内消費税）課税 消費税．地方消費税 合計額
            HasuuZei = Nothing                   '端数消費税額（切捨、切上、四捨五入）
        End Sub
    End Structure


End Class

Partial Public Class CLS_D31_Sir

#Region "列挙"
    ''' <summary>
    ''' Skip is 0, so an unassigned variable of this type reads as Skip.
    ''' </summary>
    Public Enum enmKouSiji
        Del = -1
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

    ''' <summary>
    ''' None is 0, so a default value means no update.
    ''' </summary>
    Public Enum enmAutoMakeKesaiYotei
        None = 0        '更新しない
        DeleteOnly = 1  '削除のみ
        ReMake = 2      '削除後、新規作成
    End Enum
#End Region

#Region "構造体"
    Private Structure typSaiban
        Dim DATA_NO As Integer                  '番号
        Dim SAIBANHOU As genmSaibanHou
        Dim DEN_NO As Integer                   '伝票№
        Dim MIN_NO As Integer                   '記録№
        Dim MAX_NO As Integer                   '最終№
    End Structure

#End Region


End Class

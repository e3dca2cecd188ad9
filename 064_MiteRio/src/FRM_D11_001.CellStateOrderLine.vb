' Sets which cells of one multi-row line in spd1_Main can be edited, and how some of them are
' coloured. The decision draws on four sources: the line's hidden data (DENKU_CD, HIN_SYU_BNR,
' Hin_TANPIN_FL, Hin_ZAIKO_YOUHI), the form's m_bGenkaOnlyEdit and m_UriNew.KEIZOKU_FL, the switch
' FK01.gunyUSE_SOUKO, and the settings MDL_Main.g_Settei.Hyoji_ItemValue(8) and (11). Every cell
' is found through m_SpdInfo.Fld, which gives each field a row offset (Dan) from the line's first
' row and a column (Retu). The caller passes that first row, reads 0 for success or -255 for
' failure, and on failure finds the reason in PO_sErrMsg.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports FarPoint.Win
Imports VBReport
Imports VBReport.Control
Imports FarPoint.Win.Spread
Imports Microsoft.Win32
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


    '============================================================================
    '[機  能]  商品入力行の状態を設定(1行分)  "通常"
    '[引  数]  ARG1 - スプレッド行位置
    '          ARG2 - 非表示隠し情報
    '[戻り値]  
    '[備  考]  
    '============================================================================
    Private Function SpdSetCellState_OneLine_JyuNormal(ByVal PI_FirstRow As Integer, ByVal PI_tSpdHideFld As typSpdHideFld, ByRef PO_sErrMsg As String) As Integer

        ' The function starts at -255 and becomes 0 only after every cell has been set, so any
        ' exception returns -255. Cells changed before the exception keep their new state.
        SpdSetCellState_OneLine_JyuNormal = -255

        Try


            ' Each cell address below is PI_FirstRow plus the field's Dan, with the field's Retu
            ' as the column. A line can span several grid rows, and PI_FirstRow must be the top
            ' row of that line.
            With m_SpdInfo

                Dim sZaikoSpc As String = Nothing       '在庫スペック
                Dim decSuuryou As Decimal = Nothing     '数量
                Dim iZaikoYouhi As Integer = Nothing    '在庫要否
                Dim sSaizu As String = Nothing


                sZaikoSpc = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_SPEC).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_SPEC).Retu)

                decSuuryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Dan, .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Retu)

                iZaikoYouhi = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAIKO_YOUHI).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAIKO_YOUHI).Retu)

                sSaizu = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SAIZU).Dan, .Fld(FGcSpd_D11.FCE.Index.SAIZU).Retu)
                sSaizu.Replace("/", "")

                ' GRPCD, KEITAICD, ZAI_SPEC, ZAIKO_YOUHI and KASHOU are locked on every line,
                ' whatever the hidden data or mode.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.GRPCD).Dan, .Fld(FGcSpd_D11.FCE.Index.GRPCD).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEITAICD).Dan, .Fld(FGcSpd_D11.FCE.Index.KEITAICD).Retu, False)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_SPEC).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_SPEC).Retu, False)
                ' JAN is editable only while HIN_SYU_BNR is below 101 and m_bGenkaOnlyEdit is
                ' False. For example, 100 passes and 101 locks the cell.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.JAN).Dan, .Fld(FGcSpd_D11.FCE.Index.JAN).Retu, PI_tSpdHideFld.HIN_SYU_BNR < 101 And m_bGenkaOnlyEdit = False)
                ' DENKU_CD is compared as a string, so only the exact text "590" locks SIRCD, even
                ' when m_bGenkaOnlyEdit is False.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SIRCD).Dan, .Fld(FGcSpd_D11.FCE.Index.SIRCD).Retu, PI_tSpdHideFld.DENKU_CD <> "590" And m_bGenkaOnlyEdit = False)     '電区が内部発注でない場合
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAIKO_YOUHI).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAIKO_YOUHI).Retu, False)
                ' KCP_FL and KCP follow m_bGenkaOnlyEdit alone, so they lock in that mode and open
                ' otherwise.
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KCP_FL).Dan, .Fld(FGcSpd_D11.FCE.Index.KCP_FL).Retu, Not m_bGenkaOnlyEdit)
                ' KCP gets its Locked property written directly from m_bGenkaOnlyEdit and also
                ' goes through SetCellState_Editable with the opposite flag. Both must stay in
                ' step if the rule changes.
                spd1_Main.Cells(PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KCP).Dan, .Fld(FGcSpd_D11.FCE.Index.KCP).Retu).Locked = m_bGenkaOnlyEdit
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KCP).Dan, .Fld(FGcSpd_D11.FCE.Index.KCP).Retu, Not m_bGenkaOnlyEdit)
                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KASHOU).Dan, .Fld(FGcSpd_D11.FCE.Index.KASHOU).Retu, False)

                ' The remaining columns depend on DENKU_CD. The pairs 510/520, 511/521, 512/522
                ' and 513/523 each share one set of rules, and any other code, including an empty
                ' one, falls to Case Else, where every cell in this group is locked.
                Select Case PI_tSpdHideFld.DENKU_CD
                    Case "510", "520"                                                       '通常品の場合
                        ' In this branch TANPIN needs three things: the item's TANPIN flag set,
                        ' m_bGenkaOnlyEdit False, and HIN_SYU_BNR below 101. So a flagged item
                        ' with HIN_SYU_BNR 150 stays locked here, but it would open under 511/521,
                        ' which skips that test.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANPIN).Dan, .Fld(FGcSpd_D11.FCE.Index.TANPIN).Retu, PI_tSpdHideFld.Hin_TANPIN_FL = True And m_bGenkaOnlyEdit = False And PI_tSpdHideFld.HIN_SYU_BNR < 101)            '単品区分がTrueの場合
                        ' SOUKOCD is touched only when FK01.gunyUSE_SOUKO equals Ari. Otherwise
                        ' this call leaves the cell in whatever state it already had.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            ' The warehouse cell opens only for items whose Hin_ZAIKO_YOUHI equals
                            ' Need, under the same HIN_SYU_BNR and m_bGenkaOnlyEdit limits as
                            ' TANPIN.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Dan, .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Retu, PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need And m_bGenkaOnlyEdit = False And PI_tSpdHideFld.HIN_SYU_BNR < 101)
                        End If
                        ' SUURYOU is locked in every DENKU_CD branch, so no setting opens the
                        ' quantity cell on this kind of line.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Dan, .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Retu, False)
                        ' TANKA and KINGAKU use different HIN_SYU_BNR limits. With 0 both open;
                        ' with 50 TANKA opens but KINGAKU stays locked; with 101 or more both
                        ' lock. In every case m_bGenkaOnlyEdit must be False.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.TANKA).Retu, PI_tSpdHideFld.HIN_SYU_BNR < 101 And m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Retu, PI_tSpdHideFld.HIN_SYU_BNR = 0 And m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Dan, .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Retu, False)
                        ' ZAI_TANKA and ZAI_KINGAKU follow only Hyoji_ItemValue(8), so they can
                        ' stay editable while m_bGenkaOnlyEdit is True.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(8))
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(8))
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Dan, .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Retu, Not m_bGenkaOnlyEdit)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.BIKOU).Dan, .Fld(FGcSpd_D11.FCE.Index.BIKOU).Retu, Not m_bGenkaOnlyEdit)
                        ' NOKI_DATE and IRISUU open when KEIZOKU_FL is 0, HIN_SYU_BNR is 100 or
                        ' more, and Hyoji_ItemValue(8) holds. They ignore m_bGenkaOnlyEdit. At
                        ' HIN_SYU_BNR 100 they open alongside JAN and TANKA, because the two
                        ' limits 101 and 100 overlap at that value.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Dan, .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Retu, m_UriNew.KEIZOKU_FL = 0 And PI_tSpdHideFld.HIN_SYU_BNR >= 100 And MDL_Main.g_Settei.Hyoji_ItemValue(8))
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.IRISUU).Dan, .Fld(FGcSpd_D11.FCE.Index.IRISUU).Retu, m_UriNew.KEIZOKU_FL = 0 And PI_tSpdHideFld.HIN_SYU_BNR >= 100 And MDL_Main.g_Settei.Hyoji_ItemValue(8))
                        ' KEIZOKU_TANKA and KEIZOKU_KINGAKU use the same KEIZOKU_FL and
                        ' HIN_SYU_BNR test as NOKI_DATE. They also lock when m_bGenkaOnlyEdit is
                        ' True, but they do not depend on Hyoji_ItemValue(8).
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Retu, m_UriNew.KEIZOKU_FL = 0 And PI_tSpdHideFld.HIN_SYU_BNR >= 100 And m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Retu, m_UriNew.KEIZOKU_FL = 0 And PI_tSpdHideFld.HIN_SYU_BNR >= 100 And m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.HAICHI).Dan, .Fld(FGcSpd_D11.FCE.Index.HAICHI).Retu, Not m_bGenkaOnlyEdit)
                    ' This branch follows the 510/520 rules without any HIN_SYU_BNR limit. KINGAKU
                    ' is always locked, as are NOKI_DATE, IRISUU and the KEIZOKU columns, so
                    ' m_UriNew.KEIZOKU_FL has no effect here.
                    Case "511", "521"
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANPIN).Dan, .Fld(FGcSpd_D11.FCE.Index.TANPIN).Retu, PI_tSpdHideFld.Hin_TANPIN_FL = True And m_bGenkaOnlyEdit = False)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Dan, .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Retu, PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need And m_bGenkaOnlyEdit = False)
                        End If
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Dan, .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Retu, False)
                        ' TANKA opens for any HIN_SYU_BNR here, as long as m_bGenkaOnlyEdit is
                        ' False.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.TANKA).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Dan, .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(8))
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(8))
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Dan, .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.BIKOU).Dan, .Fld(FGcSpd_D11.FCE.Index.BIKOU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Dan, .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.IRISUU).Dan, .Fld(FGcSpd_D11.FCE.Index.IRISUU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.HAICHI).Dan, .Fld(FGcSpd_D11.FCE.Index.HAICHI).Retu, Not m_bGenkaOnlyEdit)
                    ' This branch locks TANPIN, ZAI_TANKA and ZAI_KINGAKU whatever
                    ' Hyoji_ItemValue(8) says. It keeps SOUKOCD tied to Hin_ZAIKO_YOUHI.
                    Case "512", "522"
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANPIN).Dan, .Fld(FGcSpd_D11.FCE.Index.TANPIN).Retu, False)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Dan, .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Retu, PI_tSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need And m_bGenkaOnlyEdit = False)
                        End If
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Dan, .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.TANKA).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Retu, False)
                        ' This is the only branch where SAIZU_KEISU can be edited, and only when
                        ' m_bGenkaOnlyEdit is False.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Dan, .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Dan, .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.BIKOU).Dan, .Fld(FGcSpd_D11.FCE.Index.BIKOU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Dan, .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.IRISUU).Dan, .Fld(FGcSpd_D11.FCE.Index.IRISUU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.HAICHI).Dan, .Fld(FGcSpd_D11.FCE.Index.HAICHI).Retu, Not m_bGenkaOnlyEdit)
                    ' This branch locks both TANPIN and SOUKOCD outright. TANKA, GYOUSHU, BIKOU
                    ' and HAICHI remain editable outside m_bGenkaOnlyEdit mode.
                    Case "513", "523"
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANPIN).Dan, .Fld(FGcSpd_D11.FCE.Index.TANPIN).Retu, False)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Dan, .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Retu, False)
                        End If
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Dan, .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.TANKA).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Dan, .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Dan, .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.BIKOU).Dan, .Fld(FGcSpd_D11.FCE.Index.BIKOU).Retu, m_bGenkaOnlyEdit = False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Dan, .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.IRISUU).Dan, .Fld(FGcSpd_D11.FCE.Index.IRISUU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.HAICHI).Dan, .Fld(FGcSpd_D11.FCE.Index.HAICHI).Retu, Not m_bGenkaOnlyEdit)
                    ' Any DENKU_CD not listed above locks every column in this group, including
                    ' TANKA, GYOUSHU, BIKOU and HAICHI, which the known codes leave open.
                    Case Else
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANPIN).Dan, .Fld(FGcSpd_D11.FCE.Index.TANPIN).Retu, False)
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Dan, .Fld(FGcSpd_D11.FCE.Index.SOUKOCD).Retu, False)
                        End If
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Dan, .Fld(FGcSpd_D11.FCE.Index.SUURYOU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Dan, .Fld(FGcSpd_D11.FCE.Index.SAIZU_KEISU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Dan, .Fld(FGcSpd_D11.FCE.Index.GYOUSHU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.BIKOU).Dan, .Fld(FGcSpd_D11.FCE.Index.BIKOU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Dan, .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.IRISUU).Dan, .Fld(FGcSpd_D11.FCE.Index.IRISUU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_TANKA).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Dan, .Fld(FGcSpd_D11.FCE.Index.KEIZOKU_KINGAKU).Retu, False)
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.HAICHI).Dan, .Fld(FGcSpd_D11.FCE.Index.HAICHI).Retu, False)
                End Select

                ' KASHOU stays locked, but its text colour follows Hyoji_ItemValue(11). A
                ' transparent fore colour keeps the value in the cell while hiding it on screen.
                With .Fld(FGcSpd_D11.FCE.Index.KASHOU)
                    If MDL_Main.g_Settei.Hyoji_ItemValue(11) = True Then
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = Color.Black
                    Else
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = Color.Transparent
                    End If
                End With

                ' This single setting drives both the editability of ZAI_TANKA and ZAI_KINGAKU
                ' (and part of the NOKI_DATE and IRISUU rule) and whether their values can be
                ' seen. The colouring below applies whatever DENKU_CD is.
                Dim EnableEdit As Boolean = MDL_Main.g_Settei.Hyoji_ItemValue(8)

                With .Fld(FGcSpd_D11.FCE.Index.ZAI_TANKA)
                    ' The DirectCast needs the cell's type to be CurrencyCellType. Any other cell
                    ' type throws InvalidCastException, which lands in the Catch and returns -255.
                    ' NegativeRed follows the same flag, so negative values turn red only while
                    ' the column is shown.
                    DirectCast(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = EnableEdit
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = If(EnableEdit, Color.Black, Color.Transparent)
                End With
                With .Fld(FGcSpd_D11.FCE.Index.ZAI_KINGAKU)
                    DirectCast(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = EnableEdit
                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = If(EnableEdit, Color.Black, Color.Transparent)
                End With
                ' NOKI_DATE and IRISUU are hidden the same way when Hyoji_ItemValue(8) is off,
                ' even though their editability also depends on DENKU_CD and KEIZOKU_FL.
                spd1_Main.Cells(PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Dan, .Fld(FGcSpd_D11.FCE.Index.NOKI_DATE).Retu).ForeColor = If(EnableEdit, Color.Black, Color.Transparent)
                spd1_Main.Cells(PI_FirstRow + .Fld(FGcSpd_D11.FCE.Index.IRISUU).Dan, .Fld(FGcSpd_D11.FCE.Index.IRISUU).Retu).ForeColor = If(EnableEdit, Color.Black, Color.Transparent)

            End With
            ' The function returns 0 only here, after all cells have been set. PO_sErrMsg is left
            ' untouched on success.
            SpdSetCellState_OneLine_JyuNormal = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside this Catch is this function itself. Its class
            ' and method name are therefore added to the message, which helps the caller trace
            ' where the failure came from.
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' The message is the exception text, a blank line, then the reflecting class and the
            ' method name, each on its own line. The return value stays at -255.
            PO_sErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

End Class

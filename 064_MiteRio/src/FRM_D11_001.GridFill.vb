' Loads sales detail records into the spread sheet spd1_Main, adds blank entry blocks, and
' switches a block's cells when its delete check changes. Each record takes a block of
' m_SpdInfo.DanSuu sheet rows, and each field sits at the row offset .Fld(id).Dan and column
' .Fld(id).Retu within that block. Values the grid does not show are kept in m_SpdHideFldLst, and
' each block finds its entry through the index stored in its SpdHideFldLstIdx cell. SpdAddNewRow
' must run before a block is filled, because it creates both the list entry and that index cell.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "Spread関連"

    ''' <summary>
    ''' Rebuilds the grid from PI_Bd and returns 0 on success or -255 on any exception, with the
    ''' reason in PO_ErrMsg. Each record goes through SpdAddNewRow, then into its visible cells and
    ''' hidden entry, and then gets its own delete-check lock and line state. The sheet-wide
    ''' trailing row, edit lock and active cell are handled after the loop.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D11_Uri.gtypUriBd), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim I_Idx As Integer
        Dim Idx2 As Integer
        Dim WK_HideFld As typSpdHideFld
        Dim nSpdHideFldLstIdx As Integer

        ' Stays -255 unless the whole fill finishes, so callers can test for a nonzero result.
        SetSpdFromList = -255

        Try
            PO_ErrMsg = ""

            WK_HideFld = New typSpdHideFld

            ' The rows and the hidden list are cleared together so that the list indexes restart
            ' at 0 in step with the blocks that SpdAddNewRow will number.
            spd1_Main.RowCount = 0

            m_SpdHideFldLst.Clear()

            With m_SpdInfo

                For I_Idx = 0 To PI_Bd.Count - 1

                    ' Adds the record's block at the current end of the sheet and creates its
                    ' default hidden entry before any cell of the block is written.
                    SpdAddNewRow(spd1_Main.RowCount)

                    ' Gives the first sheet row of record I_Idx, for example DanSuu = 2 and I_Idx
                    ' = 2 gives row 4, and a field with Dan 1 lands on row 5. This matches the
                    ' RowCount passed to SpdAddNewRow only while each earlier record took exactly
                    ' DanSuu rows.
                    Idx2 = I_Idx * m_SpdInfo.DanSuu

                    ' Reads back the index that SpdAddNewRow just wrote, so the hidden entry of
                    ' this block is found through the grid cell rather than through I_Idx.
                    nSpdHideFldLstIdx = GetCellValue_Integer(spd1_Main, Idx2 + .Fld(fldId.SpdHideFldLstIdx).Dan, .Fld(fldId.SpdHideFldLstIdx).Retu)
                    WK_HideFld = m_SpdHideFldLst.Item(nSpdHideFldLstIdx)

                    ' The line number goes into the row header of the block's first row only.
                    spd1_Main.RowHeader.Cells(Idx2, 0).Value = PI_Bd(I_Idx).LINE_NO

                    SetCellValue_Boolean(spd1_Main, Idx2 + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False, False)
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(I_Idx).DENKU_RM, False)

                    ' Only the two listed SYUKKA_FL values get a label, 全数 or 一部. Any other value
                    ' shows an empty cell.
                    Select Case PI_Bd(I_Idx).SYUKKA_FL
                        Case FKDef.genmSyukkaFl.All

                            SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, "全数", False)

                        Case FKDef.genmSyukkaFl.Itibu

                            SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, "一部", False)

                        Case Else

                            SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.SYUKKA_RM).Dan, .Fld(fldId.SYUKKA_RM).Retu, "", False)

                    End Select

                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(I_Idx).HIN_CD, False)
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(I_Idx).HIN_NM1, False)
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(I_Idx).KIKAKU, False)
                    ' The warehouse column is filled only when FK01.gunyUSE_SOUKO equals
                    ' genmKyokaKbn.Ari. Otherwise the cell keeps the value set when the row was
                    ' added.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(I_Idx).SOUKO_RM, False)
                    End If
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(I_Idx).SUR, False)
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(I_Idx).TANI_NM, False)

                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.HIN_SYU_RM).Dan, .Fld(fldId.HIN_SYU_RM).Retu, PI_Bd(I_Idx).HIN_SYU_RM, False)
                    SetCellValue_Date(spd1_Main, Idx2 + .Fld(fldId.KIKAN_FROM).Dan, .Fld(fldId.KIKAN_FROM).Retu, PI_Bd(I_Idx).KIKAN_FROM, False)
                    SetCellValue_Date(spd1_Main, Idx2 + .Fld(fldId.KIKAN_TO).Dan, .Fld(fldId.KIKAN_TO).Retu, PI_Bd(I_Idx).KIKAN_TO, False)

                    ' The record's HAIT_KBN code goes through FK07.FK07_GetHaiHenIdx over
                    ' m_HaitKbn, and the HAIHEN_NM of the entry at the returned index is shown.
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.HAIT_KBN_NM).Dan, .Fld(fldId.HAIT_KBN_NM).Retu, _
                                        m_HaitKbn(FK07.FK07_GetHaiHenIdx(m_HaitKbn, PI_Bd(I_Idx).HAIT_KBN, 0)).HAIHEN_NM, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu, PI_Bd(I_Idx).TUKISU, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu, PI_Bd(I_Idx).NISSU, False)

                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu, PI_Bd(I_Idx).GENTANKA, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, PI_Bd(I_Idx).GENKA, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(I_Idx).TANKA, False)
                    ' When m_UriNew.DEN_NO is 999999999, the amount column shows IKKATUZEI instead
                    ' of KIN. The same test sets the hidden ZEI to 0 further down.
                    If m_UriNew.DEN_NO = 999999999 Then
                        '売上分類単価(一括税抜)
                        SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(I_Idx).IKKATUZEI, False)
                    Else
                        SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(I_Idx).KIN, False)
                    End If

                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu, PI_Bd(I_Idx).KihonLine.GENTANKA, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, PI_Bd(I_Idx).KihonLine.GENKA, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu, PI_Bd(I_Idx).KihonLine.TANKA, False)
                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, PI_Bd(I_Idx).KihonLine.KIN, False)

                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.SIRSK_RM).Dan, .Fld(fldId.SIRSK_RM).Retu, PI_Bd(I_Idx).SIRSK_RM, False)
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(I_Idx).BIKOU, False)

                    SetCellValue_Decimal(spd1_Main, Idx2 + .Fld(fldId.IDLE_NISSU).Dan, .Fld(fldId.IDLE_NISSU).Retu, PI_Bd(I_Idx).IDLE_NISSU, False)

                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.KensyuHinCd).Dan, .Fld(fldId.KensyuHinCd).Retu, PI_Bd(I_Idx).KensyuHinCd, False)
                    ' The inspection item name is shown only when the inspection item code is not
                    ' blank after trimming, so a name never appears without its code.
                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.KensyuHinNm).Dan, .Fld(fldId.KensyuHinNm).Retu, _
                                        If(PI_Bd(I_Idx).KensyuHinCd.Trim <> "", PI_Bd(I_Idx).KensyuHinNm, ""), False)

                    ' Any nonzero CHECK_MK shows as checked.
                    SetCellValue_Boolean(spd1_Main, Idx2 + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, PI_Bd(I_Idx).CHECK_MK <> 0, False)

                    SetCellValue_String(spd1_Main, Idx2 + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_Bd(I_Idx).KAZEI_RM, False)

                    ' Starting from the entry SpdAddNewRow created, this copies the record's keys,
                    ' tax and amount values and item master values into the hidden entry. Fields
                    ' not assigned here keep their initialized values.
                    WK_HideFld.MEI_SEQ = PI_Bd(I_Idx).MEI_SEQ
                    WK_HideFld.JDATA_NO = PI_Bd(I_Idx).JDATA_NO
                    WK_HideFld.JYU_NO = PI_Bd(I_Idx).JYU_NO
                    WK_HideFld.JCNTER = PI_Bd(I_Idx).CNTER_Jyu
                    WK_HideFld.JMEI_SEQ = PI_Bd(I_Idx).JMEI_SEQ
                    WK_HideFld.JLINE_NO = PI_Bd(I_Idx).JLINE_NO
                    WK_HideFld.SYUKKA_DATA_NO = PI_Bd(I_Idx).SYUKKA_DATA_NO
                    WK_HideFld.HENK_YMD = PI_Bd(I_Idx).HENK_YMD
                    WK_HideFld.KENSYU_DATA_NO = PI_Bd(I_Idx).KENSYU_DATA_NO
                    WK_HideFld.KENSYU_MEI_SEQ = PI_Bd(I_Idx).KENSYU_MEI_SEQ
                    WK_HideFld.SEIBIURI_DATA_NO = PI_Bd(I_Idx).SEIBIURI_DATA_NO
                    WK_HideFld.SEIBIURI_MEI_SEQ = PI_Bd(I_Idx).SEIBIURI_MEI_SEQ
                    WK_HideFld.SEIBIURI_LINE_NO = PI_Bd(I_Idx).SEIBIURI_LINE_NO
                    WK_HideFld.SEIBI_FL = PI_Bd(I_Idx).SEIBI_FL
                    WK_HideFld.DENKU_CD = PI_Bd(I_Idx).DENKU_CD
                    ' Mirrors the visible warehouse column. With warehouse use off, SOUKO_CD keeps
                    ' its initialized value.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        WK_HideFld.SOUKO_CD = PI_Bd(I_Idx).SOUKO_CD
                    End If
                    WK_HideFld.KAZEI_CD = PI_Bd(I_Idx).KAZEI_CD
                    WK_HideFld.ZEIRIT = PI_Bd(I_Idx).ZEIRIT
                    WK_HideFld.ZEIOFF = PI_Bd(I_Idx).ZEIOFF
                    ' Matches the amount choice above, so tax is zeroed whenever IKKATUZEI is the
                    ' displayed amount.
                    If m_UriNew.DEN_NO = 999999999 Then
                        WK_HideFld.ZEI = 0
                    Else
                        WK_HideFld.ZEI = PI_Bd(I_Idx).ZEI
                    End If
                    WK_HideFld.KIHON_ZEIOFF = PI_Bd(I_Idx).KihonLine.ZEIOFF
                    WK_HideFld.KIHON_ZEI = PI_Bd(I_Idx).KihonLine.ZEI

                    WK_HideFld.HIN_SYU_CD = PI_Bd(I_Idx).HIN_SYU_CD
                    WK_HideFld.HIN_SYU_BNR = PI_Bd(I_Idx).HIN_SYU_BNR
                    WK_HideFld.HAIT_KBN_CD = PI_Bd(I_Idx).HAIT_KBN
                    WK_HideFld.SIRSK_CD = PI_Bd(I_Idx).SIRSK_CD
                    WK_HideFld.SET_OYAKO_FL = PI_Bd(I_Idx).SET_OYAKO_FL
                    WK_HideFld.SYUKKA_FL = PI_Bd(I_Idx).SYUKKA_FL
                    WK_HideFld.SyukkaCnt_Other = PI_Bd(I_Idx).SyukkaCnt_Other
                    WK_HideFld.SyukkaSur_Other = PI_Bd(I_Idx).SyukkaSur_Other
                    WK_HideFld.JyuHinSyuCd = PI_Bd(I_Idx).JyuHinSyuCd
                    WK_HideFld.JyuSur = PI_Bd(I_Idx).JyuSur
                    WK_HideFld.JyuGenTanka = PI_Bd(I_Idx).JyuGentanka
                    WK_HideFld.JyuTanka = PI_Bd(I_Idx).JyuTanka
                    WK_HideFld.JyuGenka = PI_Bd(I_Idx).JyuGenka
                    WK_HideFld.JyuKin = PI_Bd(I_Idx).JyuKin
                    WK_HideFld.JyuStartYmd = PI_Bd(I_Idx).JyuStartYmd
                    WK_HideFld.JyuNissu = PI_Bd(I_Idx).JyuNissu
                    '商品(品種)の事業所コード
                    WK_HideFld.Hin_JIGYOU_CD = PI_Bd(I_Idx).Hin_JIGYOU_CD
                    '商品(品種)変更前の単位数量
                    WK_HideFld.Hin_TANI_JUR = PI_Bd(I_Idx).Hin_TANI_JUR
                    '商品(品種)の月貸修理原価(抜き)
                    WK_HideFld.Hin_HGEN_TNK_NUKI_RENT = PI_Bd(I_Idx).Hin_HGEN_TNK_NUKI_RENT
                    '商品(品種)の日貸修理原価(抜き)
                    WK_HideFld.Hin_HGEN_TNK_NUKI_HI = PI_Bd(I_Idx).Hin_HGEN_TNK_NUKI_HI
                    '商品(品種)の月単位貸代原価(抜き)
                    WK_HideFld.Hin_HGEN_TNK_NUKI_TUKI = PI_Bd(I_Idx).Hin_HGEN_TNK_NUKI_TUKI
                    WK_HideFld.Hin_HURI_TNK_NUKI_KIHON = PI_Bd(I_Idx).Hin_HURI_TNK_NUKI_KIHON
                    WK_HideFld.Hin_MESSON_TNK_NUKI = PI_Bd(I_Idx).Hin_MESSON_TNK_NUKI
                    WK_HideFld.Hin_MESSON_GEN_TNK_NUKI = PI_Bd(I_Idx).Hin_MESSON_GEN_TNK_NUKI
                    '商品(品種)の在庫要否
                    WK_HideFld.Hin_ZAIKO_YOUHI = PI_Bd(I_Idx).Hin_ZAIKO_YOUHI
                    '商品(品種)の単品フラグ
                    WK_HideFld.Hin_TANPIN_FL = PI_Bd(I_Idx).Hin_TANPIN_FL
                    '商品(品種)の原価計算方法
                    WK_HideFld.Hin_GENKA_HOU = PI_Bd(I_Idx).Hin_GENKA_HOU
                    '商品(品種)の原単価(標準取得)
                    WK_HideFld.GenTnk_Standard = PI_Bd(I_Idx).GenTnk_Standard
                    '商品(品種)の原単価(最終仕入)
                    WK_HideFld.GenTnk_LastSir = PI_Bd(I_Idx).GenTnk_LastSir
                    '商品(品種)の原単価(倉庫別平均)
                    WK_HideFld.GenTnk_SoukoAvg = PI_Bd(I_Idx).GenTnk_SoukoAvg


                    ' Writes the filled entry back into the list at the same index, so the grid
                    ' cell and the list stay paired.
                    m_SpdHideFldLst.Item(nSpdHideFldLstIdx) = WK_HideFld

                    With m_SpdInfo

                        ' The delete check is locked when row deletion is not allowed on the
                        ' screen, when DEN_NO is 999999999, or when the record has a nonzero
                        ' JDATA_NO or KENSYU_DATA_NO. Otherwise it is unlocked. Locked and the
                        ' editable state are always set as a pair.
                        If m_GamenKyoka.RowDel = False OrElse _
                            m_UriNew.DEN_NO = 999999999 OrElse _
                            PI_Bd(I_Idx).JDATA_NO <> 0 OrElse _
                            PI_Bd(I_Idx).KENSYU_DATA_NO <> 0 Then

                            spd1_Main.Cells(Idx2 + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                            SetCellState_Editable(spd1_Main, Idx2 + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)

                        Else

                            spd1_Main.Cells(Idx2 + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                            SetCellState_Editable(spd1_Main, Idx2 + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)

                        End If
                    End With

                    ' Applies the per-line cell states once all values of the block are in place.
                    SpdSetCellState_OneLine(Idx2)

                Next I_Idx

                ' With row addition allowed, an empty block is appended after the loaded records
                ' for new input.
                If m_GamenKyoka.RowAdd = True Then
                    SpdAddNewRow(spd1_Main.RowCount)
                End If


                ' Without edit permission, every displayed column of every row, including the
                ' trailing empty block, is locked and marked as not editable with skip.
                If m_GamenKyoka.EditValue = False Then
                    With spd1_Main
                        If .RowCount > 0 Then

                            .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                            SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)

                        End If
                    End With
                End If

                ' On an empty sheet the active cell is not moved.
                If spd1_Main.RowCount > 0 Then
                    '-------------------------------------------------
                    Dim V_Pos As Integer, H_Pos As Integer

                    V_Pos = 0
                    H_Pos = 0

                    With spd1.ActiveSheet
                        If .FrozenRowCount > 0 Then V_Pos = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then H_Pos = .FrozenColumnCount
                        .SetActiveCell(V_Pos, H_Pos)
                    End With
                    spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, _
                        FarPoint.Win.Spread.HorizontalPosition.Left)
                    '-------------------------------------------------
                    'カレントセル位置
                    With spd1
                        ' The caret ends on the slip category field of the first block and its
                        ' editor is opened. This runs after the frozen-area positioning, so it
                        ' overrides that position.
                        m_curRow = 0 + m_SpdInfo.Fld(fldId.DENKU_RM).Dan
                        m_curCol = m_SpdInfo.Fld(fldId.DENKU_RM).Retu
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, _
                            FarPoint.Win.Spread.HorizontalPosition.Left)
                        ShowEditor(m_curRow, m_curCol, False, False)
                    End With

                End If

            End With
            SetSpdFromList = 0

        Catch objException As System.Exception
            ' Builds the message from the exception text plus the class and method name of the
            ' current stack frame. The return value stays -255.
            PO_ErrMsg = objException.Message & vbCrLf & vbCrLf & _
                    New StackTrace(0, False).GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                    New StackTrace(0, False).GetFrame(0).GetMethod().Name
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Adds one empty record block at PI_RowPos and gives it a new hidden entry. The entry is set
    ''' up with the slip category at m_nInitDenkuIdx, and the visible slip category cell matches it.
    ''' Errors are not returned to the caller but shown in a message box from Finally.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)

        Dim WK_HideFld As typSpdHideFld
        Dim WK_ErrMsg As String = ""

        Try
            WK_HideFld = New typSpdHideFld

            ' AddNewRow creates the block with a top border and the row text *, before any field
            ' cell of the block is addressed.
            AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")


            '非表示項目をListに追加
            WK_HideFld.Initialize()
            ' The default slip category code goes into the hidden entry, and its display name goes
            ' into the visible cell further down, so both start out matching.
            WK_HideFld.DENKU_CD = m_Denku(m_nInitDenkuIdx).DENKU_CD
            m_SpdHideFldLst.Add(WK_HideFld)

            With m_SpdInfo
                ' The new entry is the last in the list, so Count - 1 is its index. SetSpdFromList
                ' and other code use this cell to find the entry again.
                SetCellValue_Integer(spd1_Main, PI_RowPos + .Fld(fldId.SpdHideFldLstIdx).Dan, .Fld(fldId.SpdHideFldLstIdx).Retu, m_SpdHideFldLst.Count - 1, False)

                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_Denku(m_nInitDenkuIdx).DENKU_RM, False)

                ' The delete check becomes editable only if row deletion is allowed and the block
                ' does not sit in the sheet's final DanSuu rows. For example, with DanSuu = 2, a
                ' block appended at row 4 leaves 6 rows, and 4 < 4 fails, so it stays locked.
                ' SetSpdFromList later sets the lock again for loaded records.
                If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < (spd1_Main.RowCount - .DanSuu) Then
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)
                Else
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                    SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)
                End If

                ' Locked is set to follow the check-mark cell's current editable state, so the two
                ' do not disagree.
                If GetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) Then
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = False
                Else
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = True
                End If
            End With
            ' Per-line states are applied after the lock settings above.
            SpdSetCellState_OneLine(PI_RowPos)

        Catch objException As System.Exception
            WK_ErrMsg = objException.Message & vbCrLf & vbCrLf & _
                    New StackTrace(0, False).GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                    New StackTrace(0, False).GetFrame(0).GetMethod().Name

        Finally
            ' The message is shown only when the Catch block built one, so a normal run shows
            ' nothing.
            If WK_ErrMsg <> "" Then
                MessageBox.Show(WK_ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Responds to the delete check of the block starting at PI_FirstRow. Lines are renumbered and
    ''' totals refreshed whether the check was set or cleared.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim ErrMsg As String = ""
        Try
            Dim r As Integer
            With m_SpdInfo

                ' When checked, every cell to the right of the delete check column in all DanSuu
                ' rows of the block becomes not editable. The check mark is locked and those cells
                ' get the deleted-row background.
                If GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                    For r = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For c As Integer = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                            SetCellState_Editable(spd1_Main, r, c, False)
                        Next
                    Next

                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu).Locked = True
                    ' One range call colours the whole block from the column after the delete
                    ' check to the last displayed column.
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = spdDeathRowBackColor
                Else
                    ' When unchecked, the block first gets the locked background and then the
                    ' per-line states again. Because SpdSetCellState_OneLine runs last, whatever
                    ' it sets is what remains.
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If

                ' Renumbering and the total refresh come after the state change, so both see the
                ' new delete state.
                SpdReNumber()

                '合計row再表示
                RefreshTotal(PI_FirstRow)
            End With

        Catch objException As System.Exception
            ErrMsg = objException.Message & vbCrLf & vbCrLf & _
                    New StackTrace(0, False).GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & _
                    New StackTrace(0, False).GetFrame(0).GetMethod().Name
            ' Exit Sub inside Catch still runs Finally, so the message is shown before the method
            ' returns.
            Exit Sub
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

End Class

Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Imports VBReport

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "スプレッドイベント定義"

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    '【SUB】電区情報出力_初期情報設定(Private)
    '   @param  PI_FirstRow         - (I)     対象行
    '                                         有効範囲：0から表の行数
    '   @param  PI_RefreshTotal     - (I)     合計部を更新するかどうか
    '   @param  PI_RefreshGenZaiko	- (I)     原材料一覧を更新するか否か 

    '   <機能>  
    '       商品を更新する					

    '------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)

        ' An empty WW_Err means no failure; Finally shows a message only when it has been set.
        Dim WW_Err As String = ""

        Dim WW_KihonKin As Decimal
        Dim WW_Kin As Decimal
        Dim WW_Genka As Decimal
        Dim WW_KihonGenka As Decimal

        Try

            Dim I As Integer
            Dim WW_SyukkaCnt As Integer
            Dim WW_DenkuCD As String
            Dim WW_HinCd As String
            Dim WW_Suryo As Decimal
            Dim WW_HinsyuCD As String
            Dim WW_SyoriYmd As String
            Dim I_HinSyuBnr As FKDef.genmHinSyuBnr
            Dim WW_Tanka As Decimal
            Dim WW_GenkaSuryo As Decimal
            Dim WW_Genkatanka As Decimal
            Dim WW_Kihon_Tanka As Decimal
            Dim WW_Kihon_Tanka_G As Decimal
            Dim WW_Teisei_Tanka As Decimal
            Dim WW_Teisei_Tanka_G As Decimal

            '作成OR項目
            WW_SyukkaCnt = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SyukkaCnt).Dan, m_SpdInfo.Fld(fldId.SyukkaCnt).Retu)
            '電区コード
            WW_DenkuCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
            I = FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, WW_DenkuCD)
            '貯区コード
            WW_HinCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
            '数量
            WW_Suryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            '品種コード
            WW_HinsyuCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_CD).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_CD).Retu)
            '品種分類
            I_HinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu)
            '処理年月日(接続日）
            WW_SyoriYmd = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu)
            '単価
            WW_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu)
            '原材料数量
            WW_GenkaSuryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu)
            '原材料単価
            WW_Genkatanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu)
            '基本単価
            WW_Kihon_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu)
            '基本原材料単価
            WW_Kihon_Tanka_G = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)
            '訂正単価
            WW_Teisei_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu)
            '訂正原材料単価
            WW_Teisei_Tanka_G = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu)

            ' The sign always comes from the category, never from the entered value. Taking Abs
            ' first makes the step repeatable: -5 with SUR_FUGO = -1 stays -5 on every run instead
            ' of flipping to 5. This runs for every row, before and regardless of the WW_SyukkaCnt
            ' check.
            WW_Suryo = System.Math.Abs(WW_Suryo) * m_DenkuJyuAll(I).SUR_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, WW_Suryo)  'リビルド 20180710 

            ' The four stored prices follow the same rule, all with TANKA_FUGO; for example 120
            ' with TANKA_FUGO = -1 becomes -120. The unit prices in Fld(12) and Fld(15) are not
            ' signed.
            WW_Kihon_Tanka = System.Math.Abs(WW_Kihon_Tanka) * m_DenkuJyuAll(I).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, WW_Kihon_Tanka)

            WW_Kihon_Tanka_G = System.Math.Abs(WW_Kihon_Tanka_G) * m_DenkuJyuAll(I).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, WW_Kihon_Tanka_G)

            WW_Teisei_Tanka = System.Math.Abs(WW_Teisei_Tanka) * m_DenkuJyuAll(I).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, WW_Teisei_Tanka)

            WW_Teisei_Tanka_G = System.Math.Abs(WW_Teisei_Tanka_G) * m_DenkuJyuAll(I).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, WW_Teisei_Tanka_G)

            ' Clearing runs only for rows whose WW_SyukkaCnt is 0. Other rows keep all their
            ' fields and only get the signs and the recalculation below.
            If WW_SyukkaCnt = 0 Then
                Select Case WW_DenkuCD
                    Case "410", "420"
                        ' For 410 and 420, only Fld(4) and Fld(5) are cleared, and only when there
                        ' is no storage code. Product and prices stay.
                        If WW_HinCd = "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, "")
                        End If

                    Case "412", "422"
                        If WW_HinCd = "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, "")
                            ' Exit Select skips the product substitution and all clearing below.
                            ' With no storage code, the prices stay and are recalculated as they
                            ' are.
                            Exit Select
                        End If

                        '品種分類が100以上の場合は'001'単価変更用行'とする
                        If CInt(I_HinSyuBnr) >= 100 Then
                            WW_HinsyuCD = "001"
                            I = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HinsyuCD, 0)
                            ' The class comes from the "001" master entry so that the cell and the
                            ' local passed to the calculations agree.
                            I_HinSyuBnr = m_Hinsyu(I).HIN_SYU_BNR
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_CD).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_CD).Retu, WW_HinsyuCD)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(I).HIN_SYU_RM)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu, I_HinSyuBnr)
                        End If

                        ' Only Fld(5) is cleared here, so Fld(4) keeps its value when a storage
                        ' code is present.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, "")
                        ' Emptying the local as well means the day count below gets an empty date,
                        ' not the row's old one.
                        WW_SyoriYmd = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu, WW_SyoriYmd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, "")

                        ' Locals are zeroed together with their cells because the calculations
                        ' after the Select read the locals, not the cells.
                        WW_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu, WW_Tanka)
                        WW_GenkaSuryo = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, WW_GenkaSuryo)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Retu, 1)

                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Retu, "")
                        WW_Genkatanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, WW_Genkatanka)

                        ' Fld(18) is not cleared in this branch, so its signed value still feeds
                        ' the amount calculation below.
                        WW_Kihon_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, WW_Kihon_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, 0)

                        WW_Teisei_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, WW_Teisei_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, 0)
                        WW_Teisei_Tanka_G = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, WW_Teisei_Tanka_G)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, 0)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_ZEI).Dan, m_SpdInfo.Fld(fldId.KIHON_ZEI).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu, "")

                    ' Unlike 412 and 422, this branch keeps Fld(5), Fld(44) and Fld(24) when a
                    ' storage code is present, and it also clears Fld(33) and Fld(6) under the
                    ' gunyUSE_SOUKO check.
                    Case "413", "423"
                        If WW_HinCd = "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, "")
                            Exit Select
                        End If

                        '品種分類が100以上の場合は001行目とする
                        If CInt(I_HinSyuBnr) >= 100 Then
                            WW_HinsyuCD = "001"
                            I = FK07.FK07_GetHinsyuIdx(m_Hinsyu, WW_HinsyuCD, 0)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_CD).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_CD).Retu, WW_HinsyuCD)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, m_Hinsyu(I).HIN_SYU_RM)
                            I_HinSyuBnr = m_Hinsyu(I).HIN_SYU_BNR
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu, I_HinSyuBnr)
                        End If

                        'SUPPLY PILE
                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, "")
                        End If

                        WW_SyoriYmd = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu, WW_SyoriYmd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Retu, 1)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Retu, "")

                        WW_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu, WW_Tanka)
                        WW_GenkaSuryo = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, WW_GenkaSuryo)

                        WW_Genkatanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, WW_Genkatanka)

                        ' As in 412 and 422, Fld(18) keeps its signed value here and is used for
                        ' the amount.
                        WW_Kihon_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, WW_Kihon_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, 0)

                        WW_Teisei_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, WW_Teisei_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, 0)
                        WW_Teisei_Tanka_G = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, WW_Teisei_Tanka_G)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, 0)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_ZEI).Dan, m_SpdInfo.Fld(fldId.KIHON_ZEI).Retu, 0)

                    Case Else

                        ' Every code not listed above, including 490, clears the whole line,
                        ' storage code included.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, "")

                        'SUPPLY PILE
                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, "")
                        End If

                        ' Zeroing WW_Suryo overrides the sign applied above, so the calculations
                        ' receive quantity 0.
                        WW_Suryo = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, WW_Suryo)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANI_NM).Dan, m_SpdInfo.Fld(fldId.TANI_NM).Retu, "")
                        WW_HinsyuCD = ""
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_CD).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_CD).Retu, WW_HinsyuCD)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, "")
                        ' The class is reset to Hanbai so that the calculations do not use the
                        ' cleared product's class.
                        I_HinSyuBnr = FKDef.genmHinSyuBnr.Hanbai
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu, I_HinSyuBnr)
                        WW_SyoriYmd = ""
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HENK_YMD).Dan, m_SpdInfo.Fld(fldId.HENK_YMD).Retu, WW_SyoriYmd)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL).Retu, 1)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Dan, m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).Retu, "")

                        WW_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu, WW_Tanka)
                        WW_GenkaSuryo = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, WW_GenkaSuryo)

                        WW_Genkatanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HOSYO_NISSU).Dan, m_SpdInfo.Fld(fldId.HOSYO_NISSU).Retu, WW_Genkatanka)

                        WW_Kihon_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, WW_Kihon_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, 0)
                        WW_Kihon_Tanka_G = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, WW_Kihon_Tanka_G)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIOFF).Dan, m_SpdInfo.Fld(fldId.ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEI).Dan, m_SpdInfo.Fld(fldId.ZEI).Retu, 0)

                        WW_Teisei_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, WW_Teisei_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, 0)
                        WW_Teisei_Tanka_G = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, WW_Teisei_Tanka_G)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, 0)

                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.KIHON_ZEIOFF).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_ZEI).Dan, m_SpdInfo.Fld(fldId.KIHON_ZEI).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT).Dan, m_SpdInfo.Fld(fldId.ZEIRIT).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HIN_NM).Dan, m_SpdInfo.Fld(fldId.Hin_HIN_NM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_JIGYOU_CD).Dan, m_SpdInfo.Fld(fldId.Hin_JIGYOU_CD).Retu, "")
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Dan, m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Dan, m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_RENT).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Dan, m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_HI).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Dan, m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_TUKI).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Dan, m_SpdInfo.Fld(fldId.Hin_HURI_TNK_NUKI_KIHON).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Dan, m_SpdInfo.Fld(fldId.Hin_HGEN_TNK_NUKI_KIHON).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_MESSON_TNK_NUKI).Dan, m_SpdInfo.Fld(fldId.Hin_MESSON_TNK_NUKI).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Dan, m_SpdInfo.Fld(fldId.Hin_MESSON_GEN_TNK_NUKI).Retu, 0)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Dan, m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Retu, 0)
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_TANPIN_FL).Dan, m_SpdInfo.Fld(fldId.Hin_TANPIN_FL).Retu, False)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan, m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Standard).Dan, m_SpdInfo.Fld(fldId.GenTnk_Standard).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_LastSir).Dan, m_SpdInfo.Fld(fldId.GenTnk_LastSir).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_SoukoAvg).Dan, m_SpdInfo.Fld(fldId.GenTnk_SoukoAvg).Retu, 0)

                End Select
            End If

            '原価計算処理詳細設定
            Dim WW_NOBESU As Decimal = 0
            ' For rows cleared by the 412, 413 and Case Else branches, WW_SyoriYmd is the emptied
            ' value here, not the date read from the row.
            Com06.Com06_CalcNobeNissu(txtStartYmd.Text, WW_SyoriYmd, WW_NOBESU)

            '原価
            FK22.FK22_AutoCalc_Genka(WW_DenkuCD, I_HinSyuBnr, WW_Suryo, WW_Kihon_Tanka, WW_Tanka, WW_GenkaSuryo, WW_NOBESU, WW_Genkatanka, WW_Genka, "エラー表示する")
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, WW_Genka)
            SpdInput_On_Genka(PI_FirstRow, False)
            '金額
            FK22.FK22_AutoCalc_Kin_Jyu(WW_DenkuCD, I_HinSyuBnr, WW_Suryo, WW_Kihon_Tanka_G, WW_Tanka, WW_GenkaSuryo, WW_NOBESU, WW_Genkatanka, g_Toksk.KNG_HSU_FL, WW_Kin, "エラー表示する")
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, WW_Kin)
            SpdInput_On_Kin(PI_FirstRow, False)
            '基本原価
            FK22.FK22_AutoCalc_KihonKin(WW_DenkuCD, I_HinSyuBnr, WW_Suryo, WW_Teisei_Tanka, FKDef.genmKngHsuFl.Sisyagonyu, WW_KihonGenka, "エラー表示する")
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, WW_KihonGenka)
            SpdInput_On_KihonGenka(PI_FirstRow, False)
            '基本金額
            FK22.FK22_AutoCalc_KihonKin(WW_DenkuCD, I_HinSyuBnr, WW_Suryo, WW_Teisei_Tanka_G, g_Toksk.KNG_HSU_FL, WW_KihonKin, "エラー表示する")
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, WW_KihonKin)
            SpdInput_On_KihonKin(PI_FirstRow, False)


            ' Cell states are set only after every value on the line is final.
            SpdSetCellState_OneLine(PI_FirstRow)

            '行を追加してよい場合
            If m_GamenKyoka.RowAdd Then
                ' Each slip line spans DanSuu sheet rows and PI_FirstRow is its first one, so this
                ' holds only for the last line. With DanSuu = 2 and RowCount = 10, the last line
                ' starts at row 8.
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    ' A new line is appended only when the last line receives category 490. 490 is
                    ' not among the listed codes, so with WW_SyukkaCnt = 0 the Case Else branch
                    ' has already emptied this line.
                    If WW_DenkuCD = "490" Then
                        ' This unlocks Fld(0) on the line just completed, before the new line is
                        ' appended below it.
                        If m_GamenKyoka.RowDel AndAlso WW_SyukkaCnt = 0 Then
                            '行を削除してよい場合、　かつ、作成ORが0の1行のみのとき、最終行の削除を可能とする
                            spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = False
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, True)
                        End If
                        ' Appending at RowCount puts the new line at the end. Renumbering has to
                        ' follow so that the new line is included.
                        Call SpdAddNewRow(spd1_Main.RowCount)
                        SpdReNumber()
                    End If

                End If

            End If

            '******************************
            '　 全て計算が終わった後に..
            '******************************
            If PI_RefreshTotal = True Then
                ' Totals are refreshed after any new line has been added. When PI_RefreshTotal is
                ' False, the totals are left as they were.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' The StackTrace is built here, so frame 0 names this method and its class, not the
            ' called routine where the exception was thrown.
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            WW_Err = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' The exception is shown, not rethrown. Cells written before the failure keep their
            ' new values and are not restored.
            If WW_Err <> "" Then
                MessageBox.Show(WW_Err, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

End Class

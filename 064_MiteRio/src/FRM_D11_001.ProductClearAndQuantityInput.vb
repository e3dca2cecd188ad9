' Handles edits to one record of the sales-entry spreadsheet spd1_Main. It clears a record's
' product-derived cells when the product code changes, updates the cost when the warehouse changes
' and the warehouse moving-average cost has moved, and recalculates cost, sales and base amounts
' when the quantity changes. Each handler reads a hidden cell to find the record's entry in
' m_SpdHideFldLst, reads and edits that entry, and stores it back at the same index. When a
' computed value is written to a cell and SetCellValue_Decimal reports it through WW_IsSetValue,
' the matching SpdInput_On_* handler is called with totals off, so RefreshTotal runs at most once
' per edit. Exceptions become a message that the Finally block shows.
Option Strict Off
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '************************************************************************************************
    'プログラムID  :FRM_D11_001
    'プログラム名  :売上入力　Form
    '************************************************************************************************

    '========================================================================================
    ' 定数宣言
    '========================================================================================

    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        'スプレッドの品コード変更時のｸﾘｱ処理

        Dim WW_ERR_MSG As String = ""
        Dim WW_idx As Integer
        Dim WW_typSpdHideFld As typSpdHideFld = Nothing

        Try
            'スプレッド分類列位置
            Dim WW_SpdHideFldLstIdx As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)

            ' PI_FirstRow is the first row of the record; each field's Dan is added to it to get
            ' the row and its Retu gives the column. The hidden SpdHideFldLstIdx cell holds this
            ' record's index into m_SpdHideFldLst.
            WW_idx = WW_SpdHideFldLstIdx
            WW_typSpdHideFld = m_SpdHideFldLst(WW_idx)

            ' Product-dependent display cells are blanked so that no value from the previous
            ' product stays next to the new code.
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, "")                    '品コード
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, m_SpdInfo.Fld(fldId.KIKAKU).Retu, "")                    '品名

            '倉庫コード使用
            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                ' The hidden warehouse code and its display cell are cleared only when warehouse
                ' use is enabled in FK01; otherwise the warehouse is kept.
                WW_typSpdHideFld.SOUKO_CD = ""
                SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, "")         '倉庫コード
            End If

            ' Quantity, months, days, unit costs, unit prices and all normal and base amounts are
            ' reset to 0D, so RefreshTotal below no longer counts this record.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, 0D)                    '数量
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANI_NM).Dan, m_SpdInfo.Fld(fldId.TANI_NM).Retu, "")
            WW_typSpdHideFld.HIN_SYU_CD = ""
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_RM).Dan, m_SpdInfo.Fld(fldId.HIN_SYU_RM).Retu, "")        '品種コード
            ' Enum fields are reset to fixed defaults rather than zero: category Hanbai, set flag
            ' Nasi, stock need NotNeed, costing method StandardCost. Later logic that branches on
            ' them, such as the moving-average check in SpdInput_On_Souko, therefore sees the base
            ' case until a new product is loaded.
            WW_typSpdHideFld.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Hanbai
            WW_typSpdHideFld.HAIT_KBN_CD = ""
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Dan, m_SpdInfo.Fld(fldId.HAIT_KBN_NM).Retu, "")    '配賦区分
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, 0D)              '原単価
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, 0D)              '原価金額
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, 0D)
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, 0D)
            WW_typSpdHideFld.SIRSK_CD = ""
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu, "")            '仕入先コード
            WW_typSpdHideFld.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Nasi
            WW_typSpdHideFld.KAZEI_CD = ""
            SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, "")            '課税区分
            ' The tax fields and the product master values cached in the entry (Hin_*) and the
            ' three unit-cost candidates are zeroed, so none of the old product's figures survive.
            WW_typSpdHideFld.ZEIRIT = 0
            WW_typSpdHideFld.ZEIOFF = 0D
            WW_typSpdHideFld.ZEI = 0D
            WW_typSpdHideFld.KIHON_ZEIOFF = 0D
            WW_typSpdHideFld.KIHON_ZEI = 0D
            WW_typSpdHideFld.Hin_JIGYOU_CD = ""
            WW_typSpdHideFld.Hin_TANI_JUR = 0
            WW_typSpdHideFld.Hin_HGEN_TNK_NUKI_RENT = 0
            WW_typSpdHideFld.Hin_HGEN_TNK_NUKI_HI = 0
            WW_typSpdHideFld.Hin_HGEN_TNK_NUKI_TUKI = 0
            WW_typSpdHideFld.Hin_HURI_TNK_NUKI_KIHON = 0
            WW_typSpdHideFld.Hin_MESSON_TNK_NUKI = 0
            WW_typSpdHideFld.Hin_MESSON_GEN_TNK_NUKI = 0
            WW_typSpdHideFld.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed
            WW_typSpdHideFld.Hin_TANPIN_FL = False
            WW_typSpdHideFld.Hin_GENKA_HOU = FKDef.genmGenkaHou.StandardCost
            WW_typSpdHideFld.GenTnk_Standard = 0D
            WW_typSpdHideFld.GenTnk_LastSir = 0D
            WW_typSpdHideFld.GenTnk_SoukoAvg = 0D

            '処理結果格納保持
            m_SpdHideFldLst(WW_idx) = WW_typSpdHideFld

            '項目制御
            SpdSetCellState_OneLine(PI_FirstRow)

            ' The cleared entry has already been stored back and the row's cell states reset by
            ' SpdSetCellState_OneLine. Only then are totals refreshed, and only when the caller
            ' asks.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' The message combines the exception text with the class and method name from the
            ' current stack frame. Exit Sub inside Catch still runs Finally, so the message is
            ' shown exactly once.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub

        Finally

            ' Any non-empty WW_ERR_MSG is shown, whether set in Catch or left by a helper before
            ' an early Exit Sub.
            If WW_ERR_MSG <> "" Then
                MessageBox.Show(WW_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the warehouse of a record changes. For products costed by warehouse moving
    ''' average, it fetches the current average and, for certain slip types, writes a signed unit
    ''' cost to the cost cell, which cascades into SpdInput_On_GenTanka.
    ''' </summary>
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        'スプレッドの倉庫変更時の処理

        Dim WW_ERR_MSG As String = ""
        Dim WW_idx As Integer
        Dim WW_typSpdHideFld As typSpdHideFld = Nothing
        Dim WW_IsSetValue As Boolean = False

        Dim WW_Denku As String
        Dim WW_DenkuIdx As Integer
        Dim WW_SOUKO_CD As String
        Dim WW_HIN_CD As String
        Dim WW_HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim WW_GEN_TNK As Decimal

        Try

            Dim WW_SetGenTnk As Decimal

            'スプレッド分類列位置
            Dim WW_SpdHideFldLstIdx As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)

            WW_idx = WW_SpdHideFldLstIdx
            WW_typSpdHideFld = m_SpdHideFldLst(WW_idx)

            '伝区コード設定保持
            WW_Denku = WW_typSpdHideFld.DENKU_CD

            ' The slip-type index is kept because the sign applied to the unit cost is read from
            ' m_Denku at this index.
            WW_DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, WW_Denku)

            WW_SOUKO_CD = WW_typSpdHideFld.SOUKO_CD

            '商品コード取得
            WW_HIN_CD = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
            WW_HIN_SYU_BNR = WW_typSpdHideFld.HIN_SYU_BNR

            ' The standard unit cost is held as the fallback for when the moving average comes
            ' back as zero.
            WW_GEN_TNK = WW_typSpdHideFld.GenTnk_Standard

            '移動平均を取得
            If WW_typSpdHideFld.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg Then
                Dim WW_TanVal As Decimal = 0D
                ' The data number passed is 0 in either add mode and the existing record's DATA_NO
                ' otherwise. A return of -255 ends the handler, and Finally shows WW_ERR_MSG if it
                ' is non-empty.
                If FK11.FK11_CalcSoukoAvgTnk(If(m_Mode = MyMode.Add_1 OrElse m_Mode = MyMode.Add_2, 0, m_UriOld.DATA_NO), WW_SOUKO_CD, WW_HIN_CD, m_KjnDate.GenkaKjnYmd, WW_TanVal, WW_ERR_MSG) = -255 Then
                    Exit Sub
                End If

                'チェンジイベント発生
                If WW_TanVal <> WW_typSpdHideFld.GenTnk_SoukoAvg Then

                    ' The cell is updated only when the average differs from the one stored in the
                    ' entry. An unchanged average leaves the cost cell alone and starts no
                    ' cascade.
                    WW_typSpdHideFld.GenTnk_SoukoAvg = WW_TanVal
                    m_SpdHideFldLst(WW_idx) = WW_typSpdHideFld

                    ' The cost cell is rewritten only for slip types 510, 520, 511 and 521, and
                    ' only for categories below 101 other than Messon. For other records only the
                    ' stored average is updated.
                    Select Case WW_Denku
                        Case "510", "520", "511", "521"
                            If WW_HIN_SYU_BNR < 101 AndAlso WW_HIN_SYU_BNR <> FKDef.genmHinSyuBnr.Messon Then
                                If WW_TanVal <> 0 Then
                                    ' A non-zero average wins; a zero average falls back to the
                                    ' standard cost.
                                    WW_SetGenTnk = WW_TanVal

                                Else
                                    WW_SetGenTnk = WW_GEN_TNK
                                End If
                                ' The magnitude is kept and the sign comes from the slip type. For
                                ' example, a cost of -120 with TANKA_FUGO of -1 gives 120 × -1 =
                                ' -120, and with TANKA_FUGO of 1 gives 120.
                                WW_SetGenTnk = Math.Abs(WW_SetGenTnk) * m_Denku(WW_DenkuIdx).TANKA_FUGO
                                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu, WW_SetGenTnk, WW_IsSetValue)
                                ' PI_RefreshTotal is passed on, so SpdInput_On_GenTanka decides
                                ' whether totals are refreshed.
                                If WW_IsSetValue Then
                                    SpdInput_On_GenTanka(PI_FirstRow, PI_RefreshTotal)
                                End If
                            End If
                    End Select

                End If
            End If

            ' Stores the entry again on every path that reaches here, including when the average
            ' was unchanged.
            m_SpdHideFldLst(WW_idx) = WW_typSpdHideFld

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub

        Finally

            If WW_ERR_MSG <> "" Then
                MessageBox.Show(WW_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the quantity of a record changes. It recomputes the cost and sales amounts and,
    ''' for new-continuation records, the base cost and base sales amounts. Each result goes into
    ''' its cell, and its own handler follows when the cell is set.
    ''' </summary>
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        'スプレッドの数量変更時処理

        Dim WW_ERR_MSG As String = ""
        Dim WW_idx As Integer
        Dim WW_typSpdHideFld As typSpdHideFld = Nothing
        Dim WW_IsSetValue As Boolean = False

        Dim WW_DENKU_CD As String
        Dim WW_HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim WW_SU_RYO As Decimal
        Dim WW_GEN_TNK As Decimal
        Dim WW_KIN_TNK As Decimal
        Dim WW_Tukisu As Decimal
        Dim WW_Nissu As Decimal
        Dim WW_KIHON_GEN_TNK As Decimal
        Dim WW_KIHON_BAI_TNK As Decimal

        Dim WW_GEN_KIN As Decimal
        Dim WW_TEK_KIN As Decimal
        Dim WW_KIHON_BAI_KIN As Decimal
        Dim WW_KIHON_GEN_KIN As Decimal

        Try

            'スプレッド分類列位置
            Dim WW_SpdHideFldLstIdx As Integer = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)

            WW_idx = WW_SpdHideFldLstIdx
            WW_typSpdHideFld = m_SpdHideFldLst(WW_idx)

            'スプレッドから値を取得（伝区、品種分類、数量、売上単価、原単価）
            WW_DENKU_CD = WW_typSpdHideFld.DENKU_CD

            Call FK07.FK07_GetDenkuIdx(m_Denku, WW_DENKU_CD)

            Call SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
            WW_SU_RYO = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            WW_HIN_SYU_BNR = WW_typSpdHideFld.HIN_SYU_BNR
            Call SpdComm.GetCellValue_Date(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAN_FROM).Dan, m_SpdInfo.Fld(fldId.KIKAN_FROM).Retu)
            Call SpdComm.GetCellValue_Date(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAN_TO).Dan, m_SpdInfo.Fld(fldId.KIKAN_TO).Retu)

            '売上通常
            WW_Tukisu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TUKISU).Dan, m_SpdInfo.Fld(fldId.TUKISU).Retu)
            WW_Nissu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.NISSU).Dan, m_SpdInfo.Fld(fldId.NISSU).Retu)
            ' Unit cost and unit price come from the visible cells, not from the hidden entry, so
            ' values the user typed are used.
            WW_GEN_TNK = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENTANKA).Dan, m_SpdInfo.Fld(fldId.GENTANKA).Retu)
            WW_KIN_TNK = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)

            '基本
            WW_KIHON_GEN_TNK = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu)
            WW_KIHON_BAI_TNK = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu)

            m_SpdHideFldLst(WW_idx) = WW_typSpdHideFld

            '売上原価金額算出 ※号口ＣＳのCellValueChanged内で呼ばれるため、セルに値をセット後通知する

            Call FK23Uri.AutoCalc_Genka(WW_DENKU_CD _
                                       , WW_HIN_SYU_BNR _
                                       , WW_SU_RYO _
                                       , WW_GEN_TNK _
                                       , WW_Tukisu _
                                       , WW_Nissu _
                                       , WW_GEN_KIN _
                                       , False _
                                       , "エラー表示する")

            ' The cost amount is derived by FK23Uri.AutoCalc_Genka from slip type, category,
            ' quantity, unit cost, months and days. SpdInput_On_Genka is passed False so totals
            ' wait until the end of this method.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GENKA).Dan, m_SpdInfo.Fld(fldId.GENKA).Retu, WW_GEN_KIN, WW_IsSetValue)

            If WW_IsSetValue Then
                SpdInput_On_Genka(PI_FirstRow, False)
            End If

            '売上金額算出 ※号口ＣＳのCellValueChanged内で呼ばれるため、セルに値をセット後通知する

            Call FK23Uri.AutoCalc_Kin(WW_DENKU_CD _
                                     , WW_HIN_SYU_BNR _
                                     , WW_SU_RYO _
                                     , WW_KIN_TNK _
                                     , WW_Tukisu _
                                     , WW_Nissu _
                                     , m_Toksk.KNG_HSU_FL _
                                     , WW_TEK_KIN _
                                     , False _
                                     , "エラー表示する")

            ' The sales amount is derived the same way from the unit price, but rounded with the
            ' customer's KNG_HSU_FL. SpdInput_On_Kin also runs without refreshing totals.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, WW_TEK_KIN, WW_IsSetValue)

            If WW_IsSetValue Then
                SpdInput_On_Kin(PI_FirstRow, False)
            End If

            '継続フラグ：新規
            If m_UriNew.KEIZOKU_FL = 0 Then

                '基本原価金額算出 ※号口ＣＳのCellValueChanged内で呼ばれるため、セルに値をセット後通知する
                Call FK22.FK22_AutoCalc_KihonKin(WW_DENKU_CD _
                                                , WW_HIN_SYU_BNR _
                                                , WW_SU_RYO _
                                                , WW_KIHON_GEN_TNK _
                                                , FKDef.genmKngHsuFl.Nyuji _
                                                , WW_KIHON_GEN_KIN _
                                                , "エラー表示する")

                ' Base amounts are recalculated only when KEIZOKU_FL is 0. The base cost amount
                ' uses fixed Nyuji rounding, while the base sales amount below uses the customer's
                ' rounding flag.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, WW_KIHON_GEN_KIN, WW_IsSetValue)
                If WW_IsSetValue Then
                    SpdInput_On_KihonGenka(PI_FirstRow, False)
                End If

                '基本売上金額算出
                Call FK22.FK22_AutoCalc_KihonKin(WW_DENKU_CD _
                                                , WW_HIN_SYU_BNR _
                                                , WW_SU_RYO _
                                                , WW_KIHON_BAI_TNK _
                                                , m_Toksk.KNG_HSU_FL _
                                                , WW_KIHON_BAI_KIN _
                                                , "エラー表示する")

                ' This follows the same pattern as the base cost: the cell is written, and
                ' SpdInput_On_KihonKin runs only when the cell was set, with totals deferred.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIHON_KIN).Dan, m_SpdInfo.Fld(fldId.KIHON_KIN).Retu, WW_KIHON_BAI_KIN, WW_IsSetValue)
                If WW_IsSetValue Then
                    SpdInput_On_KihonKin(PI_FirstRow, False)
                End If

            End If

            ' After every cascade above ran with totals off, this is the single optional refresh
            ' for the edit.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            Exit Sub

        Finally

            If WW_ERR_MSG <> "" Then
                MessageBox.Show(WW_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class

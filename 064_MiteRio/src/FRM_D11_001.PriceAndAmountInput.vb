' Recalculates one detail line of the spd1_Main grid after a price-related cell changes. Each
' handler reads cells from the grid and the line's hidden record from m_SpdHideFldLst, found
' through the index stored in the line's DbtLIdx cell. SpdInput_On_HinSyuBnr resets the line's
' unit costs and prices for its item class, then runs the cost-price, price and base-price
' handlers in turn with total refresh turned off, so totals are recomputed once at its end. The
' price and day-count handlers compute an amount, write it, and pass control to the amount handler
' only when the flag filled in by SetCellValue_Decimal is True; the amount handler then recomputes
' line tax into the hidden record. Every handler catches its own exceptions and shows them in a
' message box instead of rethrowing, and addresses each field as PI_FirstRow plus that field's Dan
' offset, in its Retu column.
Imports GrapeCity.Win.Editors

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports FarPoint.Excel
Imports FarPoint.Win.Spread.Model

Imports System.Reflection

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "明細の計算"
    ''' <summary>
    ''' スプレッド入力後処理 品種分類が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_HinSyuBnr(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True _
                                      , Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' WW_ErrMsg stays empty unless the Catch block fills it, and the Finally block shows a
        ' message only when it is non-empty, so leaving early through Exit Try shows nothing.
        Dim WW_ErrMsg As String = ""

        Dim WW_Dbt_LIdx As Integer
        Dim rtypSpdHideFld As typSpdHideFld = Nothing

        Dim WW_DENKU_CD As String
        Dim WW_DENKU_IDX As Integer

        Dim WW_KIHON_KIN As Decimal
        Dim WW_KIHON_GEN_TNK As Decimal
        Dim WW_KIHON_GENKA As Decimal
        Dim WW_KIHON_GEN_KIN As Decimal
        Dim WW_GEN_TNK As Decimal
        Dim WW_TANKA As Decimal

        Dim WW_Hin_MESSON_TNK_NUKI As Decimal
        Dim WW_Hin_MESSON_GEN_TNK_NUKI As Decimal

        Dim WW_NewSuuryou As Boolean = False

        Try

            Dim WW_TORKSK_CD As String

            ' The DbtLIdx cell holds the index of this line's record in m_SpdHideFldLst; every
            ' handler here uses it to reach the hidden fields that the grid does not show.
            WW_Dbt_LIdx = CInt(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Retu))

            rtypSpdHideFld = Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx)

            WW_DENKU_CD = rtypSpdHideFld.DENKU_CD

            ' This index into m_Denku is used at the end to fetch TANKA_FUGO, the sign applied to
            ' every price written back.
            WW_DENKU_IDX = FK07.FK07_GetDenkuIdx(Me.m_Denku, WW_DENKU_CD)

            'リース系以外は終了
            If WW_DENKU_CD <> "510" AndAlso WW_DENKU_CD <> "520" Then Exit Try


            ' Only slip codes "510" and "520" get this far; for any other code the Exit Try above
            ' leaves every cell and the hidden record untouched. The customer code read here feeds
            ' the selling-price lookup in the Case Else branch.
            WW_TORKSK_CD = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_TorkskCd).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_TorkskCd).Retu)


            Dim W_Hin_SYUBNR As FKDef.genmHinSyuBnr = rtypSpdHideFld.HIN_SYU_BNR
            Dim W_Suryo As Decimal = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Retu)
            Dim W_IttanKeijyoDt As String = SpdComm.GetCellValue_Date(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_IttanKeijyoDt).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_IttanKeijyoDt).Retu)
            Dim W_Niukedt As String = SpdComm.GetCellValue_Date(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_RODT).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_RODT).Retu)

            ' WW_KIHON_GEN_TNK and WW_KIHON_GENKA are read from the TUKISU and NISSU cells and,
            ' when a branch clears them, written back to those same cells.
            WW_KIHON_GEN_TNK = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.TUKISU).Dan, Me.m_SpdInfo.Fld(fldId.TUKISU).Retu)
            WW_KIHON_GENKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.NISSU).Dan, Me.m_SpdInfo.Fld(fldId.NISSU).Retu)
            WW_GEN_TNK = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_GenTnk).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_GenTnk).Retu)
            WW_TANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Retu)
            ' WW_KIHON_KIN is read from the KIHON_GENTANKA cell and WW_KIHON_GEN_KIN from the
            ' KIHON_TANKA cell; the sign step below writes each back to the cell it came from.
            WW_KIHON_KIN = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, Me.m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu)
            WW_KIHON_GEN_KIN = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan, Me.m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu)

            Dim W_G_GenkaHou As FKDef.genmGenkaHou = rtypSpdHideFld.Hin_GENKA_HOU
            ' These per-record tax-excluded price and cost values are used only by the Messon
            ' branch.
            WW_Hin_MESSON_TNK_NUKI = rtypSpdHideFld.Hin_MESSON_TNK_NUKI
            WW_Hin_MESSON_GEN_TNK_NUKI = rtypSpdHideFld.Hin_MESSON_GEN_TNK_NUKI


            ' Each branch leaves its results in WW_GEN_TNK, WW_TANKA, WW_KIHON_KIN and
            ' WW_KIHON_GEN_KIN. The rent branches have empty bodies, so those four keep the values
            ' just read from the grid and only the sign step below changes them.
            Select Case W_Hin_SYUBNR

                Case FKDef.genmHinSyuBnr.Messon
                    ' For Messon the distribution code is cleared both in the record and in its
                    ' cell, so the two stay in step.
                    rtypSpdHideFld.HAIT_KBN_CD = ""
                    SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_HaiTKbn).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_HaiTKbn).Retu, "", False)

                    ' Assigning Nothing to a Decimal gives 0, so this writes 0 into the TUKISU
                    ' cell; NISSU is cleared the same way next.
                    WW_KIHON_GEN_TNK = Nothing
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.TUKISU).Dan, Me.m_SpdInfo.Fld(fldId.TUKISU).Retu, WW_KIHON_GEN_TNK, False)

                    WW_KIHON_GENKA = Nothing
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.NISSU).Dan, Me.m_SpdInfo.Fld(fldId.NISSU).Retu, WW_KIHON_GENKA, False)

                    WW_GEN_TNK = WW_Hin_MESSON_GEN_TNK_NUKI
                    WW_TANKA = WW_Hin_MESSON_TNK_NUKI
                    WW_KIHON_KIN = 0   '0円
                    WW_KIHON_GEN_KIN = 0   '0円

                    'リース
                Case FKDef.genmHinSyuBnr.Rent_Ikkatu,
                    FKDef.genmHinSyuBnr.Rent_HigimeIkkatu

                    'リース
                Case FKDef.genmHinSyuBnr.Rent_Higime

                    'リース
                Case FKDef.genmHinSyuBnr.Rent_TukigimeOnly,
                    FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew

                    '上記以外
                    '原価方法
                Case Else
                    ' A blank distribution code is set to "1000" and the cell shows the name found
                    ' for that code in m_HaitKbn; a code already present is kept as it is.
                    If rtypSpdHideFld.HAIT_KBN_CD.Trim = "" Then
                        rtypSpdHideFld.HAIT_KBN_CD = "1000"
                        SpdComm.SetCellValue_String(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_HaiTKbn).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_HaiTKbn).Retu _
                                     , Me.m_HaitKbn(FK07.FK07_GetHaiHenIdx(Me.m_HaitKbn, rtypSpdHideFld.HAIT_KBN_CD, 0)).HAIHEN_NM, False)
                    End If

                    ' As in the Messon branch, TUKISU and NISSU are cleared to 0 for every class
                    ' that is not one of the rent classes.
                    WW_KIHON_GEN_TNK = Nothing
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.TUKISU).Dan, Me.m_SpdInfo.Fld(fldId.TUKISU).Retu, WW_KIHON_GEN_TNK, False)

                    WW_KIHON_GENKA = Nothing
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.NISSU).Dan, Me.m_SpdInfo.Fld(fldId.NISSU).Retu, WW_KIHON_GENKA, False)

                    ' The cost price is chosen by the record's costing method; any method other
                    ' than the two named here uses the standard cost.
                    Select Case W_G_GenkaHou
                        '個別仕入れのa)
                        Case FKDef.genmGenkaHou.LastSir

                            WW_GEN_TNK = rtypSpdHideFld.GenTnk_LastSir

                            '総庫内平均のa)
                        Case FKDef.genmGenkaHou.SoukoMovingAvg

                            WW_GEN_TNK = rtypSpdHideFld.GenTnk_SoukoAvg
                            ' A zero moving average falls back to the standard cost:
                            ' GenTnk_SoukoAvg 0 with GenTnk_Standard 850 gives 850, while an
                            ' average of 812 is used unchanged.
                            If WW_GEN_TNK = 0 Then
                                WW_GEN_TNK = rtypSpdHideFld.GenTnk_Standard
                            End If

                            'その他
                        Case Else

                            WW_GEN_TNK = rtypSpdHideFld.GenTnk_Standard

                    End Select


                    ' The selling-price lookup gets arguments prepared by SetFK08UriTnkArg plus
                    ' the customer code read above; WW_TANKA goes in still holding the grid's
                    ' current price.
                    Dim W_UriTnkArg As FK08.gtypFK08UriTnkArg = Nothing
                    SetFK08UriTnkArg(W_UriTnkArg)
                    FK08.GetUriTnk_Hanbai(W_UriTnkArg, WW_TORKSK_CD, WW_TANKA, FK08.FK08GetUriTnk_SorceTable.None)


                    ' Base price and base cost become 0 for these classes, so the base amounts
                    ' recomputed below follow from zero prices.
                    WW_KIHON_KIN = Nothing
                    WW_KIHON_GEN_KIN = Nothing

            End Select


            ''伝票区分(符号）を反映

            WW_GEN_TNK = Math.Abs(WW_GEN_TNK) * m_Denku(WW_DENKU_IDX).TANKA_FUGO
            ' Each price is made positive with Math.Abs and multiplied by the slip type's
            ' TANKA_FUGO, so its sign follows the slip code whatever sign it had before: -120 with
            ' TANKA_FUGO 1 becomes 120, and 120 with TANKA_FUGO -1 becomes -120.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_GenTnk).Dan _
                         , Me.m_SpdInfo.Fld(C_TyFld.C_GenTnk).Retu, WW_GEN_TNK, WW_NewSuuryou)

            WW_TANKA = Math.Abs(WW_TANKA) * m_Denku(WW_DENKU_IDX).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Dan _
                         , Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Retu, WW_TANKA, WW_NewSuuryou)

            ' The base price and base cost get the same sign treatment and go back to the cells
            ' they were read from.
            WW_KIHON_KIN = Math.Abs(WW_KIHON_KIN) * m_Denku(WW_DENKU_IDX).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan _
                         , Me.m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu, WW_KIHON_KIN, False)

            WW_KIHON_GEN_KIN = Math.Abs(WW_KIHON_GEN_KIN) * m_Denku(WW_DENKU_IDX).TANKA_FUGO
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.KIHON_TANKA).Dan _
                         , Me.m_SpdInfo.Fld(fldId.KIHON_TANKA).Retu, WW_KIHON_GEN_KIN, False)

            ' The edited record goes back into m_SpdHideFldLst at the same index before the
            ' handlers below run, because each of them reads the record from the list again.
            Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx) = rtypSpdHideFld

            ' Each dependent handler recomputes its own amount with PI_RefreshTotal False, so none
            ' refreshes totals; the single RefreshTotal below covers them all. The cost handler
            ' runs first, then the price handler, then the two base handlers.
            SpdInput_On_GenTanka(PI_FirstRow, False)
            SpdInput_On_Tanka(PI_FirstRow, False)
            SpdInput_On_KihonGenTanka(PI_FirstRow, False)
            SpdInput_On_KihonTanka(PI_FirstRow, False)

            '項目の状態制御
            SpdSetCellState_OneLine(PI_FirstRow)

            ' The caller decides through PI_RefreshTotal whether totals are refreshed here, which
            ' lets a caller that edits several lines refresh once at the end.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message lists the
            ' exception text, then this class and method name.
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                ' The error is shown and swallowed; the caller carries on as if the recalculation
                ' had finished.
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' スプレッド入力後処理 日数が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_RefreshTotal"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Nissu(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Same error pattern as above: the message is built in Catch and shown only from Finally.
        Dim WW_ErrMsg As String = ""

        Dim WW_Dbt_LIdx As Integer
        Dim rtypSpdHideFld As typSpdHideFld = Nothing

        Dim WW_SURYO, WW_TANKA As Decimal
        Dim WW_Tukisu, WW_Nissu As Decimal
        Dim WW_CalcKIN As Decimal

        Dim WW_NewKin As Boolean = False

        Try

            ' The record is needed here only for its slip code and item class, which select the
            ' amount formula.
            WW_Dbt_LIdx = CInt(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Retu))

            rtypSpdHideFld = Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx)


            ' Only slip codes "512" and "522" recompute the amount when the day count changes; any
            ' other code leaves the amount cell as it is.
            Select Case rtypSpdHideFld.DENKU_CD
                Case "512", "522"
                Case Else
                    Exit Try
            End Select


            WW_SURYO = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Retu)
            WW_Tukisu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.TUKISU).Dan, Me.m_SpdInfo.Fld(fldId.TUKISU).Retu)
            WW_Nissu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.NISSU).Dan, Me.m_SpdInfo.Fld(fldId.NISSU).Retu)
            WW_TANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Retu)

            ' The amount comes from slip code, item class, quantity, unit price, TUKISU and NISSU,
            ' together with the customer's KNG_HSU_FL flag; the same call is used by
            ' SpdInput_On_Tanka.
            Call FK23Uri.AutoCalc_Kin(rtypSpdHideFld.DENKU_CD, rtypSpdHideFld.HIN_SYU_BNR, WW_SURYO, WW_TANKA, WW_Tukisu, WW_Nissu, m_Toksk.KNG_HSU_FL, WW_CalcKIN, False, "エラー表示する")

            ' WW_NewKin is passed with the write and tested next. SpdInput_On_Kin, which
            ' recomputes tax and totals, runs only when it comes back True, so when it stays False
            ' no totals refresh happens here even if PI_RefreshTotal is True.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_KIN).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_KIN).Retu, WW_CalcKIN, WW_NewKin)

            If WW_NewKin Then
                SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッド入力後処理 原価単価が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim WW_ErrMsg As String = ""

        Dim WW_Dbt_LIdx As Integer
        Dim rtypSpdHideFld As typSpdHideFld = Nothing

        Dim WW_SURYO, WW_GENTANKA As Decimal
        Dim WW_Tukisu, WW_Nissu As Decimal
        Dim WW_CalcGENKIN As Decimal

        Dim WW_NewKin As Boolean = False

        Try

            ' Unlike SpdInput_On_Nissu there is no slip-code filter, so the cost amount is
            ' recomputed for every line.
            WW_Dbt_LIdx = CInt(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Retu))
            rtypSpdHideFld = Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx)


            WW_SURYO = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Retu)
            WW_Tukisu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.TUKISU).Dan, Me.m_SpdInfo.Fld(fldId.TUKISU).Retu)
            WW_Nissu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.NISSU).Dan, Me.m_SpdInfo.Fld(fldId.NISSU).Retu)

            WW_GENTANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_GenTnk).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_GenTnk).Retu)

            ' The cost amount takes the same inputs as the selling amount but no customer flag;
            ' the result lands in WW_CalcGENKIN.
            Call FK23Uri.AutoCalc_Genka(rtypSpdHideFld.DENKU_CD, rtypSpdHideFld.HIN_SYU_BNR, WW_SURYO, WW_GENTANKA, WW_Tukisu, WW_Nissu, WW_CalcGENKIN, False, "エラー表示する")
            ' The result goes into the GENKA cell, and SpdInput_On_Genka runs only when WW_NewKin
            ' comes back True; when it stays False no totals refresh happens on this path.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.GENKA).Dan, Me.m_SpdInfo.Fld(fldId.GENKA).Retu, WW_CalcGENKIN, WW_NewKin)

            If WW_NewKin Then
                SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
            End If


        Catch ex As Exception
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッド入力後処理 単価が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim WW_ErrMsg As String = ""

        Dim WW_Dbt_LIdx As Integer
        Dim rtypSpdHideFld As typSpdHideFld = Nothing

        Dim WW_SURYO, WW_TANKA As Decimal
        Dim WW_Tukisu, WW_Nissu As Decimal
        Dim WW_CalcKIN As Decimal

        Dim WW_NewKin As Boolean = False

        Try

            ' This handler also serves SpdInput_On_HinSyuBnr, which calls it with PI_RefreshTotal
            ' False after resetting the unit price.
            WW_Dbt_LIdx = CInt(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Retu))
            rtypSpdHideFld = Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx)


            WW_SURYO = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Retu)
            WW_Tukisu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.TUKISU).Dan, Me.m_SpdInfo.Fld(fldId.TUKISU).Retu)
            WW_Nissu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.NISSU).Dan, Me.m_SpdInfo.Fld(fldId.NISSU).Retu)
            WW_TANKA = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_TanKa).Retu)

            ' Same amount calculation as SpdInput_On_Nissu but without the slip-code filter, so a
            ' price change on any line, like a day-count change on a "512" or "522" line, goes
            ' through the same formula.
            Call FK23Uri.AutoCalc_Kin(rtypSpdHideFld.DENKU_CD, rtypSpdHideFld.HIN_SYU_BNR, WW_SURYO, WW_TANKA, WW_Tukisu, WW_Nissu, m_Toksk.KNG_HSU_FL, WW_CalcKIN, False, "エラー表示する")
            ' The result goes into the KIN cell; the tax step in SpdInput_On_Kin follows only when
            ' WW_NewKin comes back True.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_KIN).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_KIN).Retu, WW_CalcKIN, WW_NewKin)

            If WW_NewKin Then
                SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If


        Catch ex As Exception
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' スプレッド入力後処理 原価金額が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim WW_ErrMsg As String = ""

        Try

            ' The cost amount has no tax step, so this handler only refreshes totals, and only
            ' when the caller asks for it.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception

            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name

        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' スプレッド入力後処理 金額が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim WW_ErrMsg As String = ""

        Dim WW_Dbt_LIdx As Integer
        Dim rtypSpdHideFld As typSpdHideFld = Nothing

        Dim WW_KIN As Decimal

        Try

            ' The record is taken from the list because the tax results are stored in it rather
            ' than in visible cells.
            WW_Dbt_LIdx = CInt(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Retu))
            rtypSpdHideFld = Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx)

            WW_KIN = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_KIN).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_KIN).Retu)

            ' Line tax is computed from the amount, the target's TAX_PROC_FL, the customer's
            ' TAX_HSU_FL and the record's ZEIRIT and ZEIOFF; ZEI is passed so the call can set the
            ' line tax.
            Call FK22.FK22_AutoCalc_LineZei(WW_KIN, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, rtypSpdHideFld.ZEIRIT, rtypSpdHideFld.ZEIOFF, rtypSpdHideFld.ZEI, "エラー表示する")

            ' Storing the record back keeps the tax figures in m_SpdHideFldLst for the total
            ' refresh below and for later handlers that read the record again.
            Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx) = rtypSpdHideFld

            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッド入力後処理 基本原価単価が入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonGenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        Dim WW_ErrMsg As String = ""

        Dim WW_Dbt_LIdx As Integer
        Dim rtypSpdHideFld As typSpdHideFld = Nothing

        Dim WW_SURYO, WW_KihonGentanka As Decimal
        Dim WW_KIHONGENKIN As Decimal

        Dim WW_NewKin As Boolean = False

        Try

            ' Base amounts use only quantity and base unit cost, so TUKISU and NISSU are not read
            ' here.
            WW_Dbt_LIdx = CInt(SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_DbtLIdx).Retu))
            rtypSpdHideFld = Me.m_SpdHideFldLst.Item(WW_Dbt_LIdx)

            WW_SURYO = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Dan, Me.m_SpdInfo.Fld(C_TyFld.C_Suryo).Retu)
            WW_KihonGentanka = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Dan, Me.m_SpdInfo.Fld(fldId.KIHON_GENTANKA).Retu)

            ' The fraction flag is fixed to genmKngHsuFl.Tikan rather than taken from the
            ' customer, so the base cost amount does not depend on the customer's KNG_HSU_FL
            ' setting.
            Call FK22.FK22_AutoCalc_KihonKin(rtypSpdHideFld.DENKU_CD, rtypSpdHideFld.HIN_SYU_BNR, WW_SURYO, WW_KihonGentanka, FKDef.genmKngHsuFl.Tikan, WW_KIHONGENKIN, "エラー表示する")

            ' The result goes into the KIHON_GENKA cell, and SpdInput_On_KihonGenka runs only when
            ' WW_NewKin comes back True, passing PI_RefreshTotal on unchanged.
            SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + Me.m_SpdInfo.Fld(fldId.KIHON_GENKA).Dan, Me.m_SpdInfo.Fld(fldId.KIHON_GENKA).Retu, WW_KIHONGENKIN, WW_NewKin)

            If WW_NewKin Then
                SpdInput_On_KihonGenka(PI_FirstRow, PI_RefreshTotal)
            End If


        Catch ex As Exception
            Dim WW_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_StackFrame.GetMethod.ReflectedType.ToString() & vbCrLf & WW_StackFrame.GetMethod.Name
        Finally
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class

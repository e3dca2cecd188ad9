' Recomputes the derived money cells of one record in the spread spd1_Main after one of its cells
' is edited, writes each result back and moves on to the handler of the cell it changed. Each
' handler reads its inputs from the record whose first spread row is PI_FirstRow, using
' m_SpdInfo.Fld to locate each column, passes them to FK22 calculation routines and writes the
' results back through SpdComm. There are two parallel chains. The months/days, unit cost and unit
' price handlers feed GENKA and KIN, and KIN feeds ZEIOFF and ZEI. The KIHON handlers feed
' KIHON_GENKA, KIHON_KIN, KIHON_ZEIOFF and KIHON_ZEI in the same way. Each handler catches its own
' exceptions and shows them in a message box, so an error in a downstream handler is reported
' there and its caller carries on.
Imports FarPoint.Win
Imports FK_Common.Kcm_Const
Imports VBReport.Document

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region " 定数・変数の定義 "

#End Region

#Region " スプレッド処理 "

    ''' <summary>
    ''' スプレッド入力・月数、日数変更処理 ---------------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Tukisu_Nissu(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Handles a change to TUKISU or NISSU. It recalculates both GENKA and KIN, because both
        ' FK22 calls take the months, the days and the period value from Com06. It then recolours
        ' the record and refreshes totals. Downstream handlers get False, so RefreshTotal runs at
        ' most once, at the end of this method, rather than once per changed cell.
        Dim wMsg As String = ""
        ' Shared by both writes below. It is handed to SetCellValue_Decimal for GENKA and again
        ' for KIN, and each time it is tested right after that write to decide whether the next
        ' handler runs.
        Dim wChangeFl As Boolean = False
        Dim strSpecKata As String
        ' The integer read from the HIN_SYU_BNR cell is assigned straight to this enum-typed
        ' variable and passed on to every FK22 call.
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim decSuu As Decimal
        Dim strMinDate As String
        Dim decTukisu As Decimal
        Dim decNissu As Decimal
        Dim decHyoTuNgk As Decimal
        Dim decTanka As Decimal
        Dim decSyoKei As Decimal
        Dim decGenTUnit As Decimal
        Dim decFrNobeTuNgk As Decimal
        ' Receives the amount result that is written to KIN.
        Dim decFrNobeTuNgk_Calc As Decimal
        ' Receives the cost result that is written to GENKA.
        Dim decFrGenKin As Decimal

        ' Every cell read below addresses the record as PI_FirstRow plus the field's .Dan, with
        ' .Retu as the column. For example, with PI_FirstRow 12 and a field whose .Dan is 1, the
        ' value comes from spread row 13.
        Try
            '現在の単価取得
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                ' The DENKU_CD text goes to each FK22 calculation as its first argument.
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '見積数量取得
            With m_SpdInfo.Fld(fldId.SUR)
                decSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'DateFr取得
            With m_SpdInfo.Fld(fldId.HENK_YMD)
                ' The HENK_YMD date is kept as a String and passed to Com06 together with the
                ' screen's txtStartYmd text.
                strMinDate = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.TUKISU)
                decTukisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.NISSU)
                decNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'スプレッド上に表示されている適用表建単価を取得→標準/特別区分。
            With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                ' The HOSYO_NISSU cell supplies decHyoTuNgk here, and that value is passed to both
                ' FK22 calculations below.
                decHyoTuNgk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '単位原価取得
            With m_SpdInfo.Fld(fldId.GENTANKA)
                ' GENTANKA feeds only the cost calculation, and TANKA below feeds only the amount
                ' calculation.
                decGenTUnit = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '単価取得
            With m_SpdInfo.Fld(fldId.TANKA)
                decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            ' Starts from 0. Com06_CalcNobeNissu receives it with txtStartYmd, the HENK_YMD date,
            ' months and days, and whatever it holds afterwards is the period value given to both
            ' FK22 calls.
            decFrNobeTuNgk = 0
            '延べ月日金額
            Call Com06.Com06_CalcNobeNissu(txtStartYmd.Text, strMinDate, decFrNobeTuNgk, decTukisu, decNissu)
            '原価金額の算出
            FK22.FK22_AutoCalc_Genka(strSpecKata, intHinSyuBnr, decSuu, decGenTUnit, decTukisu, decNissu, decFrNobeTuNgk, decHyoTuNgk, decFrGenKin, "エラー表示する")
            '再表示
            With m_SpdInfo.Fld(fldId.GENKA)
                ' The cost and amount calculations do not read each other's result, so writing
                ' GENKA before KIN only fixes the order in which their follow-up handlers run.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decFrGenKin, wChangeFl)
            End With
            ' Called with False, SpdInput_On_Genka skips its only action, the RefreshTotal call,
            ' so totals for this edit come solely from the end of this method.
            If wChangeFl Then
                '値の変更にて「単位原価」　イベント実行
                SpdInput_On_Genka(PI_FirstRow, False)
            End If

            '金額(順)
            FK22.FK22_AutoCalc_Kin_Jyu( _
                 strSpecKata, intHinSyuBnr _
                 , decSuu, decTanka, decTukisu, decNissu, decFrNobeTuNgk, decHyoTuNgk _
                 , m_Toksk.KNG_HSU_FL, decFrNobeTuNgk_Calc, "エラー表示する")
            ' m_Toksk.KNG_HSU_FL is passed to the amount calculation only, not to the cost
            ' calculation above.
            With m_SpdInfo.Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decFrNobeTuNgk_Calc, wChangeFl)
            End With
            ' A changed KIN recalculates the tax cells through SpdInput_On_Kin. False keeps that
            ' handler from refreshing totals, since this method does so itself after recolouring.
            If wChangeFl Then
                SpdInput_On_Kin(PI_FirstRow, False)
            End If

            'スプレッド行の色付け
            Call SpdSetCellState_OneLine(PI_FirstRow)
            'トータル処理
            If PI_RefreshTotal = True Then
                ' Reached once per call, after GENKA, KIN and any tax cells of the record have
                ' been rewritten. A caller updating many records can pass False and refresh once
                ' afterwards.
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself, so the message names this
            ' method and its class, not the place inside FK22 or SpdComm where the exception
            ' arose.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' wMsg is filled only in Catch, so the box appears only after an exception. Nothing is
            ' rethrown, so whoever called this handler continues normally.
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・原単位変更処理 ------------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Handles an edit of GENTANKA. It recomputes only GENKA, from the same inputs as
        ' SpdInput_On_Tukisu_Nissu, and leaves KIN and the tax cells untouched.
        Dim wMsg As String = ""
        Dim wChangeFl As Boolean = False
        Dim strSpecKata As String
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim decSuu As Decimal
        Dim strMinDate As String
        Dim decTukisu As Decimal
        Dim decNissu As Decimal
        Dim decHyoTuNgk As Decimal
        Dim decTanka As Decimal
        Dim decSyoKei As Decimal
        Dim decGenTUnit As Decimal
        Dim decFrNobeTuNgk As Decimal
        Dim decFrNobeTuNgk_Calc As Decimal
        Dim decFrGenKin As Decimal

        Try
            '現在の単価取得
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '見積数量取得
            With m_SpdInfo.Fld(fldId.SUR)
                decSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'DateFr取得
            With m_SpdInfo.Fld(fldId.HENK_YMD)
                strMinDate = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.TUKISU)
                decTukisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.NISSU)
                decNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'スプレッド上に表示されている適用表建単価を取得→標準/特別区分。
            With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                decHyoTuNgk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '単位原価取得
            With m_SpdInfo.Fld(fldId.GENTANKA)
                decGenTUnit = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            decFrNobeTuNgk = 0
            '延べ月日金額
            Call Com06.Com06_CalcNobeNissu(txtStartYmd.Text, strMinDate, decFrNobeTuNgk, decTukisu, decNissu)
            '原価金額の算出
            FK22.FK22_AutoCalc_Genka(strSpecKata, intHinSyuBnr, decSuu, decGenTUnit, decTukisu, decNissu, decFrNobeTuNgk, decHyoTuNgk, decFrGenKin, "エラー表示する")
            '再表示
            With m_SpdInfo.Fld(fldId.GENKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decFrGenKin, wChangeFl)
            End With
            ' The caller's PI_RefreshTotal is passed on here, so SpdInput_On_Genka refreshes the
            ' totals when GENKA changed. An unchanged GENKA ends the chain without any refresh.
            If wChangeFl Then
                '値の変更にて「単位原価」　イベント実行
                SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・単価変更処理 ------------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Handles an edit of TANKA. It recomputes only KIN from quantity, price, months, days and
        ' the period value, and if KIN changed it continues in SpdInput_On_Kin.
        Dim wMsg As String = ""
        Dim wChangeFl As Boolean = False
        Dim strSpecKata As String
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim decSuu As Decimal
        Dim strMinDate As String
        Dim decTukisu As Decimal
        Dim decNissu As Decimal
        Dim decHyoTuNgk As Decimal
        Dim decTanka As Decimal
        Dim decSyoKei As Decimal
        Dim decGenTUnit As Decimal
        Dim decFrNobeTuNgk As Decimal
        Dim decFrNobeTuNgk_Calc As Decimal
        Dim decFrGenKin As Decimal

        Try
            '現在の単価取得
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '見積数量取得
            With m_SpdInfo.Fld(fldId.SUR)
                decSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'DateFr取得
            With m_SpdInfo.Fld(fldId.HENK_YMD)
                strMinDate = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.TUKISU)
                decTukisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.NISSU)
                decNissu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            'スプレッド上に表示されている適用表建単価を取得→標準/特別区分。
            With m_SpdInfo.Fld(fldId.HOSYO_NISSU)
                decHyoTuNgk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '単価取得
            With m_SpdInfo.Fld(fldId.TANKA)
                decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            decFrNobeTuNgk = 0
            '延べ月日金額
            Call Com06.Com06_CalcNobeNissu(txtStartYmd.Text, strMinDate, decFrNobeTuNgk, decTukisu, decNissu)
            '金額(順)
            FK22.FK22_AutoCalc_Kin_Jyu( _
                 strSpecKata, intHinSyuBnr _
                 , decSuu, decTanka, decTukisu, decNissu, decFrNobeTuNgk, decHyoTuNgk _
                 , m_Toksk.KNG_HSU_FL, decFrNobeTuNgk_Calc, "エラー表示する")
            With m_SpdInfo.Fld(fldId.KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decFrNobeTuNgk_Calc, wChangeFl)
            End With
            ' Example with PI_RefreshTotal True: if writing the new KIN leaves wChangeFl True,
            ' SpdInput_On_Kin rewrites ZEIOFF and ZEI and calls RefreshTotal. If wChangeFl stays
            ' False, nothing further runs and totals are not refreshed.
            If wChangeFl Then
                SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・単位原価変更処理 ----------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' End of the cost chain. It recalculates nothing and only calls RefreshTotal when
        ' PI_RefreshTotal is True. Called with False, as SpdInput_On_Tukisu_Nissu does, it returns
        ' without doing anything.
        Dim wMsg As String = ""

        Try
            '集計
            If PI_RefreshTotal = True Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・金額変更処理 --------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Handles a change of KIN. It reads KIN and the ZEIRIT rate and lets FK22_AutoCalc_LineZei
        ' compute a tax amount and a subtotal with the flags m_Target.TAX_PROC_FL and
        ' m_Toksk.TAX_HSU_FL. It is reached from SpdInput_On_Tukisu_Nissu and SpdInput_On_Tanka
        ' whenever they change KIN.
        Dim wMsg As String = ""
        Dim strSpecKata As String
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        ' Holds the KIN cell value, the base handed to the tax calculation.
        Dim decGenKin As Decimal
        ' The ZEIRIT rate is read as an Integer.
        Dim intZei_Rt As Integer
        Dim decZeiKin As Decimal
        Dim decSyoKei As Decimal

        Try
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.KIN)
                decGenKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.ZEIRIT)
                intZei_Rt = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '税金額・小計の算出
            Call FK22.FK22_AutoCalc_LineZei(decGenKin, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, intZei_Rt, decZeiKin, decSyoKei, "エラー表示する")
            '再表示
            With m_SpdInfo.Fld(fldId.ZEIOFF)
                ' Here the tax amount goes to ZEIOFF and the subtotal to ZEI. Neither write takes
                ' a change flag, so these cells never trigger another handler, and only
                ' RefreshTotal can follow.
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decZeiKin)
            End With
            With m_SpdInfo.Fld(fldId.ZEI)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decSyoKei)
            End With

            '集計
            If PI_RefreshTotal = True Then
                ' Skipped when called from SpdInput_On_Tukisu_Nissu, which refreshes the totals
                ' itself after recolouring the record.
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・基本原単価変更処理 ----------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonGenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Handles an edit of KIHON_GENTANKA. It passes the quantity and this price to
        ' FK22_AutoCalc_KihonKin, the routine SpdInput_On_KihonTanka also uses, and writes the
        ' result to KIHON_GENKA. No months, days or period value enter this calculation.
        Dim wMsg As String = ""
        Dim wChangeFl As Boolean = False
        Dim strSpecKata As String
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim decSuu As Decimal                   '「見積数量」
        Dim decKihonGenTanka As Decimal         '「基本原単価」
        Dim decKihonGenKin As Decimal           '「基本原価金額」


        Try
            '現在の単価取得
            With m_SpdInfo.Fld(fldId.DENKU_CD)     '「Spec,型式,仕様」取得
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)        '「品種分」取得
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.SUR)          '「見積数量」取得
                decSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.KIHON_GENTANKA)    '「基本原単価」取得
                decKihonGenTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With


            '原価金額の算出
            FK22.FK22_AutoCalc_KihonKin(strSpecKata, intHinSyuBnr, decSuu, decKihonGenTanka, 2, decKihonGenKin, "エラー表示する")
            '再表示
            With m_SpdInfo.Fld(fldId.KIHON_GENKA)
                ' The result comes from a call that passes the fixed value 2 in the slot where
                ' SpdInput_On_KihonTanka passes m_Toksk.KNG_HSU_FL, so this cell does not follow
                ' that m_Toksk flag.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKihonGenKin, wChangeFl)
            End With
            ' A changed KIHON_GENKA leads only to SpdInput_On_KihonGenka with the caller's
            ' PI_RefreshTotal. No tax is calculated on this cell.
            If wChangeFl Then
                '値の変更にて「単位原価」　イベント実行
                SpdInput_On_KihonGenka(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・基本単価変更処理 ------------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Handles an edit of KIHON_TANKA. It computes the basic amount from quantity and price
        ' with m_Toksk.KNG_HSU_FL, writes it to KIHON_KIN and, on change, continues to
        ' SpdInput_On_KihonKin for the basic tax cells.
        Dim wMsg As String = ""
        Dim wChangeFl As Boolean = False
        Dim strSpecKata As String               '「Spec.型式.仕様」
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr '「品種分」
        Dim decSuu As Decimal                   '「見積数量」
        ' Holds the KIHON_TANKA cell value here, not the HOSYO_NISSU value that the same name
        ' holds in the other handlers.
        Dim decHyoTuNgk As Decimal              '「基本単価」
        Dim decKihonGenKin As Decimal           '「基本金額(順)」

        Try
            '現在の単価取得
            With m_SpdInfo.Fld(fldId.DENKU_CD)     '「Spec,型式,仕様」取得
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)        '「品種分」取得
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.SUR)          '「見積数量」取得
                decSuu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.KIHON_TANKA)    '「基本単価」取得
                decHyoTuNgk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '基本金額(順)
            FK22.FK22_AutoCalc_KihonKin(strSpecKata, intHinSyuBnr, decSuu, decHyoTuNgk, m_Toksk.KNG_HSU_FL, decKihonGenKin, "エラー表示する")
            With m_SpdInfo.Fld(fldId.KIHON_KIN)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKihonGenKin, wChangeFl)
            End With
            ' Example with PI_RefreshTotal True: an edit that changes KIHON_KIN runs
            ' SpdInput_On_KihonKin, which writes KIHON_ZEIOFF and KIHON_ZEI and then calls
            ' RefreshTotal once.
            If wChangeFl Then
                SpdInput_On_KihonKin(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・基本単位原価変更処理 ----------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonGenka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' End of the basic cost chain, like SpdInput_On_Genka: it only calls RefreshTotal, and
        ' only when PI_RefreshTotal is True.
        Dim wMsg As String = ""

        Try
            '集計
            If PI_RefreshTotal = True Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッド入力・基本金額変更処理 --------------------------------------------------------------------------------------------------
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド先頭行</param>
    ''' <param name="PI_RefreshTotal">真：集計更新する（初期値）</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonKin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Tax step of the basic chain. It makes the same FK22_AutoCalc_LineZei call with the same
        ' flags as SpdInput_On_Kin, but the base is KIHON_KIN and the results go to KIHON_ZEIOFF
        ' and KIHON_ZEI. The rate still comes from the record's ZEIRIT cell.
        Dim wMsg As String = ""
        Dim strSpecKata As String
        Dim intHinSyuBnr As FKDef.genmHinSyuBnr
        Dim decGenKin As Decimal
        Dim intZei_Rt As Integer
        Dim decZeiKin As Decimal
        Dim decSyoKei As Decimal

        Try
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                strSpecKata = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)        '【品種分】
                intHinSyuBnr = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.KIHON_KIN)      '【基本金額(順)】
                decGenKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.ZEIRIT)       '【税率】
                intZei_Rt = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '税金額・小計の算出
            Call FK22.FK22_AutoCalc_LineZei(decGenKin, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, intZei_Rt, decZeiKin, decSyoKei, "エラー表示する")

            '再表示
            With m_SpdInfo.Fld(fldId.KIHON_ZEIOFF)   '【基本スプレッド上表示】
                ' As in SpdInput_On_Kin, these writes take no change flag, so the basic chain ends
                ' here and only RefreshTotal may follow.
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decZeiKin)
            End With
            With m_SpdInfo.Fld(fldId.KIHON_ZEI)   '【基本スプレッド上表示】
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decSyoKei)
            End With

            '集計
            If PI_RefreshTotal = True Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' If FK22_AutoCalc_LineZei throws, neither KIHON tax cell is rewritten and
            ' RefreshTotal is skipped, since both come after that call inside the Try.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class

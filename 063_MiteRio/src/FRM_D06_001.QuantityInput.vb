' Recalculates the derived cost and amount cells of one spread record from the values already
' entered in it, then optionally refreshes the record totals. SpdInput_On_Sur first reads the
' record's input cells, including 伝区, quantity, 品種分類 and a date. It then computes a days figure
' from the form's start date and runs four FK22 calculations in a fixed order, writing each result
' back to the grid. After each write a flag decides whether the matching per-cell handler also
' runs, and any exception becomes a message box instead of reaching the caller.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports LornefenCommon
Imports LornefenCommon.DbOperator
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001


    '''<summary>
    '''データ行の計算処理
    '''</summary>
    '''<param name="PI_FirstRow">処理を行う行（スプレッドの行）</param>
    '''<param name="PI_RefreshTotal">行計の更新</param>
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block fills it; the Finally block shows a message only when
        ' it is non-empty.
        Dim strMsg As String = ""

        'SetChange_Grid2をFALSEにすると他の入力項目との関連が消失
        Dim bolSetChange_Grid2_IsTrue As Boolean = False

        Dim strDenku_Index As String                            '伝区
        Dim decSuryo As Decimal                                 '数量
        Dim intHinSyuBnryo As FKDef.genmHinSyuBnr
        Dim HenkYmd As String                               '共通設定（当日またはコピー元）
        Dim decTukisu As Decimal                            '原価単価
        Dim decNissu As Decimal                         '基本原単価
        Dim decHosyoNissu As Decimal                                 '売価
        Dim decGentanka As Decimal                         '発注単価/原単価率
        Dim decTanka As Decimal                         '製作原単価/原単価率
        Dim decKbnTaniSryo_HinSyu As Decimal
        Dim decKihonTanka As Decimal

        Dim decGenkaHakouTanka As Decimal
        Dim decGenkahakouGokeiKin As Decimal
        Dim decJyutyuuTanka As Decimal
        Dim decKihonGokeiKin As Decimal                         '基本金額合計


        Try

            'スプレッドから情報を抽出
            With Me.m_SpdInfo

                ' Each field's cell is found by adding its Dan offset from m_SpdInfo to
                ' PI_FirstRow and using its Retu as the column, so PI_FirstRow must be the first
                ' spread row of a record.
                strDenku_Index = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                '■伝区のIndex取得
                FK07.FK07_GetDenkuIdx(m_DenkuJyuAll, strDenku_Index)

                Call SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                decSuryo = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)                 '数量
                ' The integer cell value is assigned straight to the FKDef.genmHinSyuBnr enum,
                ' which Option Strict Off permits without a cast.
                intHinSyuBnryo = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)         '品種分類
                ' HenkYmd is declared String, so the date value is converted implicitly under
                ' Option Strict Off.
                HenkYmd = SpdComm.GetCellValue_Date(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)               '共通設定（当日またはコピー元）
                decTukisu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)           '原価単価                          
                decNissu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)        '基本原単価
                decHosyoNissu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)                '売価                          
                decGentanka = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)        '発注単価/原単価率
                decTanka = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)        '製作原単価/原単価率
                ' The KIHON_GENTANKA cell is read into decKbnTaniSryo_HinSyu, which later feeds
                ' the first KihonKin calculation.
                decKbnTaniSryo_HinSyu = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)   '区分単位数量
                decKihonTanka = SpdComm.GetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)           '基本単価


            End With

            Dim decNobesyuSuryo As Decimal
            ' decNobesyuSuryo starts at zero and is passed with the start-date text and the row's
            ' date; the value it holds afterwards is an input to both the 原価 and 金額 calculations
            ' below.
            Com06.Com06_CalcNobeNissu(Me.txtStartYmd.Text, HenkYmd, decNobesyuSuryo)


            With Me.m_SpdInfo

                '■原価単価計算
                FK22.FK22_AutoCalc_Genka(strDenku_Index, intHinSyuBnryo, decSuryo, decGentanka, decTukisu,
                                         decNissu, decNobesyuSuryo, decHosyoNissu, decGenkaHakouTanka, "エラー表示する")

                ' The flag is passed to each of the four writes and tested right after. Nothing
                ' resets it to False between them, so once it is True, every later check in this
                ' method also runs its handler.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, decGenkaHakouTanka, bolSetChange_Grid2_IsTrue)
                ' This handler and the three below are each called with False as their second
                ' argument.
                If bolSetChange_Grid2_IsTrue = True Then Call SpdInput_On_Genka(PI_FirstRow, False)

                '■原価金額計算
                FK22.FK22_AutoCalc_Kin_Jyu(strDenku_Index, intHinSyuBnryo, decSuryo, decTanka, decTukisu,
                                           decNissu, decNobesyuSuryo, decHosyoNissu, MDL_Main.g_Toksk.KNG_HSU_FL, decGenkahakouGokeiKin, "エラー表示する")

                ' The amount uses decTanka where the 原価 step used decGentanka, and it also takes
                ' the customer rounding flag MDL_Main.g_Toksk.KNG_HSU_FL.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, decGenkahakouGokeiKin, bolSetChange_Grid2_IsTrue)
                If bolSetChange_Grid2_IsTrue = True Then Call SpdInput_On_Kin(PI_FirstRow, False)

                '■基本原単価計算
                FK22.FK22_AutoCalc_KihonKin(strDenku_Index, intHinSyuBnryo, decSuryo, decKbnTaniSryo_HinSyu, FKDef.genmKngHsuFl.KNG_HSU_FL_Maru2, decJyutyuuTanka, "エラー表示する")
                ' This KihonKin call rounds with the fixed KNG_HSU_FL_Maru2 setting on the
                ' KIHON_GENTANKA value, while the next one uses KIHON_TANKA with the customer's
                ' rounding flag; the results go to KIHON_GENKA and KIHON_KIN respectively.
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, decJyutyuuTanka, bolSetChange_Grid2_IsTrue)
                If bolSetChange_Grid2_IsTrue = True Then Call SpdInput_On_KihonGenka(PI_FirstRow, False)

                '■基本金額計算
                FK22.FK22_AutoCalc_KihonKin(strDenku_Index, intHinSyuBnryo, decSuryo, decKihonTanka, MDL_Main.g_Toksk.KNG_HSU_FL, decKihonGokeiKin, "エラー表示する")
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, decKihonGokeiKin, bolSetChange_Grid2_IsTrue)
                If bolSetChange_Grid2_IsTrue = True Then Call SpdInput_On_KihonKin(PI_FirstRow, False)


            End With

            '行計の更新 20120202
            If PI_RefreshTotal = True Then
                ' The default True refreshes totals for this record's first row; a caller passing
                ' False leaves them untouched.
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Frame 0 of a StackTrace created here is this method, so the message adds
            ' SpdInput_On_Sur and its declaring class after the exception text.
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                ' The exception ends here, so the caller continues once the box is closed, and
                ' cells written before the failure keep their new values.
                MessageBox.Show(strMsg, Me.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class

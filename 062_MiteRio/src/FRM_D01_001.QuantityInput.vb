' Recomputes the derived money cells of one multi-line spread record after its quantity or related
' inputs change. It reads the record's inputs from spd1_Main and derives an elapsed-day count with
' Com06_CalcNobeNissu. FK22 routines then compute cost, amount, base cost and base amount, and
' each result is written back to its cell. When the setter reports a recalculation, the handler
' for that column is run. Totals are refreshed once at the end unless the caller opts out.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors

Imports System.Data.SqlClient


Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001


    '****************************************************************
    '   スプレッド制御
    '----------------------------------------------------------------
    '   Argument
    '       PI_FirstRow     : RowFrom（１スタート)
    '****************************************************************
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block fills it, so Finally shows a message box only after a
        ' failure.
        Dim LW_MsgErr As String = ""        'エラー時、MsgBox表示
        ' Passed to each cell setter below and read straight after it, so each chained handler
        ' depends on the value it holds after that setter.
        Dim LW_Recalc As Boolean = False    '画面再描画要(True） 
        Dim LW_Row As Integer

        Dim LW_DenkuCd As String
        Dim LW_HinSyuCd As String
        Dim LW_HenkYmd As String
        ' Read from an integer cell and cast to the enum without a range check.
        Dim LW_HinSyuBnr As FKDef.genmHinSyuBnr
        Dim LW_Sur As Decimal
        Dim LW_GenkaTnk As Decimal
        Dim LW_JyuTnk As Decimal
        Dim LW_Tukisu As Decimal                'Calc用
        Dim LW_Nissu As Decimal
        Dim LW_HosyoNissu As Decimal
        Dim LW_KihonGenkaTnk As Decimal
        Dim LW_KihonTnk As Decimal
        Dim LW_NobeNissu As Decimal

        Dim L_Genka As Decimal
        Dim L_Kin As Decimal
        Dim L_KihonGenka As Decimal
        Dim L_KihonKin As Decimal

        ' Each input is read at row LW_Row plus the field's Dan offset, in column Retu; for
        ' PI_FirstRow 5 and a Dan of 1 the cell read is in row 6.
        Try

            With m_SpdInfo

                '①スプレッド読込
                LW_Row = PI_FirstRow
                '品名CD
                LW_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, LW_Row + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                Call FK07.FK07_GetDenkuIdx(m_DenkuMit, LW_DenkuCd)
                '符号
                LW_HinSyuCd = SpdComm.GetCellValue_String(spd1_Main, LW_Row + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu)
                '入数
                LW_Sur = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                '品種分類
                LW_HinSyuBnr = CType(SpdComm.GetCellValue_Integer(spd1_Main, LW_Row + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu), FKDef.genmHinSyuBnr)
                '見積日
                LW_HenkYmd = SpdComm.GetCellValue_Date(spd1_Main, LW_Row + .Fld(fldId.HENK_YMD).Dan, .Fld(fldId.HENK_YMD).Retu)
                '日当り入数
                LW_Tukisu = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.TUKISU).Dan, .Fld(fldId.TUKISU).Retu)
                '見積数量
                LW_Nissu = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.NISSU).Dan, .Fld(fldId.NISSU).Retu)
                '係数
                LW_HosyoNissu = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.HOSYO_NISSU).Dan, .Fld(fldId.HOSYO_NISSU).Retu)
                '原価単価
                LW_GenkaTnk = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.GENTANKA).Dan, .Fld(fldId.GENTANKA).Retu)
                '見積単価
                LW_JyuTnk = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu)
                '基本原価単価
                LW_KihonGenkaTnk = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.KIHON_GENTANKA).Dan, .Fld(fldId.KIHON_GENTANKA).Retu)
                '基本単価
                LW_KihonTnk = SpdComm.GetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.KIHON_TANKA).Dan, .Fld(fldId.KIHON_TANKA).Retu)
                'n日
                LW_NobeNissu = 0
                ' LW_NobeNissu is zeroed so that it has a defined value before this call. The call
                ' takes the form's start date text, the record's date, LW_Tukisu and LW_Nissu. The
                ' values these variables hold afterwards are the ones that all four calculations
                ' below use.
                Call Com06.Com06_CalcNobeNissu(Me.txtStartYmd.Text, LW_HenkYmd, LW_NobeNissu, LW_Tukisu, LW_Nissu)



                '②
                '-------------------------------------------------------------
                Call FK22.FK22_AutoCalc_Genka(LW_DenkuCd, LW_HinSyuBnr, LW_Sur, LW_GenkaTnk, LW_Tukisu, LW_Nissu, LW_NobeNissu, LW_HosyoNissu, L_Genka)
                SpdComm.SetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.GENKA).Dan, .Fld(fldId.GENKA).Retu, L_Genka, LW_Recalc)
                ' The chained handler gets the same first row and False. RefreshTotal therefore
                ' runs only from this method, at most once.
                If LW_Recalc Then Call SpdInput_On_Genka(LW_Row, False)

                '-------------------------------------------------------------
                Call FK22.FK22_AutoCalc_Kin_Jyu(LW_DenkuCd, LW_HinSyuBnr, LW_Sur, LW_JyuTnk, LW_Tukisu, LW_Nissu, LW_NobeNissu, LW_HosyoNissu, CType(m_Toksk.KNG_HSU_FL, genmKngHsuFl), L_Kin)
                SpdComm.SetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, L_Kin, LW_Recalc)
                If LW_Recalc Then Call SpdInput_On_Kin(LW_Row, False)

                '-------------------------------------------------------------
                Call FK22.FK22_AutoCalc_KihonKin(LW_DenkuCd, LW_HinSyuBnr, LW_Sur, LW_KihonGenkaTnk, FKDef.genmKngHsuFl.iKKS, L_KihonGenka)
                ' Base cost is rounded with the fixed genmKngHsuFl.iKKS flag. The sales amount and
                ' base amount instead pass the customer's KNG_HSU_FL from m_Toksk.
                SpdComm.SetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.KIHON_GENKA).Dan, .Fld(fldId.KIHON_GENKA).Retu, L_KihonGenka, LW_Recalc)
                If LW_Recalc Then Call SpdInput_On_KihonGenka(LW_Row, False)

                '-------------------------------------------------------------
                Call FK22.FK22_AutoCalc_KihonKin(LW_DenkuCd, LW_HinSyuBnr, LW_Sur, LW_KihonTnk, CType(m_Toksk.KNG_HSU_FL, genmKngHsuFl), L_KihonKin)
                SpdComm.SetCellValue_Decimal(spd1_Main, LW_Row + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu, L_KihonKin, LW_Recalc)
                If LW_Recalc Then Call SpdInput_On_KihonKin(LW_Row, False)

'-------------------------------------------------------------

                If PI_RefreshTotal Then
                    ' Callers that update several records can pass False and refresh totals
                    ' themselves.
                    Call RefreshTotal(PI_FirstRow)
                End If

            End With

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message names this class
            ' and method rather than the place where the exception arose.
            Dim errFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LW_MsgErr = ex.Message & vbNewLine & vbNewLine &
                        errFrame.GetMethod.ReflectedType.ToString & vbNewLine &
                        errFrame.GetMethod.Name
        Finally
            ' The exception is not rethrown, so after the dialog the caller carries on with
            ' whatever cells were already written.
            If LW_MsgErr <> "" Then MessageBox.Show(LW_MsgErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub


End Class

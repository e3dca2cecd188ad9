' Recalculates tax-related amounts for one record of the spd1_Main spread. Each field sits at a
' row offset (Dan) from the record's first row, in a column (Retu) taken from m_SpdInfo.
' SpdInput_On_Kazei looks up the rate for the record's tax category and writes it to the rate
' cell. Only when that cell changes does it rerun the cost and amount procedures in turn, each
' with PI_RefreshTotal set to False, so RefreshTotal runs once at the end of the outer call. Every
' procedure catches its own exceptions and shows them in a message box titled with C_GAMEN_NAME.
Option Explicit On
Imports FarPoint.Win.Data
Imports VBReport.Kihon01.MDL_CalcSub_VB
Imports MiteRio.MDL_MAIN
Imports FKAutoCalc

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Table
Imports Microsoft.WindowsAzure.Storage.Auth
Imports System.Runtime.CompilerServices

Imports FarPoint.Win.Spread.Model
Imports System.Data.SqlClient

Imports GrapeCity.Win.Interop.Docking.Serialization


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region " フォーム共通コード "

#Region " スプレッド「表示」関連 "

    ' Spd（画面）「機能」定義関連--------------------------------------------

#End Region

    ' 計上日情報

#Region " スプレッドの行計再計算 "

    ''' <summary>
    ''' 単価以外（基本原価の原単価、原価以外）の原価計算最上位プロシージャー
    ''' </summary>
    ''' <param name="PI_FirstRow">起点となる行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonGenka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Stays empty unless the Catch fills it, and the Finally shows a message only when it is
        ' non-empty.
        Dim strTitle As String = ""

        ' The only work here is the optional total refresh starting at PI_FirstRow, and any
        ' exception from it is shown to the user instead of propagating.
        Try


            ' トータル計算
            If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gets the declaring type
            ' and the method name appended after the exception text.
            Dim stack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strTitle = ex.Message _
                     & vbCrLf & vbCrLf _
                     & stack.GetMethod().ReflectedType.ToString() _
                     & vbCrLf _
                     & stack.GetMethod().Name
        Finally
            If strTitle <> "" Then
                MessageBox.Show(strTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 単価以外（基本売上の原単価、原価以外）の原価計算最上位プロシージャー
    ''' </summary>
    ''' <param name="PI_FirstRow">起点となる行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_KihonKin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim strTitle As String = ""

        ' Reads the base amount and the rate for this record, derives two amounts from them,
        ' writes both back, then refreshes totals if asked.
        Try

            ' Read as an integer from the ZEIRIT cell, which SpdInput_On_Kazei fills from the
            ' tax-category lookup.
            Dim intTaxWari As Integer     ' 消費税率

            Dim decKeta_SyainSyu As Decimal
            Dim decKeta_Zei As Decimal

            ' Cells are addressed as first row plus the field's Dan, in column Retu: with
            ' PI_FirstRow 10 and a Dan of 1, the value comes from row 11.
            With m_SpdInfo
                ' 売上先
                Dim strDenkuCd As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)

                ' 税制コード
                '-----------------------------------------------------------------------------------------
                Dim intZeiseiCode As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu)

                ' 本体金額
                '-----------------------------------------------------------------------------------------
                Dim decKihonKin As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_KIN).Dan, .Fld(fldId.KIHON_KIN).Retu)

                ' 消費税率
                '-----------------------------------------------------------------------------------------
                intTaxWari = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu)

                Dim decinp_Kin As Decimal = decKihonKin
                Dim intinp_TaxRitu As Integer = intTaxWari

                ' Uses the base amount and rate together with m_Target.TAX_PROC_FL and
                ' g_Toksk.TAX_HSU_FL. The values left in decKeta_SyainSyu and decKeta_Zei after
                ' the call go to KIHON_ZEIOFF and KIHON_ZEI.
                FK22.FK22_AutoCalc_LineZei(decinp_Kin _
                                                                                                , m_Target.TAX_PROC_FL _
                                                                                                , g_Toksk.TAX_HSU_FL _
                                                                                                , intinp_TaxRitu _
                                                                                                , decKeta_SyainSyu _
                                                                                                , decKeta_Zei _
                                                                                                , "エラー表示する")

                ' 社員価格
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEIOFF).Dan, .Fld(fldId.KIHON_ZEIOFF).Retu, decKeta_SyainSyu)

                ' キャンセル計上額（請求前取消額）
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(fldId.KIHON_ZEI).Dan, .Fld(fldId.KIHON_ZEI).Retu, decKeta_Zei)


            End With


            ' トータル計算
            If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)


        Catch ex As Exception
            ' Same reporting as the other procedures: the exception text followed by this method's
            ' type and name.
            Dim stack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strTitle = ex.Message _
                     & vbCrLf & vbCrLf _
                     & stack.GetMethod().ReflectedType.ToString() _
                     & vbCrLf _
                     & stack.GetMethod().Name
        Finally
            If strTitle <> "" Then
                MessageBox.Show(strTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 課税区分変更時の原価、売上金額、その他の計算
    ''' </summary>
    ''' <param name="PI_FirstRow">起点となる行</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Kazei(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim strTitle As String = ""

        Dim strKazeiKbn As String
        Dim intZeiritsu As Integer

        ' Starts False, so the dependent recalculation is skipped unless writing the rate reports
        ' a change.
        Dim blnChange As Boolean = False

        Try


            With m_SpdInfo

                ' 課税区分
                '-----------------------------------------------------------------------------------------
                strKazeiKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + _
                                                        .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu)

                ' Drops surrounding spaces so a padded code still matches in the rate lookup, and
                ' VB's Trim also turns Nothing into an empty string.
                strKazeiKbn = Trim(strKazeiKbn)
            End With

            ' 消費税率
            intZeiritsu = MDL_FK14.FK14_GetZeirit(g_Kazei, strKazeiKbn, m_KjnDate.TaxKjnYmd)

            ' The rate comes from g_Kazei for the trimmed category as of m_KjnDate.TaxKjnYmd, and
            ' writing it reports through blnChange whether the cell's value changed.
            Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT).Dan, m_SpdInfo.Fld(fldId.ZEIRIT).Retu, intZeiritsu, blnChange)

            ' Picking a category with the same rate leaves every amount as it is. On a change,
            ' cost and amount are recalculated first, then base cost and base amount, all with
            ' totals held back until the refresh below.
            If blnChange = True Then
                ' 単価以外（基本原価の原単価、原価以外）の原価計算最上位プロシージャー
                SpdInput_On_Genka(PI_FirstRow, False)
                ' 単価以外（基本売上の原単価、原価以外）の原価計算最上位プロシージャー
                SpdInput_On_Kin(PI_FirstRow, False)

                ' 単価以外（基本原価の原単価、原価以外）の原価計算最上位プロシージャー
                Call SpdInput_On_KihonGenka(PI_FirstRow, False)
                ' 単価以外（基本売上の原単価、原価以外）の原価計算最上位プロシージャー
                Call SpdInput_On_KihonKin(PI_FirstRow, False)

            End If


            ' トータル計算
            If PI_RefreshTotal = True Then RefreshTotal(PI_FirstRow)


        Catch ex As Exception
            Dim stack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strTitle = ex.Message _
                     & vbCrLf & vbCrLf _
                     & stack.GetMethod().ReflectedType.ToString() _
                     & vbCrLf _
                     & stack.GetMethod().Name
        Finally
            ' Runs after either outcome, but only a caught exception leaves text here, shown with
            ' an OK button and exclamation icon.
            If strTitle <> "" Then
                MessageBox.Show(strTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#End Region

End Class

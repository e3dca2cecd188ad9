' Fills in default values for one imported data row, for each column the user did not choose to
' import. Most defaults are copied from shared master lists (g_TokskLst, g_GenbaLst, g_HinLst,
' g_HinSyuLst, g_TekiyouLst, g_TanLst), using index columns the row already holds; a negative
' index means no master match, and the column is then left as it is. The order of steps matters,
' because some defaults depend on earlier ones: GENKAKE_FL feeds DENKU_CD, DENKU_CD feeds
' HAIT_KBN, KAZEI_CD feeds ZEIRIT, and TAN_CD feeds TanLstIdx, BUKA_CD and JIGYOU_CD.
Option Strict Off
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.ComponentModel
Imports Microsoft.VisualBasic.FileIO
Imports GrapeCity.Win.Common
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Drawing
Imports GrapeCity.Spreadsheet
Imports GrapeCity.Spreadsheet.Data
Imports GrapeCity.Win.Spread


Partial Module MDL_C22_003


#Region "標準モジュール "
    '''-----------------------------------------------------------------------------
    '''<summary>
    '''<para>機能　　：デフォルト値設定(データ取込み) </para>
    '''<para>戻り値　：0=正常、0以外=異常</para>
    '''<para>例外　　：             </para>
    '''</summary>
    '''-----------------------------------------------------------------------------
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                          ByRef PO_ImpErrLst As List(Of typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String
                                           ) As Integer

        ' The failure code stays in place until the Return 0 at the end. A jump to the end label
        ' or a caught exception therefore makes the function return -255.
        SetImportDataDefault = -255

        ' Receives the staff list index from AddToTanLst. It stays -1 when no customer index
        ' exists, so the row then gets TanLstIdx -1.
        Dim TanLstIdx As Integer = -1

        Try
            ' Pattern used throughout: the default is applied only when IsKoumokuSelected is False
            ' for that column, so imported values are never overwritten.
            If IsKoumokuSelected("HAIT_YMD") = False Then
                PO_newRow("HAIT_YMD") = PO_newRow("START_YMD").ToString.Trim
            End If

            ' Applied whether or not HAIT_TIME was imported, and expects at least four characters:
            ' "0930" becomes "09:30". A shorter non-empty value makes Substring throw, which goes
            ' to the Catch and returns -255.
            If PO_newRow("HAIT_TIME").ToString <> "" Then
                PO_newRow("HAIT_TIME") = PO_newRow("HAIT_TIME").ToString.Substring(0, 2) & ":" & PO_newRow("HAIT_TIME").ToString.Substring(2, 2)
            End If

            If IsKoumokuSelected("SIME_YMD_FL") = False Then
                PO_newRow("SIME_YMD_FL") = 0
            End If

            If IsKoumokuSelected("SIME_YMD_FIRST") = False Then
                PO_newRow("SIME_YMD_FIRST") = ""
            End If

            ' Each customer-based default is guarded by TokskLstIdx >= 0, so a row without a
            ' customer match keeps its existing value.
            If IsKoumokuSelected("TOKSK_NM1") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM1.Trim
                End If
            End If

            If IsKoumokuSelected("TOKSK_NM2") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM2.Trim
                End If
            End If

            ' Site-based defaults use GenbaLstIdx in the same way as the customer-based ones.
            If IsKoumokuSelected("GENBA_NM1") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("GENBA_NM1") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.GENBA_NM1.Trim
                End If
            End If

            If IsKoumokuSelected("GENBA_NM2") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("GENBA_NM2") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.GENBA_NM2.Trim
                End If
            End If

            If IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.POST_NO.Trim
                End If
            End If

            If IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.ADR1.Trim
                End If
            End If

            If IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.ADR2.Trim
                End If
            End If

            If IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.TELNO.Trim
                End If
            End If

            ' GOTANTOU is taken from the site first.
            If IsKoumokuSelected("GOTANTOU") = False Then
                If CInt(PO_newRow("GenbaLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_GenbaLst(PO_newRow("GenbaLstIdx")).GenbaMst.GOTANTOU.Trim
                End If

                ' If the site gave a blank value, or there was no site match, the customer's
                ' GOTANTOU is used instead.
                If PO_newRow("GOTANTOU").ToString.Trim = "" Then
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        PO_newRow("GOTANTOU") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GOTANTOU.Trim
                    End If
                End If
            End If

            ' Applied even when other columns were imported, because DENKU_CD below is chosen from
            ' this flag.
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                PO_newRow("GENKAKE_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GENKAKE_FL
            End If

            If IsKoumokuSelected("SIME_TYPE") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("SIME_TYPE") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.SIME_TYPE
                End If
            End If

            If IsKoumokuSelected("TAX_PROC_FL") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TAX_PROC_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TAX_PROC_FL
                End If
            End If

            If IsKoumokuSelected("TAN_CD") = False Then
                ' A setting of 0 takes the staff code from the customer master. Any other value
                ' uses the input user's staff, department and business codes held in FK01.
                If FK01.gunyINP_TAN_KBN = 0 Then
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        PO_newRow("TAN_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD

                        ' Registers the staff code in g_TanLst, returns its index through
                        ' TanLstIdx, and may add entries to PO_ImpErrLst for row PI_Row.
                        Dim TanRtn As Integer = AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, TanLstIdx, PO_ImpErrLst, PI_Row, PO_ErrMsg)

                        Select Case TanRtn
                            Case 0 '正常
                            ' Return 15 marks the row as in error, but defaulting continues.
                            Case 15
                                PO_blnErrFlg = True
                            Case Else
                                ' Any other non-zero result skips the remaining defaults, and the
                                ' function returns -255.
                                GoTo SetImportDataDefault_End
                        End Select
                    End If
                    ' The row's TanLstIdx must be set before BUKA_CD and JIGYOU_CD are read from
                    ' g_TanLst just below.
                    PO_newRow("TanLstIdx") = TanLstIdx
                    TanLstIdx = -1
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim
                        PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    PO_newRow("TAN_CD") = FK01.gstrInpMan
                    PO_newRow("BUKA_CD") = FK01.gstrInpBuka
                    PO_newRow("JIGYOU_CD") = FK01.gstrInpJigyou
                End If
            Else
                ' When TAN_CD was imported, the row's existing TanLstIdx is used to derive the
                ' department and business codes.
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim
                    PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim
                End If
            End If

            If IsKoumokuSelected("TEKI_NM") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM.Trim
                End If
            End If

            If IsKoumokuSelected("DENKU_CD") = False Then
                ' Example: GENKAKE_FL 2 gives "420", and any other value gives "410". When there
                ' is no customer match, GENKAKE_FL keeps whatever value the row already had.
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "420"
                Else
                    PO_newRow("DENKU_CD") = "410"
                End If
            End If

            If IsKoumokuSelected("HIN_NM1") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM1.Trim
                End If
            End If

            ' KAZEI_CD must be settled before the next statement. That statement always recomputes
            ' ZEIRIT with FK14_GetZeirit from KAZEI_CD and START_YMD, even when both were
            ' imported.
            If IsKoumokuSelected("KAZEI_CD") = False Then
                '消費税コード：品名マスタから値を取得する
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KAZEI_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim
                End If
            End If

            ' 消費税率
            PO_newRow("ZEIRIT") = FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("START_YMD")).Trim)

            If IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_NM.Trim
                End If
            End If

            If IsKoumokuSelected("HAIT_KBN") = False Then
                ' An imported DENKU_CD other than "410" or "420" leaves HAIT_KBN untouched.
                If PO_newRow("DENKU_CD").ToString = "410" OrElse PO_newRow("DENKU_CD").ToString = "420" Then
                    PO_newRow("HAIT_KBN") = "1000"
                End If
            End If

            If IsKoumokuSelected("HOSYO_NISSU") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    ' The value starts at 0 and is replaced only when the item master value fits
                    ' the range allowed for the item category.
                    PO_newRow("HOSYO_NISSU") = 0
                    Dim HOSYO_NISSU As Decimal = g_HinLst(PO_newRow("HinLstIdx")).HinMst.HOSYO_NISSU

                    If CInt(PO_newRow("HinSyuLstIdx")) >= 0 Then
                        Select Case g_HinSyuLst(PO_newRow("HinSyuLstIdx")).HinSyuMst.HIN_SYU_BNR
                            Case FKDef.genmHinSyuBnr.Rent_Higime
                                ' Example: a master value of 30 is kept for Rent_Higime, whose
                                ' range is 0 to 99.
                                If HOSYO_NISSU >= 0 AndAlso HOSYO_NISSU <= 99 Then
                                    PO_newRow("HOSYO_NISSU") = HOSYO_NISSU
                                End If
                            Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                                ' Example: the same value of 30 exceeds 27 for
                                ' Rent_TukigimeHiwariNew, so 0 remains. Any other category, or no
                                ' category match, also leaves 0.
                                If HOSYO_NISSU >= 0 AndAlso HOSYO_NISSU <= 27 Then
                                    PO_newRow("HOSYO_NISSU") = HOSYO_NISSU
                                End If
                        End Select
                    End If
                Else
                    PO_newRow("HOSYO_NISSU") = 0
                End If
            End If

            If IsKoumokuSelected("IDLE_VALID_FL") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("IDLE_VALID_FL") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.IDLE_VALID_FL
                End If
            End If

            If IsKoumokuSelected("SIRSK_CD") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("SIRSK_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.SIRSK_CD.Trim
                End If
            End If

            ' Reached only after every step has succeeded.
            Return 0

        Catch ex As Exception
            ' Frame 0 is this method itself, so the message names the module type and
            ' SetImportDataDefault.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

' Target of the GoTo above, and also reached after the Catch. In both cases the function returns
' the initial -255.
SetImportDataDefault_End:

    End Function
#End Region
End Module

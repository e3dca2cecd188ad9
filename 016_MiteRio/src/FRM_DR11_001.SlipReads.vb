' Reads one sales slip's body rows from the database and folds them into the header structure
' passed by reference, then derives the slip's totals, gross profit and tax amounts. SetToStructHd
' must fill the header first: it supplies the data number and company used in the query, zeroes
' every total that Read_D12_URI_BD then adds to with +=, and creates an empty detail list. Inside
' the read, consecutive rows that share MEI_SEQ are merged into one detail. SetToStructBd fills
' the detail from its normal row, and SetToStructBd2 fills the detail's basic-line part from a
' following row.
Option Strict On
Option Explicit On

Imports System.Reflection
Imports System.Text
Imports GrapeCity.Win.Editors

Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

#Region "メソッド"

    ''' <summary>
    ''' データ読込(D12_URI_BDテーブル)
    ''' </summary>
    ''' <param name="P_OneHd">[I/O] 売上データヘッダ情報</param>
    ''' <param name="PO_ErrMsg">[O  ] エラーメッセージ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Read_D12_URI_BD(ByRef P_OneHd As typHd, ByRef PO_ErrMsg As String) As Integer
        ' Return code: 0 on success, 15 when the adapter reports Inv, and -255 for every other
        ' failure, with PO_ErrMsg set.
        Dim rtn_int As Integer = -255
        Dim ComErr As Com01Def.Com01Err
        Dim sSql As New StringBuilder
        Dim DsUri_bd As DataSet = Nothing
        Dim UriBdStruct As New typBd
        ' MEI_SEQ of the detail being assembled. The sentinel -255 means no detail has been
        ' started yet, so nothing is flushed on the first row.
        Dim bdLineNo As Integer = -255

        Try
            PO_ErrMsg = ""

            sSql.Length = 0
            sSql.AppendLine("SELECT ")
            ' The ISNULL defaults give the CStr and CDec calls in SetToStructBd a value even when
            ' a LEFT JOIN finds no master row, so a missing lookup never reaches them as DBNull.
            sSql.AppendLine(" UB.*, ")
            sSql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")

            sSql.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            sSql.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' An unmatched product type gets the None classification, so its amount falls into
            ' Other_Sum, not Rental_Sum.
            sSql.AppendLine(" ISNULL(HS.HIN_SYU_BNR, " + CStr(FKDef.genmHinSyuBnr.None) + ") AS HIN_SYU_BNR, ")
            sSql.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            sSql.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM, ")

            sSql.AppendLine(" ISNULL(D54.HIN_CD, '') AS KensyuHinCd, ")
            sSql.AppendLine(" ISNULL(KEN_M52.HIN_NM, '') AS KensyuHinNm, ")
            sSql.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            ' A product with no master row gets a unit weight of 0, so it adds nothing to Jur_Sum.
            sSql.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ")

            sSql.AppendLine("FROM ")
            sSql.AppendLine(" D12_URI_BD AS UB ")

            ' Each lookup is limited to the logged-in company, with single quotes doubled. Because
            ' these are LEFT JOINs, a body row is kept even when no lookup matches.
            sSql.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            sSql.AppendLine("   D54.KENSYU_DATA_NO = UB.KENSYU_DATA_NO AND ")
            sSql.AppendLine("   D54.KENSYU_MEI_SEQ = UB.KENSYU_MEI_SEQ AND ")
            sSql.AppendLine("   D54.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            ' This product join goes through D54's HIN_CD. KensyuHinNm is therefore the inspection
            ' record's product name, not the name for UB.HIN_CD.
            sSql.AppendLine(" LEFT JOIN M52_HIN AS KEN_M52 ON ")
            sSql.AppendLine("  (D54.HIN_CD = KEN_M52.HIN_CD AND ")
            sSql.AppendLine("   KEN_M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")

            sSql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            sSql.AppendLine("   DK.DENKU_CD = UB.DENKU_CD AND ")
            sSql.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            sSql.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            sSql.AppendLine("   SK.SOUKO_CD = UB.SOUKO_CD AND ")
            sSql.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            sSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            sSql.AppendLine("   HS.HIN_SYU_CD = UB.HIN_SYU_CD AND ")
            sSql.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            sSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ")
            sSql.AppendLine("   HAIHEN_1.HAIHEN_FL = " + CStr(genmKB_HAIHEN.Haisya) + " AND ")
            sSql.AppendLine("   HAIHEN_1.HAIHEN_CD = UB.HAIT_KBN AND ")
            sSql.AppendLine("   HAIHEN_1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            ' The tax master is joined on its code alone, without a company condition, unlike the
            ' other lookups.
            sSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
            sSql.AppendLine("  (UB.KAZEI_CD = KZ.KAZEI) ")

            sSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            sSql.AppendLine("   SR.SIRSK_CD = UB.SIRSK_CD AND ")
            sSql.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            sSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            sSql.AppendLine("   HN.HIN_CD = UB.HIN_CD AND ")
            sSql.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")

            sSql.AppendLine("WHERE ")
            ' The header's DATA_NO and KAISYA_CD must already be set, normally by SetToStructHd,
            ' or no rows match.
            sSql.AppendLine(" UB.DATA_NO = " & CStr(P_OneHd.DATA_NO) & " AND ")
            sSql.AppendLine(" UB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")

            ' This order keeps the rows of one detail next to each other. Within a detail,
            ' GYO_SYU_FL ascending puts the normal row, labelled 0 in the error text below, ahead
            ' of its basic row, which the grouping loop relies on.
            sSql.AppendLine("ORDER BY ")
            sSql.AppendLine(" UB.LINE_NO, UB.MEI_SEQ, UB.GYO_SYU_FL ")

            DsUri_bd = New DataSet
            ComErr = gcnnMain.ExecuteAdapter(sSql.ToString, DsUri_bd, "")

            If ComErr <> Com01Def.Com01Err.Nml Then
                '例外１ テーブルなし（ExecuteAdapater時）
                If ComErr = Com01Def.Com01Err.Inv Then
                    ' Inv returns 15 with an empty message, so the caller can tell it apart from
                    ' other read failures.
                    rtn_int = 15
                    Exit Try
                Else
                    ' Any other adapter error leaves rtn_int at -255 and returns this message.
                    PO_ErrMsg = "売上データボディの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            Dim dtUriBd As DataTable = DsUri_bd.Tables(0)

            For i As Integer = 0 To dtUriBd.Rows.Count - 1
                Dim drUriBd = dtUriBd.Rows(i)
                ' DEN_NO 999999999 marks the automatically generated tax slip. Every row becomes
                ' its own detail, with no grouping or flag check, and GokeiKin is built from the
                ' IKKATUZEI values. The totals block after the loop is skipped for this slip.
                If P_OneHd.DEN_NO = 999999999 Then
                    ' 消費税伝票の場合、自動生成された１枚伝票（=消費税伝票）を再生成する
                    SetToStructBd(drUriBd, UriBdStruct)
                    P_OneHd.GokeiKin += UriBdStruct.IKKATUZEI        ' 一括税込み単価の合計を合計額に集計
                    P_OneHd.Bd.Add(UriBdStruct)
                    Continue For
                End If

                ' Tax rows at or beyond gunyTAX_LAST_LINE_NO only feed IKKATUZEI_Sum. They are
                ' never added to Bd or to the other totals.
                If Not CInt(drUriBd.Item("LINE_NO")) < gunyTAX_LAST_LINE_NO Then
                    ' ２枚伝票の消費税伝票行のレコードは、各伝票行の合計で代替できるため無視する
                    ' 一括税込み単価の合計を合計額に集計
                    P_OneHd.IKKATUZEI_Sum += CDec(drUriBd.Item("IKKATUZEI"))
                    Continue For

                End If

                ' A new MEI_SEQ starts a new detail. The one finished so far is pushed onto Bd
                ' first. For example, rows (seq 1, normal), (seq 1, basic), (seq 2, normal) give
                ' two details, and only the first has a filled KihonLine.
                If Not CInt(drUriBd.Item("MEI_SEQ")) = bdLineNo Then
                    ' LINE_NO（明細SEQ）がブレイク
                    If bdLineNo <> -255 Then
                        ' ２件目以降のレコードは、完成した明細データを売上データに格納する
                        P_OneHd.Bd.Add(UriBdStruct)
                    End If

                    bdLineNo = CInt(drUriBd.Item("MEI_SEQ"))
                    ' The first row of a detail must be a normal row. Otherwise the read stops
                    ' with -255, and Bd keeps the details added so far.
                    If Not CInt(drUriBd.Item("GYO_SYU_FL")) = FKDef.genmGyoSyuFl.NmlLine Then
                        ' 先頭レコードが通常行でない場合
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & "行種類フラグが「0：通常行」のレコードがありません。" & vbCrLf & "（売上データボディ　売上データNo[" & CStr(CInt(drUriBd.Item("DATA_NO"))) & "]　売上明細SEQ[" & CStr(CInt(drUriBd.Item("MEI_SEQ"))) & "]）"
                        Exit Try
                    End If

                    ' UriBdStruct is reused for every detail. SetToStructBd overwrites all its
                    ' fields and resets KihonLine, so values from the previous detail do not carry
                    ' over.
                    SetToStructBd(drUriBd, UriBdStruct)

                Else
                    ' A later row with the same MEI_SEQ is accepted only as a basic row, which
                    ' fills KihonLine. A second basic row for one detail overwrites the first.
                    Select Case CType(CInt(drUriBd.Item("GYO_SYU_FL")), FKDef.genmGyoSyuFl)
                        Case FKDef.genmGyoSyuFl.KihonLine
                            SetToStructBd2(drUriBd, UriBdStruct.KihonLine)

                        Case Else
                            PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & "行種類フラグが不正なレコードが存在しています。" & vbCrLf & "（売上データボディ　売上データNo[" & CStr(CInt(drUriBd.Item("DATA_NO"))) & "]　売上明細SEQ[" & CStr(CInt(drUriBd.Item("MEI_SEQ"))) & "]）"
                            Exit Try
                    End Select

                End If
            Next

            ' Flushes the last detail, which no later MEI_SEQ change would push. With no rows,
            ' bdLineNo stays -255 and Bd stays empty.
            If Not bdLineNo = -255 Then P_OneHd.Bd.Add(UriBdStruct)
            dtUriBd = Nothing

            If P_OneHd.DEN_NO <> 999999999 Then
                ' 消費税伝票（=伝票行が自動生成された１枚伝票）でない場合、見出と基本行を足し込んで、売上データヘッダの各項目に集計して反映する
                For j = 0 To P_OneHd.Bd.Count - 1
                    ' Each detail contributes both its own amounts and its basic line's amounts.
                    P_OneHd.ZEIOFF_Sum += P_OneHd.Bd(j).ZEIOFF + P_OneHd.Bd(j).KihonLine.ZEIOFF
                    P_OneHd.ZEI_Sum += P_OneHd.Bd(j).ZEI + P_OneHd.Bd(j).KihonLine.ZEI


                    ' Only the detail's own KIN is split between Rental_Sum and Other_Sum. The
                    ' basic line's KIN goes to Kihon_Sum, so KIN_Sum = Rental_Sum + Other_Sum +
                    ' Kihon_Sum.
                    Select Case P_OneHd.Bd(j).HIN_SYU_BNR
                        Case FKDef.genmHinSyuBnr.Rent_Tukigime, FKDef.genmHinSyuBnr.Rent_TukigimeHiwari _
                           , FKDef.genmHinSyuBnr.Rent_Higime, FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                            ' レンタル系商品分類の場合は、レンタル明細として集計
                            P_OneHd.Rental_Sum += P_OneHd.Bd(j).KIN

                        Case Else
                            P_OneHd.Other_Sum += P_OneHd.Bd(j).KIN

                    End Select

                    P_OneHd.Kihon_Sum += P_OneHd.Bd(j).KihonLine.KIN


                    P_OneHd.KIN_Sum += P_OneHd.Bd(j).KIN + P_OneHd.Bd(j).KihonLine.KIN
                    P_OneHd.GENKA_Sum += P_OneHd.Bd(j).GENKA + P_OneHd.Bd(j).KihonLine.GENKA

                    ' Total weight is the product unit weight times the quantity, for example 2.5
                    ' × 4 = 10 per detail. Basic lines add nothing.
                    P_OneHd.Jur_Sum += P_OneHd.Bd(j).Hin_TANI_JUR * P_OneHd.Bd(j).SUR
                Next
                P_OneHd.ArariGak = P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum

                '粗利率は全体での計算をします
                If P_OneHd.KIN_Sum = 0 Then
                    P_OneHd.ArariRit = 0
                Else
                    ' The percentage is rounded to 0 decimals over the whole slip. For example,
                    ' KIN_Sum 1000 and GENKA_Sum 700 give ArariGak 300 and 300 × 100 / 1000 = 30.
                    ' A zero KIN_Sum is caught above to avoid dividing by zero.
                    P_OneHd.ArariRit = CInt(Com07.COM07_RoundDecimal(CDbl((P_OneHd.ArariGak * 100) / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, False))
                End If

                ' 明細の値から集計した値を設定する
                Select Case P_OneHd.TAX_PROC_FL
                    ' Only the DenSoto tax mode shows the summed detail tax as the slip tax. Every
                    ' other mode shows 0.
                    Case FKDef.genmTaxProcFl.DenSoto
                        ' 外税の場合
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum
                    Case Else
                        ' 外税以外の場合
                        P_OneHd.ZEI_Denpyo = 0
                End Select

                Select Case P_OneHd.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto
                        ' 外税の場合
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                    Case Else
                        ' 外税以外の場合
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum
                End Select
            End If

            ' This is reached only when every row was accepted.
            rtn_int = 0
            Exit Try

        Catch ex As Exception
            '例外処理の捕捉
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            ' Frame 0 is this method's own frame, so the message names this class and method.
            ' rtn_int stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The DataSet is released on every exit path. Errors from disposing are swallowed so
            ' they cannot replace the return code or message.
            Try
                If Not DsUri_bd Is Nothing Then
                    DsUri_bd.Dispose()
                    DsUri_bd = Nothing
                End If
            Catch ex As Exception
                '例外処理はしない
            End Try
        End Try

        Return rtn_int

    End Function

    ''' <summary>
    ''' 構造体格納処理(売上データヘッダ)
    ''' </summary>
    ''' <param name="PI_dr">[I  ] データ行</param>
    ''' <param name="PO_Struct">[I/O] 売上データヘッダ構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As typHd)
        ' Copies one header row into the structure, trimming strings. CStr, CInt and CType throw
        ' on DBNull, so every column read here must be non-null in the row supplied.
        PO_Struct.KAISYA_CD = CStr(PI_dr.Item("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
        PO_Struct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
        PO_Struct.JDATA_NO = CInt(PI_dr.Item("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr.Item("JYU_NO")).Trim
        PO_Struct.KENSYU_DATA_NO = CInt(PI_dr.Item("KENSYU_DATA_NO"))
        PO_Struct.KENSYU_NO = CStr(PI_dr.Item("KENSYU_NO")).Trim
        PO_Struct.SETL_YMD = CStr(PI_dr.Item("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr.Item("MON_SIMYMD")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
        PO_Struct.SIME_YMD = CStr(PI_dr.Item("SIME_YMD")).Trim
        PO_Struct.KEIJO_FL = CType(PI_dr.Item("KEIJO_FL"), FKDef.genmKeijoFl)
        PO_Struct.TOKSK_CD = CStr(PI_dr.Item("TOKSK_CD")).Trim
        PO_Struct.TOKSK_NM1 = CStr(PI_dr.Item("TOKSK_NM1")).Trim
        PO_Struct.TOKSK_NM2 = CStr(PI_dr.Item("TOKSK_NM2")).Trim
        PO_Struct.GENBA_CD = CStr(PI_dr.Item("GENBA_CD")).Trim
        PO_Struct.GENBA_NM1 = CStr(PI_dr.Item("GENBA_NM1")).Trim
        PO_Struct.GENBA_NM2 = CStr(PI_dr.Item("GENBA_NM2")).Trim
        PO_Struct.POST_NO = CStr(PI_dr.Item("POST_NO")).Trim
        PO_Struct.ADR1 = CStr(PI_dr.Item("ADR1")).Trim
        PO_Struct.ADR2 = CStr(PI_dr.Item("ADR2")).Trim
        PO_Struct.TELNO = CStr(PI_dr.Item("TELNO")).Trim
        PO_Struct.GOTANTOU = CStr(PI_dr.Item("GOTANTOU")).Trim
        PO_Struct.GENKAKE_FL = CType(PI_dr.Item("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr.Item("TAX_PROC_FL"), FKDef.genmTaxProcFl)

        PO_Struct.HAIT_YMD = CStr(PI_dr.Item("HAIT_YMD")).Trim
        PO_Struct.HAIT_TIME = CStr(PI_dr.Item("HAIT_TIME")).Trim
        PO_Struct.HENK_YMD = CStr(PI_dr.Item("HENK_YMD")).Trim
        PO_Struct.KEIZOKU_FL = CInt(PI_dr.Item("KEIZOKU_FL"))
        PO_Struct.TOKSK_TNO = CStr(PI_dr.Item("TOKSK_TNO")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr.Item("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr.Item("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr.Item("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr.Item("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr.Item("JIGYOU_RM")).Trim
        PO_Struct.KENMEI = CStr(PI_dr.Item("KENMEI")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr.Item("TEKI_CD")).Trim
        PO_Struct.TEKI_NM = CStr(PI_dr.Item("TEKI_NM")).Trim

        PO_Struct.MEMO = CStr(PI_dr.Item("MEMO")).Trim
        PO_Struct.DEN_FL = CInt(PI_dr.Item("DEN_FL"))
        PO_Struct.TENSO_FL = CType(PI_dr.Item("TENSO_FL"), FKDef.genmTensoFl)
        PO_Struct.IMPORT_FL = CInt(PI_dr.Item("IMPORT_FL"))
        PO_Struct.LOG_FL = CType(PI_dr.Item("LOG_FL"), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CStr(PI_dr.Item("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr.Item("MNT_PC_NM")).Trim
        ' The maintenance timestamp is stored as text in a fixed invariant-culture format,
        ' independent of the machine's regional settings.
        PO_Struct.MNT_YMD = CDate(PI_dr.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr.Item("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr.Item("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr.Item("CNTER"))

        ' Every total is zeroed here because Read_D12_URI_BD only adds to these fields. Reading
        ' twice into the same header without calling this again would double them.
        PO_Struct.ZEIOFF_Sum = 0
        PO_Struct.ZEI_Sum = 0
        PO_Struct.IKKATUZEI_Sum = 0
        PO_Struct.ZEI_Denpyo = 0
        PO_Struct.Rental_Sum = 0
        PO_Struct.Other_Sum = 0
        PO_Struct.Kihon_Sum = 0
        PO_Struct.KIN_Sum = 0
        PO_Struct.GENKA_Sum = 0
        PO_Struct.ArariGak = 0
        PO_Struct.ArariRit = 0

        PO_Struct.GokeiKin = 0
        PO_Struct.Jur_Sum = 0

        ' A fresh list ensures details from an earlier header are not carried into this one.
        PO_Struct.Bd = New List(Of typBd)
        PO_Struct.Bd.Clear()
    End Sub

    ''' <summary>
    ''' 構造体格納処理(売上データボディ)
    ''' </summary>
    ''' <param name="PI_dr">[I  ] データ行</param>
    ''' <param name="PO_Struct">[I/O] 売上データボディ構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As typBd)
        ' Copies one normal body row into the detail structure. All these columns come either from
        ' UB.* or from an ISNULL-defaulted lookup column in the query.
        PO_Struct.LINE_NO = CInt(PI_dr.Item("LINE_NO"))
        PO_Struct.SYUKKA_DATA_NO = CInt(PI_dr.Item("SYUKKA_DATA_NO"))
        PO_Struct.HENK_YMD = CStr(PI_dr.Item("HENK_YMD")).Trim
        PO_Struct.KEIZOKU_FL = CInt(PI_dr.Item("KEIZOKU_FL"))
        PO_Struct.DENKU_CD = CStr(PI_dr.Item("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr.Item("DENKU_RM")).Trim
        PO_Struct.HIN_CD = CStr(PI_dr.Item("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr.Item("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr.Item("KIKAKU")).Trim
        PO_Struct.SOUKO_CD = CStr(PI_dr.Item("SOUKO_CD")).Trim
        PO_Struct.SOUKO_RM = CStr(PI_dr.Item("SOUKO_RM")).Trim
        PO_Struct.SUR = CDec(PI_dr.Item("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr.Item("TANI_NM")).Trim
        PO_Struct.HIN_SYU_CD = CStr(PI_dr.Item("HIN_SYU_CD")).Trim
        PO_Struct.HIN_SYU_RM = CStr(PI_dr.Item("HIN_SYU_RM")).Trim
        PO_Struct.HIN_SYU_BNR = CType(PI_dr.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
        PO_Struct.KIKAN_FROM = CStr(PI_dr.Item("KIKAN_FROM")).Trim
        PO_Struct.KIKAN_TO = CStr(PI_dr.Item("KIKAN_TO")).Trim
        PO_Struct.HAIT_KBN = CStr(PI_dr.Item("HAIT_KBN")).Trim
        PO_Struct.HAIT_KBN_NM = CStr(PI_dr.Item("HAIT_KBN_NM")).Trim


        ' These two values come from ISNULL columns, so they are never null. Unlike the other
        ' strings, they are not trimmed.
        PO_Struct.KensyuHinCd = CStr(PI_dr.Item("KensyuHinCd"))
        PO_Struct.KensyuHinNm = CStr(PI_dr.Item("KensyuHinNm"))


        PO_Struct.TUKISU = CDec(PI_dr.Item("TUKISU"))
        PO_Struct.NISSU = CDec(PI_dr.Item("NISSU"))
        PO_Struct.IDLE_NISSU = CDec(PI_dr.Item("IDLE_NISSU"))
        PO_Struct.GENTANKA = CDec(PI_dr.Item("GENTANKA"))
        PO_Struct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_Struct.GENKA = CDec(PI_dr.Item("GENKA"))
        PO_Struct.KIN = CDec(PI_dr.Item("KIN"))
        PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
        PO_Struct.SIRSK_RM = CStr(PI_dr.Item("SIRSK_RM")).Trim
        PO_Struct.BIKOU = CStr(PI_dr.Item("BIKOU")).Trim
        PO_Struct.CHECK_MK = CInt(PI_dr.Item("CHECK_MK"))
        PO_Struct.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim
        PO_Struct.KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim
        PO_Struct.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        PO_Struct.ZEI = CDec(PI_dr.Item("ZEI"))
        PO_Struct.IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))

        ' This is the product master's unit weight, or 0 when the product has no master row.
        ' Read_D12_URI_BD multiplies it by SUR to get Jur_Sum.
        PO_Struct.Hin_TANI_JUR = CDec(PI_dr.Item("Hin_TANI_JUR"))

        ' 基本行のデータは別レコードから設定するため、ここでは初期化する
        PO_Struct.KihonLine.Initialize()
    End Sub

    ''' <summary>
    ''' 構造体格納処理2(売上データボディ基本行)
    ''' </summary>
    ''' <param name="PI_dr">[I  ] データ行</param>
    ''' <param name="PO_Bd2Struct">[I/O] 売上データボディ２構造体</param>
    ''' <remarks></remarks>
    Private Sub SetToStructBd2(ByRef PI_dr As DataRow, ByRef PO_Bd2Struct As typBd2)
        ' Initialize first clears any basic line already held. ExistLine = True then records that
        ' a basic row was found for this detail.
        PO_Bd2Struct.Initialize()
        PO_Bd2Struct.ExistLine = True

        PO_Bd2Struct.KAZEI_CD = CStr(PI_dr.Item("KAZEI_CD")).Trim
        PO_Bd2Struct.KAZEI_RM = CStr(PI_dr.Item("KAZEI_RM")).Trim
        PO_Bd2Struct.TANKA = CDec(PI_dr.Item("TANKA"))
        PO_Bd2Struct.KIN = CDec(PI_dr.Item("KIN"))
        PO_Bd2Struct.ZEIOFF = CDec(PI_dr.Item("ZEIOFF"))
        PO_Bd2Struct.ZEI = CDec(PI_dr.Item("ZEI"))
        PO_Bd2Struct.IKKATUZEI = CDec(PI_dr.Item("IKKATUZEI"))
        PO_Bd2Struct.GENTANKA = CDec(PI_dr.Item("GENTANKA"))
        PO_Bd2Struct.GENKA = CDec(PI_dr.Item("GENKA"))
    End Sub

#End Region


End Class

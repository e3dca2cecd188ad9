' Prepares a loaded order for copy-add and provides stock, sales and selection lookups for the
' order entry form. For a copy-add, the order in m_JyuNew is prepared by four routines.
' ClearHd_ForCopyAdd and ClearBd_ForCopyAdd blank the numbering keys, timestamps and shipping
' progress. PullOutTaxInfoFromBdList_ForCopyAdd recalculates line tax into g_TotalByZeirit and
' moves tax lines into m_TaxLineOldData, and ReplaceDenku_ForGenkakeFlChanging rewrites each
' line's DENKU_CD to match m_Target.GENKAKE_FL. CalcGenZaiko combines the warehouse/item master,
' stock history and the quantity already on screen from GetMeisaiSur,
' Seek_D11_URI_HD_and_D12_URI_BD queries the sales tables for an order number, and two functions
' show selection dialogs for order and estimate headers. Each function starts its result at -255
' and sets its success value only once its work is done, so an early exit or exception leaves a
' failure code.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Reflection


Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001


#Region "定数・変数定義"

#End Region

#Region "Publicメソッド群"

#End Region

#Region "Privateメソッド群"

    '********************************************************************************
    'Summary:伝区を再設定する（現売区分変更によるもの)
    'Parm  :IO::I_ErrMsg(失敗の場合のエラーメッセージ)
    'Retun :0:成功 , 0より小:共通エラー番号 , 0より大:個別エラー番号
    'Date  :2013/05/02() 
    'Update:                                 BY 
    '********************************************************************************
    Private Function ReplaceDenku_ForGenkakeFlChanging(
                            ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 until every line has been rewritten; if a later line fails, the lines before
        ' it are already changed in m_JyuNew.Bd and the lines after it are not.
        ReplaceDenku_ForGenkakeFlChanging = -255
        Dim wBd As New CLS_D06_Jyu.gtypJyuBd
        Try
            For ii As Integer = 0 To m_JyuNew.Bd.Count - 1
                ' Each line is copied out, edited and then written back under the same index at
                ' the end of the loop, so the list holds the edited value.
                wBd = m_JyuNew.Bd(ii)
                Dim ChangeLineDenkuCodeNG As Boolean = False
                ' Each case accepts both codes of a pair and chooses by GENKAKE_FL, so the rewrite
                ' works in either direction: "410" on a Cash target becomes "420", and "420" on a
                ' non-Cash target becomes "410".
                Select Case wBd.DENKU_CD
                    Case "410", "420"
                        '掛売仕入
                        If (m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash) Then
                            wBd.DENKU_CD = "420"    '掛売現金売上
                        Else
                            wBd.DENKU_CD = "410"    '掛売売上
                        End If

                    Case "412", "422"
                        '値引掛売
                        If (m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash) Then
                            wBd.DENKU_CD = "422"    '値引掛売現金売上
                        Else
                            wBd.DENKU_CD = "412"    '値引掛売売上
                        End If

                    Case "413", "423"
                        '返品掛売
                        If (m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash) Then
                            wBd.DENKU_CD = "423"    '返品掛売現金売上
                        Else
                            wBd.DENKU_CD = "413"    '返品掛売売上
                        End If

                    ' "490" keeps its code but still goes through the name lookup below.
                    Case "490"
                        '伝区変更なし

                    Case "961", "971"
                        '手入力消費税
                        If (m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash) Then
                            wBd.DENKU_CD = "971"    '手入力消費税　現金売上
                        Else
                            wBd.DENKU_CD = "961"    '手入力消費税　売上
                        End If
                        ' These two codes get no name lookup, and the flag makes DENKU_RM blank
                        ' instead.
                        ChangeLineDenkuCodeNG = True

                    ' Any code not listed above aborts the whole method with -255 and this
                    ' message.
                    Case Else
                        Dim tmpMsg As String
                        tmpMsg = "システムエラーです。" & vbCrLf & _
                                 "複写元の伝票の明細に予期しない伝区「" & wBd.DENKU_CD & "」が設定されています。"
                        PO_ErrMsg = tmpMsg
                        Exit Function
                End Select
                ' For every code except the 961/971 pair, DENKU_RM is refreshed from m_DenkuJyuAll
                ' by the index FK07_GetDenkuIdx returns. A code missing from that list gives -1
                ' and stops the method with an error.
                If ChangeLineDenkuCodeNG = False Then
                    '伝区マスタから伝区名称を引き当て取得する
                    Dim idx As Integer = FK07.FK07_GetDenkuIdx(
                                                m_DenkuJyuAll,
                                                wBd.DENKU_CD
                                        )
                    If idx = -1 Then
                        Dim tmpMsg As String
                        tmpMsg = "システムエラーです。" & vbCrLf & _
                                 "伝区マスタに伝区コード＝" & wBd.DENKU_CD & "のレコードがありません。"
                        PO_ErrMsg = tmpMsg
                        Exit Function
                    End If
                    wBd.DENKU_RM = m_DenkuJyuAll(idx).DENKU_RM
                Else
                    wBd.DENKU_RM = ""
                End If
                m_JyuNew.Bd(ii) = wBd
            Next

            ReplaceDenku_ForGenkakeFlChanging = 0			'ここで初めて正常終了

        Catch ex As Exception
            ' A StackTrace created here has the current method at frame 0, so the message ends
            ' with this class name and method name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    '********************************************************************************
    'Summary  :読込んだ受注データから消費税行を切り取り、m_TaxLineOldDataに退避します。
    '          消費税行以外の明細行は行消費税を再計算し、税率別の累計に反映します。
    'Parm     :IO::I_ErrMsg(失敗の場合のエラーメッセージ)
    'Retun    :0:成功 , 0より小:共通エラー番号 , 0より大:個別エラー番号
    'Remarks  :コピー追加専用処理
    'Date     :2013/05/02()
    'Update   :									BY
    '********************************************************************************
    Private Function PullOutTaxInfoFromBdList_ForCopyAdd(ByRef PO_ExistTaxLine As Boolean,
                            ByRef PO_ErrMsg As String) As Integer
        ' Splits m_JyuNew.Bd in one pass. Lines whose LINE_NO is at or above
        ' FK01.gunyTAX_LAST_LINE_NO count as tax lines, and only their indices are noted. Every
        ' other line gets its tax recalculated and added to g_TotalByZeirit, which is not cleared
        ' here, so the sums add to whatever it already holds.
        PullOutTaxInfoFromBdList_ForCopyAdd = -255
        Dim wBd As New CLS_D06_Jyu.gtypJyuBd
        Dim wJyuBdPtr As New List(Of Integer)
        Try
            PO_ExistTaxLine = False
            PO_ErrMsg = ""

            For ii As Integer = 0 To m_JyuNew.Bd.Count - 1

                wBd = m_JyuNew.Bd(ii)
                If (wBd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO) Then
                    wJyuBdPtr.Add(ii)
                Else
                    ' Tax is recalculated from the line's KIN using the target's TAX_PROC_FL, the
                    ' customer's TAX_HSU_FL and the line's own ZEIRIT, ZEIOFF and ZEI fields.
                    FK22.FK22_AutoCalc_LineZei(wBd.KIN, m_Target.TAX_PROC_FL,
                                                g_Toksk.TAX_HSU_FL,
                                                wBd.ZEIRIT, wBd.ZEIOFF, wBd.ZEI,
                                                "エラー表示する")
                    '消費税累計処理－基幹
                    FK22.FK22_AddToTotalByZeirit(g_TotalByZeirit,
                                                    wBd.KAZEI_CD, wBd.KAZEI_RM, wBd.ZEIRIT,
                                                    wBd.KIN, wBd.ZEIOFF, wBd.ZEI)
                    '消費税累計処理－基幹（基幹行がある場合、基幹行も累計する）
                    With wBd.KihonLine
                        ' When the line carries a KihonLine, that line's amounts are added to the
                        ' same per-rate totals as a separate entry.
                        If (.ExistLine = True) Then
                            '消費税累計処理－基幹
                            FK22.FK22_AddToTotalByZeirit(g_TotalByZeirit,
                                                            .KAZEI_CD, .KAZEI_RM, .ZEIRIT,
                                                            .KIN, .ZEIOFF, .ZEI)
                        End If
                    End With
                    ' Written back so the list keeps the values produced by the tax recalculation.
                    m_JyuNew.Bd(ii) = wBd
                End If
            Next
            ' PO_ExistTaxLine becomes True only when at least one tax line was noted, which tells
            ' the caller whether m_TaxLineOldData gained entries.
            If wJyuBdPtr.Count > 0 Then
                PO_ExistTaxLine = True
                ' Tax lines are removed from the highest index down so each RemoveAt leaves the
                ' remaining noted indices valid. For noted indices 3 and 5, index 5 goes first,
                ' then 3. m_TaxLineOldData is appended to rather than cleared, and receives the
                ' lines in reverse of their original order.
                For ii As Integer = wJyuBdPtr.Count - 1 To 0 Step -1
                    Dim wJyuBd As New CLS_D06_Jyu.gtypJyuBd
                    wJyuBd = m_JyuNew.Bd(wJyuBdPtr(ii))
                    m_TaxLineOldData.Add(wJyuBd)
                    m_JyuNew.Bd.RemoveAt(wJyuBdPtr(ii))
                Next
            End If

            PullOutTaxInfoFromBdList_ForCopyAdd = 0			'ここで初めて正常終了

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function
    '********************************************************************************
    'Summary  :コピー追加時に採番対象キー項目をクリアします。
    'Parm     :IO::I_ErrMsg(失敗の場合のエラーメッセージ)
    'Retun    :0:成功 , 0より小:共通エラー番号 , 0より大:個別エラー番号
    'Remarks  :
    'Date     :2013/05/02()
    'Update   :									BY
    '********************************************************************************
    Private Function ClearHd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        ClearHd_ForCopyAdd = -255
        Try
            PO_ErrMsg = ""
            ' Blanks the header's numbering keys, estimate link, status flags, timestamps,
            ' operator, counters and file paths, so the copy carries none of its source's identity
            ' or file references.
            With m_JyuNew
                .JDATA_NO = 0
                .JYU_NO = ""
                .MDATA_NO = 0
                .MIT_NO = ""
                .CHECK_FL = 0
                .DENHA_FL = 0	'（初回作成時と同様に未送信とする）
                .IMPORT_FL = 0
                .TRK_YMD = ""
                .MNT_YMD = ""
                .CHG_YMD = ""
                .INPMAN = ""
                .CNTER = -1    'キャッシュヒット時のみ使用するカウンター=0のときにCNTERより後の使われていない最小值を採番する
                .CNTER_Mit = -1    'キャッシュヒット時のみ使用するカウンター=0のときにCNTERより後の使われていない最小值を採番する
                .OtherRelayCnt_as_MDATA_NO = 0
                .FILE_PATH = ""
                .AzureFilePath = ""
            End With
            ClearHd_ForCopyAdd = 0         'ここで初めて正常終了

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    '********************************************************************************
    'Summary  :コピー追加時に採番対象キー項目をクリアします。
    'Parm     :IO::I_ErrMsg(失敗の場合のエラーメッセージ)
    'Retun    :0:成功 , 0より小:共通エラー番号 , 0より大:個別エラー番号
    'Remarks  :
    'Date     :2013/05/02()
    'Update   :									BY
    '********************************************************************************
    Private Function ClearBd_ForCopyAdd(ByRef PO_ErrMsg As String) As Integer
        ClearBd_ForCopyAdd = -255
        Dim wJyuBd As New CLS_D06_Jyu.gtypJyuBd
        Try
            PO_ErrMsg = ""

            ' Every line is reset to unshipped, and its sequence numbers, estimate link,
            ' timestamps and shipping and return counts are cleared. Its RENT_ZUMI_KIKAN range is
            ' cleared as well, so none of the source order's progress carries over.
            For ii As Integer = 0 To m_JyuNew.Bd.Count - 1
                wJyuBd = m_JyuNew.Bd(ii)
                With wJyuBd
                    .JMEI_SEQ = 0              'キャッシュの2回目の世代以降：ユニーク項目
                    .MDATA_NO = 0
                    .MIT_NO = ""
                    .SYUKKA_FL = FKDef.genmSyukkaFl.Mi    '未出荷
                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = ""
                    .CNTER = -1    'キャッシュヒット時のみ使用するカウンター=0のときにCNTERより後の使われていない最小值を採番する
                    .MMEI_SEQ_for_JyuSumiFlUpd = 0
                    .SyukkaCnt = 0
                    .SyukkaSur = 0
                    .HenkCnt = 0
                    .HENK_YMD_min = ""
                    .END_YMD_min = ""
                    .RENT_ZUMI_KIKAN_FROM = ""
                    .RENT_ZUMI_KIKAN_TO = ""
                    .HenkSur = 0
                End With
                ' The edited copy must be stored back, or the cleared values would not reach
                ' m_JyuNew.Bd.
                m_JyuNew.Bd(ii) = wJyuBd
            Next

            ClearBd_ForCopyAdd = 0         'ここで初めて正常終了

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function


    '********************************************************************************
    'Summary  :売上取込み済かチェックする（D11_URI_HDおよびD12_URI_BDを読み、ヒットしたらNGとする)
    'Parm     :IN  :PI_JDataNo:受注入力.受注データ番号
    '          IO  :PO_ErrMsg(失敗の場合のエラーメッセージ)
    'Return   :0:OK , 15:対象伝票無し , -255:失敗
    'Remarks  :
    'Date     :2013/02/22
    'Update   :									BY
    '********************************************************************************
    Private Function Seek_D11_URI_HD_and_D12_URI_BD(PI_JDataNo As Integer,
                            ByRef PO_ErrMsg As String) As Integer
        ' The result depends only on the status from ExecuteAdapter, and the rows read into ds are
        ' not inspected here. A status of OK gives 0 and Com01Err.Inv gives 15, while any other
        ' status returns -255 with a read error message.
        Seek_D11_URI_HD_and_D12_URI_BD = -255
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            'D11_URI_HDを読んでみる
            Dim w1 As String = ""
            w1 = ""
            ' Joins each sales header to its lines on KAISYA_CD and DATA_NO and matches the order
            ' number on either the header or a line, limited to the current company.
            w1 = w1 & "SELECT "
            w1 = w1 & " UH.DATA_NO, UB.MEI_SEQ "
            w1 = w1 & "FROM "
            w1 = w1 & " D11_URI_HD AS UH "
            w1 = w1 & " INNER JOIN D12_URI_BD AS UB ON "
            w1 = w1 & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            w1 = w1 & "   UH.DATA_NO = UB.DATA_NO) "
            w1 = w1 & "WHERE "
            ' PI_JDataNo is an Integer, so it is concatenated as a plain number. Only the company
            ' code is a string literal, and its single quotes are doubled.
            w1 = w1 & " (UH.JDATA_NO = " & PI_JDataNo & " OR "
            w1 = w1 & "  UB.JDATA_NO = " & PI_JDataNo & ") AND "
            w1 = w1 & " UH.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            Dim wError As Com01Def.Com01Err
            wError = FK01.gcnnMain.ExecuteAdapter(w1, ds, "")
            Select Case wError
                Case Com01Def.Com01Err.OK
                Case Com01Def.Com01Err.Inv
                    Seek_D11_URI_HD_and_D12_URI_BD = 15
                    Exit Function
                Case Else
                    PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    Exit Function
            End Select
            Seek_D11_URI_HD_and_D12_URI_BD = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' The DataSet is disposed whatever the outcome, and any error during disposal is
            ' swallowed so it cannot replace the result or message.
            Try
                If Not IsNothing(ds) Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
    '********************************************************************************
    'Summary  :指定倉庫、品番の原残を計算し、戻します
    'Parm     :IN  :PI_SoukoCd:倉庫コード
    '                PI_HinCd:品番
    '                PI_KjnYmd:実在庫基準日
    '          IO  :PO_GenZaiko（原残）
    '          IO  :PO_ErrMsg(失敗の場合のエラーメッセージ)
    'Return   :0:OK , 15:対象無し , -255:失敗
    'Remarks  :
    'Date     :2013/02/22
    'Update   :									BY
    '********************************************************************************
    Private Function CalcGenZaiko(PI_SoukoCd As String,
                      PI_HinCd As String,
                      PI_KjnYmd As String,
                      ByRef PO_GenZaiko As typGenZaiko,
                      ByRef PO_ErrMsg As String) As Integer
        ' Returns -150 when the warehouse or item code is blank after trimming. Trimming changes
        ' only the local copies, because both parameters are ByVal.
        CalcGenZaiko = -255
        Try
            PO_ErrMsg = ""
            ' PO_GenZaiko is reset first, so on a failure the caller sees initialized values,
            ' possibly with only the limits from the master filled in.
            PO_GenZaiko.Initialize()

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)
            If PI_SoukoCd = "" OrElse PI_HinCd = "" Then
                CalcGenZaiko = -150
                Exit Function
            End If

            '倉庫品番マスタを読む
            Dim rtn As Integer
            Dim zaikoM As New FK11.gtypFK11ZaikoM
            Dim zaikoYouhi As FKDef.genmZaikoYouhi
            rtn = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, zaikoM, zaikoYouhi, PO_ErrMsg)
            ' Both 0 and 15 from the master read continue, so a missing master row still produces
            ' a result using zaikoM as newly created. Any other code leaves the result at -255
            ' with the reader's message.
            Select Case rtn
                Case 0, 15
                    PO_GenZaiko.SaiteiZai = zaikoM.SAITEI_ZAI
                    PO_GenZaiko.SaidaiZai = zaikoM.SAIDAI_ZAI

                    '在庫実績を読む
                    Dim ruikei As New FK11.gtypFK11RuikeiSum
                    ' Stock history up to PI_KjnYmd; a negative return stops with -255 and the
                    ' message from GetRuikeiSum.
                    rtn = FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, "", PI_KjnYmd, ruikei,
                            PO_ErrMsg, "", 0, True, False)
                    If rtn < 0 Then
                        Exit Function
                    End If
                    '受注入力の現在登録済みの明細行全てからこの倉庫品番の数量を取得する
                    Dim JyutyuSur As Decimal = 0
                    ' Subtracts the quantity this screen currently holds for the same warehouse
                    ' and item. For example, a history total of 100 with 30 on eligible screen
                    ' lines gives JituSur 70.
                    rtn = GetMeisaiSur(PI_SoukoCd, PI_HinCd, JyutyuSur, PO_ErrMsg)
                    If rtn < 0 Then
                        Exit Function
                    End If
                    '現在の在庫数は受注数を除いて現在庫を算出します
                    ruikei.SUR -= JyutyuSur
                    PO_GenZaiko.JituSur = ruikei.SUR		'実在庫（JITU_SUR)

                    CalcGenZaiko = 0         'ここで初めて正常終了

            End Select


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function
    '********************************************************************************
    'Summary  :指定倉庫/品番が画面で現在（更新後でなく、更新前の状態）使われている数量をm_SprInfoをもとにGet
    '              なお、当プログラムは１画面全体で倉庫/品番の組み合わせに重複を認めていないが、
    '              そのためのチェック処理は呼び出し側で実行済みの前提である
    'Parm     :IN  :PI_SoukoCd:倉庫コード
    '                PI_HinCd:品番
    '          IO  :PO_Sur:m_SprInfoをもとにしたSUR現在値
    '          IO  :PO_ErrMsg(失敗の場合のエラーメッセージ)
    'Return   :0:OK
    'Remarks  :
    'Date     :2013/03/22
    'Update   :									BY
    '********************************************************************************
    Private Function GetMeisaiSur(PI_SoukoCd As String,
                      PI_HinCd As String,
                      ByRef PO_Sur As Decimal,
                      ByRef PO_ErrMsg As String) As Integer
        ' Reads the spread directly rather than the stored order, so the sum reflects unsaved
        ' screen edits. Each detail line occupies DanSuu rows, and each field sits at row offset
        ' Dan and column Retu within its block.
        GetMeisaiSur = -255
        Try
            PO_ErrMsg = ""
            PO_Sur = 0

            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_HinCd = Trim(PI_HinCd)

            Dim jj As Integer
            Dim wDenkuCd As String
            Dim wSoukoCd As String = ""
            Dim wHinCd As String
            Dim wSyukkaFl As Integer = 0
            Dim wSuryoutb As Decimal = 0
            ' When row adding is allowed, the last DanSuu rows are dropped from the scan. For
            ' example, with DanSuu 2 and RowCount 8, lastLno goes from 7 to 5 and the loop visits
            ' the blocks starting at rows 0, 2 and 4.
            Dim lastLno As Integer = spd1_Main.RowCount() - 1 '現在のSpr行数（行追加を押した後の場合はフッダー行が１行あるので１行戻す）
            If m_GamenKyoka.RowAdd Then
                lastLno -= m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                For jj = 0 To lastLno - .DanSuu + 1 Step .DanSuu
                    Dim LineDel As Boolean
                    LineDel = SpdComm.GetCellValue_Boolean(spd1_Main, jj + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    wDenkuCd = SpdComm.GetCellValue_String(spd1_Main, jj + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                    wSoukoCd = SpdComm.GetCellValue_String(spd1_Main, jj + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu)
                    wHinCd = SpdComm.GetCellValue_String(spd1_Main, jj + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)
                    wSyukkaFl = SpdComm.GetCellValue_Integer(spd1_Main, jj + .Fld(fldId.SYUKKA_FL).Dan, .Fld(fldId.SYUKKA_FL).Retu)
                    ' A block counts only when it is not marked for deletion, its warehouse and
                    ' item match exactly, its DENKU_CD is none of 512, 522 or 590, and SYUKKA_FL
                    ' is 0. The parameters are trimmed, but the cell values are compared as
                    ' returned.
                    If Not LineDel _
                        AndAlso wSoukoCd = PI_SoukoCd _
                        AndAlso wHinCd = PI_HinCd _
                        AndAlso wDenkuCd <> "512" AndAlso wDenkuCd <> "522" AndAlso wDenkuCd <> "590" _
                        AndAlso wSyukkaFl = 0 Then
                        wSuryoutb += SpdComm.GetCellValue_Decimal(spd1_Main, jj + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                    End If
                Next
            End With
            PO_Sur = wSuryoutb
            GetMeisaiSur = 0         'ここで初めて正常終了

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                        sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
    End Function

    '********************************************************************************
    'Summary:指定データリストから受注入力.受注NOを選択する参照画面を
    '        ModelDialog表示する()
    'Parm  :IN  ::PI_DataLst（表示対象リスト）
    '      :IO  ::PO_SelIdx(PI_DataLstの中で選択されたIdx）
    'Retun :0:成功 , 0より小:共通エラー番号 , 0より大:個別エラー番号
    'Date  :2013/02/23()
    'Update:                                 BY 
    '********************************************************************************
    Private Function ShowSansyoForJyuNo(
                        PI_DataLst As List(Of CLS_D06_Jyu.gtypJyuHd),
                        ByRef PO_SelIdx As Integer
                     ) As Integer
        ' Shows a list of order headers and returns the chosen position in PO_SelIdx. Row i of the
        ' list is built from PI_DataLst(i) in order, so the index applies directly to PI_DataLst.
        ShowSansyoForJyuNo = -255
        Dim ErrMsg As String = ""
        Dim colStyle As New FK05.gtypFK05ColStyles
        Dim DataLst As New List(Of FK05.gtypFK05Data)
        Dim wData As New FK05.gtypFK05Data

        Try
            PO_SelIdx = 0
            colStyle.Initialize()

            ' Six columns are configured, with FrozenColCnt covering the first two, the order
            ' number and start date.
            colStyle.FrozenColCnt = 2
            With colStyle.Col_0                      '受注No
                .Title = "受注No"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 70
                .Visible = True
            End With
            With colStyle.Col_1                      '開始日
                .Title = "開始日"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True
            End With
            With colStyle.Col_2                      '得意先略名
                .Title = "得意先略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 160
                .Visible = True
            End With
            With colStyle.Col_3                      '現場名１
                .Title = "現場名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 230
                .Visible = True
            End With
            With colStyle.Col_4                      '件名
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With colStyle.Col_5                      '担当者略称
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With DataLst
                .Clear()
                Dim ii As Integer
                For ii = 0 To PI_DataLst.Count - 1
                    ' wData is reused for every row and re-initialized first, so no field from the
                    ' previous header carries into the next one.
                    wData.Initialize()
                    wData.Fld_0 = PI_DataLst(ii).JYU_NO		'受注No
                    wData.Fld_1 = PI_DataLst(ii).START_YMD		'開始日
                    ' Only an 8-character START_YMD is reformatted with slashes; any other length,
                    ' including blank, is shown as stored.
                    If wData.Fld_1.Length = 8 Then
                        wData.Fld_1 = Com06.ToYMDFormat(wData.Fld_1, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    wData.Fld_2 = PI_DataLst(ii).TOKSK_RM	'得意先略名
                    wData.Fld_3 = PI_DataLst(ii).GENBA_NM1	'現場名1
                    wData.Fld_4 = PI_DataLst(ii).KENMEI		'件名
                    wData.Fld_5 = PI_DataLst(ii).TAN_RM		'担当者略称
                    .Add(wData)
                Next
            End With
            Dim MainForm As Form = Me
            ' A nonzero result from ShowSansyo returns -255 without a message box; only an
            ' exception sets ErrMsg and reaches the box in Finally.
            If FK05.ShowSansyo(MainForm, "受注No", colStyle, DataLst, PO_SelIdx
                                   ) <> 0 Then
                Exit Function
            End If
            ShowSansyoForJyuNo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                    sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    '********************************************************************************
    'Summary:指定データリストから見積NOを選択する参照画面を
    '        ModelDialog表示する()
    'Parm  :IN  ::PI_DataLst（表示対象リスト）
    '      :IO  ::PO_SelIdx(PI_DataLstの中で選択されたIdx）
    'Retun :0:成功 , 0より小:共通エラー番号 , 0より大:個別エラー番号
    'Date  :2013/02/23()
    'Update:                                 BY 
    '********************************************************************************
    Private Function ShowSansyoForMitNo(
                        PI_DataLst As List(Of CLS_D01_Mit.gtypMitHd),
                        ByRef PO_SelIdx As Integer
                     ) As Integer
        ' Follows the same flow as the order lookup, with eight columns of estimate data and the
        ' first three under FrozenColCnt.
        ShowSansyoForMitNo = -255
        Dim ErrMsg As String = ""
        Dim colStyle As New FK05.gtypFK05ColStyles
        Dim DataLst As New List(Of FK05.gtypFK05Data)
        Dim wData As New FK05.gtypFK05Data

        Try
            ' PO_SelIdx is preset to 0 so it has a defined value even if the method exits before
            ' the dialog.
            PO_SelIdx = 0
            colStyle.Initialize()

            colStyle.FrozenColCnt = 3
            With colStyle.Col_0                   '見積データNo
                .Title = "見積データNo"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 70
                .Visible = True
            End With
            With colStyle.Col_1                      '見積番号
                .Title = "見積No"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 70
                .Visible = True
            End With
            With colStyle.Col_2                      '見積日
                .Title = "見積日"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 80
                .Visible = True
            End With
            With colStyle.Col_3                      '見積状況
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 40
                .Visible = True
            End With
            With colStyle.Col_4                      '件名
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With colStyle.Col_5                 '  得意先名１
                .Title = "得意先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With colStyle.Col_6                      '現場名１
                .Title = "現場名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With colStyle.Col_7                      '担当者略称
                .Title = "担当者略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 80
                .Visible = True
            End With

            With DataLst
                .Clear()
                Dim ii As Integer
                For ii = 0 To PI_DataLst.Count - 1
                    wData.Initialize()

                    ' MDATA_NO is numeric on the header, so it is converted with CStr to fill the
                    ' text field.
                    wData.Fld_0 = CStr(PI_DataLst(ii).MDATA_NO)					'見積データNo取込
                    wData.Fld_1 = PI_DataLst(ii).MIT_NO							'見積No
                    wData.Fld_2 = PI_DataLst(ii).DEN_YMD	'見積日
                    If wData.Fld_2.Length = 8 Then
                        wData.Fld_2 = Com06.ToYMDFormat(wData.Fld_2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' Only the three listed MIT_STATE values get a label; any other state leaves
                    ' the column as Initialize set it.
                    Select Case PI_DataLst(ii).MIT_STATE	'見積状況
                        Case FKDef.genmMitState.Mitumori
                            wData.Fld_3 = "見積"
                        Case FKDef.genmMitState.Sittyu
                            wData.Fld_3 = "失注"
                        Case FKDef.genmMitState.KariMitumori
                            wData.Fld_3 = "仮見積"
                    End Select
                    wData.Fld_4 = PI_DataLst(ii).KENMEI				'件名
                    wData.Fld_5 = PI_DataLst(ii).TOKSK_NM1			'得意先名１
                    wData.Fld_6 = PI_DataLst(ii).GENBA_NM1			'現場名１
                    wData.Fld_7 = PI_DataLst(ii).TAN_RM				'担当者略称
                    .Add(wData)
                Next
            End With
            Dim MainForm As Form = Me
            If FK05.ShowSansyo(MainForm, "見積No", colStyle, DataLst, PO_SelIdx
                                   ) <> 0 Then
                Exit Function
            End If
            ShowSansyoForMitNo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message + vbCrLf + vbCrLf + _
                    sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' Exceptions are reported to the user here rather than through a parameter, since this
            ' function has no message output.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

End Class

' Re-derives the tax, cost and stock reference dates for a sales slip and updates its spread lines
' and header to match. ResetKjnDate computes the dates into m_KjnDate and compares them with the
' copies kept in m_PreVal. Only a date that has moved leads it to call SpdResetZeirit_AllLine or
' SpdResetGenTnk_AllLine, and their change counts decide whether totals are refreshed.
' SpdResetTanka_AllLine re-reads selling prices the same way. PullOutTaxInfoFromBdList rebuilds
' cost prices and tax totals for the lines in m_UriNew.Bd. ReplaceHdFields_ForTokskChanging copies
' a newly chosen customer into the header and calls ReplaceDenku_ForGenkakeFlChanging when the
' cash/credit flag differs.
Option Strict On
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region " メンバ変数 "

#End Region

#Region " 初期処理 "
    '' <summary>
    '' 基準日の再設定
    '' </summary>
    '' <param name="PI_DenYmd">伝票日付</param>
    '' <param name="PI_StartYmd">税率基準日付</param>
    '' <param name="PI_HaitYmd">配送日付</param>
    '' <remarks></remarks>
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, ByVal PI_StartYmd As String, ByVal PI_HaitYmd As String, Optional ByVal PI_ResetZeirit_AllLine As Boolean = True, Optional ByVal PI_ResetGentnk_AllLine As Boolean = True, Optional ByVal PI_RefreshGenZaiko As Boolean = True)
        ' Holds the error text built in the Catch block; the Finally block shows a message box
        ' only when it is non-empty, so a normal run shows nothing.
        Dim WW_ErrSW As String = ""
        ' Set by either line pass, so RefreshTotal runs at most once even when both the tax date
        ' and the cost date moved.
        Dim WW_RefreshTotalKbn As Boolean = False
        Try
            ' Trimming first makes blank arguments count as empty in the tests below, so each date
            ' falls back instead of keeping spaces.
            PI_DenYmd = PI_DenYmd.Trim()
            PI_StartYmd = PI_StartYmd.Trim()
            PI_HaitYmd = PI_HaitYmd.Trim
            With m_KjnDate
                '商品の「売上税率」を検索し直すための日付設定編集
                If PI_StartYmd <> "" Then
                    .TaxKjnYmd = PI_StartYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If

                '「原価」(基本単位・内部単位「円」処理で使用)を検索し直すための日付設定編集
                If PI_DenYmd <> "" Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If

                '在庫基準日付の設定(配送日付または伝票日付)
                If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd AndAlso PI_HaitYmd <> "" Then
                    .ZaikoKjnYmd = PI_HaitYmd
                ElseIf PI_DenYmd <> "" Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If
            End With

            ' m_PreVal holds the last applied date and is updated even when PI_ResetZeirit_AllLine
            ' is False. A later call with the same date therefore does not reset the rates, even
            ' if the earlier call skipped the line pass.
            If m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd Then
                m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                If PI_ResetZeirit_AllLine = True Then
                    If SpdResetZeirit_AllLine(m_KjnDate.TaxKjnYmd) > 0 Then
                        WW_RefreshTotalKbn = True
                    End If
                End If
            End If

            ' Same rule for the cost date: the stored value changes even when
            ' PI_ResetGentnk_AllLine is False.
            If m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd Then
                m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd
                If PI_ResetGentnk_AllLine = True Then
                    If SpdResetGenTnk_AllLine(m_KjnDate.GenkaKjnYmd) > 0 Then
                        WW_RefreshTotalKbn = True
                    End If
                End If
            End If

            ' Totals are recomputed once, after both passes, and only when a pass reported a
            ' changed line.
            If WW_RefreshTotalKbn = True Then
                RefreshTotal(-1)
            End If

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method's own frame, so the message names
            ' this class and method. The Return inside Catch still runs Finally, so the box is
            ' shown and the exception is not rethrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrSW = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return
        Finally
            If WW_ErrSW <> "" Then
                MessageBox.Show(WW_ErrSW, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '' <summary>
    '' スプレッドの画面表示されている行ごとに「消費税」の税率を再設定する
    '' </summary> 
    '' <param name="PI_TaxKjnYmd">消費税率取得基準日</param>	
    '' <remarks></remarks>
    Private Function SpdResetZeirit_AllLine(ByVal PI_TaxKjnYmd As String) As Integer
        ' Looks up each line's tax rate for its KAZEI_CD as of PI_TaxKjnYmd through FK14_GetZeirit
        ' over m_KazeiAll and stores any new rate in m_SpdHideFldLst. The row's cost and amount
        ' handlers then run again. The result is positive when at least one non-deleted line got a
        ' new rate. After an exception, the count reached so far is returned.
        Dim WW_ErrSW As String = ""
        Dim WW_DeleteFlag As Boolean
        Dim WW_ReCalcFlag As Boolean
        Dim WW_ChangeCnt As Integer = 0
        Dim WW_SpdHideFldLstIdx As Integer
        Dim i As Integer
        Dim WW_ZeiRit As Integer
        Dim WW_KazeiCd As String
        Dim R_HideFld As New typSpdHideFld

        Try
            ' Loop bound example: with 10 physical rows, DanSuu 2 and row-add on, WW_MaxRow
            ' becomes 9 - 2 = 7. The loop then visits i = 0, 2, 4, 6 and leaves rows 8 and 9
            ' alone, which hold the line being entered.
            Dim WW_MaxRow As Integer = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_MaxRow = WW_MaxRow - m_SpdInfo.DanSuu '行追加中の入力行は処理外
            End If

            With m_SpdInfo
                ' Each line occupies DanSuu physical rows. i is the first row of a block, and a
                ' field's cell sits at row i + Fld(x).Dan, column Fld(x).Retu.
                For i = 0 To WW_MaxRow - .DanSuu + 1 Step .DanSuu

                    WW_ReCalcFlag = False

                    ' This hidden index cell links the block to its entry in m_SpdHideFldLst,
                    ' which carries per-line values such as KAZEI_CD and ZEIRIT that are not read
                    ' from visible cells here.
                    WW_SpdHideFldLstIdx = GetCellValue_Integer(spd1_Main, i + .Fld(fldId.SpdHideFldLstIdx).Dan, .Fld(fldId.SpdHideFldLstIdx).Retu)
                    R_HideFld = m_SpdHideFldLst(WW_SpdHideFldLstIdx)

                    WW_DeleteFlag = GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    WW_KazeiCd = R_HideFld.KAZEI_CD
                    WW_ZeiRit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, WW_KazeiCd, PI_TaxKjnYmd)
                    ' Rows marked for deletion also receive the new rate and have their handlers
                    ' rerun, but they are not counted as changes.
                    If WW_ZeiRit <> R_HideFld.ZEIRIT Then
                        R_HideFld.ZEIRIT = WW_ZeiRit
                        m_SpdHideFldLst(WW_SpdHideFldLstIdx) = R_HideFld
                        If WW_DeleteFlag = False Then
                            WW_ReCalcFlag = True
                        End If

                        If WW_DeleteFlag = False Then
                            WW_ChangeCnt = WW_ChangeCnt + 1
                        End If

                        ' These four handlers run only after the new ZEIRIT has been written back
                        ' into m_SpdHideFldLst.
                        Call SpdInput_On_Genka(i, False)
                        Call SpdInput_On_Kin(i, False)
                        Call SpdInput_On_KihonGenka(i, False)
                        Call SpdInput_On_KihonKin(i, False)
                    End If

                    If WW_ReCalcFlag = True Then
                        WW_ChangeCnt = WW_ChangeCnt + 1
                    End If

                Next
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrSW = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return WW_ChangeCnt
        Finally
            If WW_ErrSW <> "" Then
                MessageBox.Show(WW_ErrSW, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return WW_ChangeCnt

    End Function

    '' <summary>
    '' スプレッドの画面表示されている行ごとに「現在仕入単価」を再設定する
    '' </summary> 
    '' <param name="PI_GenkaKjnYmd">原価基準日付</param>	
    '' <remarks></remarks>
    Private Function SpdResetGenTnk_AllLine(ByVal PI_GenkaKjnYmd As String) As Integer
        ' Re-reads the current cost price of each line as of PI_GenkaKjnYmd, following the line's
        ' Hin_GENKA_HOU. It writes the price into the GENTANKA cell and runs SpdInput_On_GenTanka
        ' when that write sets WW_Update. The result counts non-deleted lines updated this way.
        Dim WW_ErrSW As String = ""
        Dim WW_ChangeCnt As Integer = 0
        Dim WW_Tnk As Decimal
        Dim WW_DeleteFlag As Boolean
        Dim WW_SpdHideFldLstIdx As Integer
        Dim i As Integer
        Dim WW_JDataNo As Integer
        Dim WW_JMeiSeq As Integer
        Dim WW_Denku As String
        Dim WW_HinCd As String
        Dim WW_SoukoCd As String
        Dim WW_GenkaHou As FKDef.genmGenkaHou
        Dim WW_DenkuIdx As Integer
        Dim WW_HinsyuBnr As FKDef.genmHinSyuBnr
        Dim R_HideFld As New typSpdHideFld
        Dim WW_Update As Boolean

        Try
            ' Same block walk as in SpdResetZeirit_AllLine; the row being added is excluded.
            Dim WW_MaxRow As Integer = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_MaxRow = WW_MaxRow - m_SpdInfo.DanSuu '行追加中の入力行は処理外
            End If

            With m_SpdInfo
                For i = 0 To WW_MaxRow - .DanSuu + 1 Step .DanSuu

                    WW_SpdHideFldLstIdx = GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
                    R_HideFld = m_SpdHideFldLst(WW_SpdHideFldLstIdx)

                    WW_DeleteFlag = GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                    WW_JDataNo = R_HideFld.JDATA_NO
                    WW_JMeiSeq = R_HideFld.JMEI_SEQ
                    WW_Denku = R_HideFld.DENKU_CD
                    WW_DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, WW_Denku)
                    WW_HinCd = GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                    ' Without warehouse use the warehouse code stays empty and the SoukoMovingAvg
                    ' branch below does nothing, leaving the standard price in place.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        WW_SoukoCd = R_HideFld.SOUKO_CD
                    Else
                        WW_SoukoCd = "" '倉庫を使用しない場合は空
                    End If

                    WW_HinsyuBnr = R_HideFld.HIN_SYU_BNR    ' 品種区分
                    WW_GenkaHou = R_HideFld.Hin_GENKA_HOU   ' 原価算出区分

                    ' A line is repriced only when a cost date exists, JDATA_NO or JMEI_SEQ is 0,
                    ' a product code is entered and the cost method is not MstNothing.
                    If PI_GenkaKjnYmd <> "" Then
                        If WW_JDataNo = 0 OrElse WW_JMeiSeq = 0 Then
                            If WW_HinCd <> "" Then
                                If WW_GenkaHou <> FKDef.genmGenkaHou.MstNothing Then

                                    ' The standard price is the default, so methods without a Case
                                    ' below keep it.
                                    WW_Tnk = R_HideFld.GenTnk_Standard
                                    Select Case WW_GenkaHou
                                        Case FKDef.genmGenkaHou.LastSir
                                            ' When the lookup fails, Exit Try stops the whole loop
                                            ' and later lines keep their old price. Finally shows
                                            ' the text that FK08 placed in WW_ErrSW, and the count
                                            ' reached so far is returned.
                                            If FK08.FK08_GetLastSirTnk(WW_HinCd, PI_GenkaKjnYmd, R_HideFld.GenTnk_LastSir, WW_ErrSW) <> 0 Then
                                                Exit Try
                                            Else
                                                ' The last purchase price filled in by the lookup is
                                                ' saved back into the hidden list, even if the cost
                                                ' cell is not written below.
                                                m_SpdHideFldLst(WW_SpdHideFldLstIdx) = R_HideFld
                                                WW_Tnk = R_HideFld.GenTnk_LastSir
                                            End If

                                        Case FKDef.genmGenkaHou.SoukoMovingAvg
                                            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                                Dim under_data_no As Integer
                                                ' The two Add modes pass 0 to the average
                                                ' calculation; other modes pass the DATA_NO of the
                                                ' slip being edited in m_UriOld.
                                                If m_Mode = MyMode.Add_1 OrElse m_Mode = MyMode.Add_2 Then
                                                    under_data_no = 0
                                                Else
                                                    under_data_no = m_UriOld.DATA_NO
                                                End If
                                                If FK11.FK11_CalcSoukoAvgTnk(under_data_no, WW_SoukoCd, WW_HinCd,
                                                                             PI_GenkaKjnYmd, R_HideFld.GenTnk_SoukoAvg, WW_ErrSW) = PROC_ERR Then
                                                    Exit Try
                                                Else
                                                    m_SpdHideFldLst(WW_SpdHideFldLstIdx) = R_HideFld
                                                    WW_Tnk = R_HideFld.GenTnk_SoukoAvg
                                                    ' A zero average falls back to the standard price.
                                                    ' For example, an average of 0 with a standard price
                                                    ' of 350 writes 350.
                                                    If WW_Tnk = 0 Then
                                                        WW_Tnk = R_HideFld.GenTnk_Standard
                                                    End If
                                                End If
                                            End If
                                    End Select

                                    ' Only the codes 510 and 520 get their cost cell written.
                                    ' Other lines still run the lookups and update hidden values,
                                    ' but their visible cost stays as it was.
                                    If WW_Denku = "510" OrElse WW_Denku = "520" Then
                                        '商品のみ
                                        If WW_HinsyuBnr < FKDef.genmHinSyuBnr.KotenKstWithoutKyuyo Then
                                            ' The magnitude takes the sign of the slip code's
                                            ' TANKA_FUGO. For example, a price of -120 with a
                                            ' factor of 1 becomes 120, and with -1 becomes -120.
                                            WW_Tnk = Math.Abs(WW_Tnk) * m_Denku(WW_DenkuIdx).TANKA_FUGO
                                            Call SetCellValue_Decimal(spd1_Main, .Fld(fldId.GENTANKA).Dan + i, .Fld(fldId.GENTANKA).Retu, WW_Tnk, WW_Update)
                                            If WW_Update = True Then
                                                Call SpdInput_On_GenTanka(i, False)
                                                If WW_DeleteFlag = False Then
                                                    WW_ChangeCnt = WW_ChangeCnt + 1
                                                End If
                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If

                Next
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrSW = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return WW_ChangeCnt
        Finally
            If WW_ErrSW <> "" Then
                MessageBox.Show(WW_ErrSW, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return WW_ChangeCnt

    End Function

    ''' <summary>
    ''' 単価を再設定するための汎用関数
    ''' </summary>
    ''' <param name="PI_TaxKjnYmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdResetTanka_AllLine(ByVal PI_TaxKjnYmd As String) As Integer
        ' Looks up selling prices for every non-deleted line with code 510 or 520. Rental types
        ' get a unit price and a basic unit price, while other types get a single sales price.
        ' Each write that sets WW_Update reruns SpdInput_On_Tanka and adds one to the returned
        ' count.
        Dim WW_ErrSW As String = ""
        Dim WW_ChangeCnt As Integer = 0
        Dim WW_Tnk As Decimal
        Dim WW_TnkKh As Decimal
        Dim WW_Denku_cd As String
        Dim i As Integer
        Dim WW_HinCd As String
        Dim WW_DenkuIdx As Integer
        Dim WW_HinsyuBnr As FKDef.genmHinSyuBnr
        Dim WW_Update As Boolean
        Dim WW_SpdHideFldLstIdx As Integer

        Try
            Dim WW_MaxRow As Integer = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                WW_MaxRow = WW_MaxRow - m_SpdInfo.DanSuu '行追加中の入力行は処理外
            End If

            With m_SpdInfo
                For i = 0 To WW_MaxRow - .DanSuu + 1 Step .DanSuu

                    ' Cleared for each block so that a True left from the previous line is not
                    ' counted again.
                    WW_Update = False

                    Dim WW_DeleteFlag As Boolean = GetCellValue_Boolean(spd1_Main, i + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)
                    WW_HinCd = GetCellValue_String(spd1_Main, i + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu)

                    WW_SpdHideFldLstIdx = GetCellValue_Integer(spd1_Main, i + m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Dan, m_SpdInfo.Fld(fldId.SpdHideFldLstIdx).Retu)
                    WW_Denku_cd = m_SpdHideFldLst(WW_SpdHideFldLstIdx).DENKU_CD
                    WW_DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, WW_Denku_cd)

                    WW_HinsyuBnr = m_SpdHideFldLst(WW_SpdHideFldLstIdx).HIN_SYU_BNR    ' 品種区分

                    ' Unlike the cost and tax passes, deleted rows are skipped entirely here.
                    If WW_DeleteFlag = False Then

                        ' A fresh argument is built and filled by SetFK08UriTnkArg for each line
                        ' before any price lookup.
                        Dim tanka_arg As New FK08.gtypFK08UriTnkArg
                        Call SetFK08UriTnkArg(tanka_arg)

                        '売上伝区のみ
                        If WW_Denku_cd = "510" OrElse WW_Denku_cd = "520" Then

                            Select Case (WW_HinsyuBnr)
                                ' レンタル品
                                Case Is >= FKDef.genmHinSyuBnr.KotenKstWithoutKyuyo

                                    ' 入力情報取得(単価)
                                    Call FK08.GetUriTnk_Rental(tanka_arg, WW_HinCd, WW_HinsyuBnr, WW_Tnk, FK08.FK08GetUriTnk_SorceTable.None, False)
                                    ' 表示数量も反転状態に合わせていることに注意
                                    WW_Tnk = Math.Abs(WW_Tnk) * m_Denku(WW_DenkuIdx).TANKA_FUGO
                                    '' スプレッドシート転記
                                    Call SetCellValue_Decimal(spd1_Main, .Fld(fldId.TANKA).Dan + i, .Fld(fldId.TANKA).Retu, WW_Tnk, WW_Update)

                                    ' 入力情報取得(単価:基本)
                                    Call FK08.GetUriTnk_Rental(tanka_arg, WW_HinCd, FKDef.genmHinSyuBnr.KihonKst, WW_TnkKh, FK08.FK08GetUriTnk_SorceTable.None, True)
                                    ' The basic price is looked up as KihonKst with the final
                                    ' argument True and takes the same sign rule. Its write reuses
                                    ' WW_Update, so the flag tested below comes from this second
                                    ' write.
                                    WW_TnkKh = Math.Abs(WW_TnkKh) * m_Denku(WW_DenkuIdx).TANKA_FUGO
                                    '' スプレッドシート転記
                                    Call SetCellValue_Decimal(spd1_Main, .Fld(fldId.KIHON_TANKA).Dan + i, .Fld(fldId.KIHON_TANKA).Retu, WW_TnkKh, WW_Update)

                                ' Nothing is looked up or written for Messon, so WW_Update stays
                                ' False and the line is not counted.
                                Case FKDef.genmHinSyuBnr.Messon
                                    'レンタル(メッソン)

                                Case Else

                                    '入力情報取得(単価)
                                    Call FK08.GetUriTnk_Hanbai(tanka_arg, WW_HinCd, WW_Tnk, FK08.FK08GetUriTnk_SorceTable.None)
                                    ' 表示数量も反転状態に合わせていることに注意
                                    WW_Tnk = Math.Abs(WW_Tnk) * m_Denku(WW_DenkuIdx).TANKA_FUGO
                                    '' スプレッドシート転記
                                    Call SetCellValue_Decimal(spd1_Main, .Fld(fldId.TANKA).Dan + i, .Fld(fldId.TANKA).Retu, WW_Tnk, WW_Update)
                            End Select

                            If WW_Update = True Then
                                ' 変更ありの為、以後の処理を行う
                                Call SpdInput_On_Tanka(i, False)
                                WW_ChangeCnt = WW_ChangeCnt + 1
                            End If

                        End If
                    End If

                Next
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrSW = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return WW_ChangeCnt
        Finally
            If WW_ErrSW <> "" Then
                MessageBox.Show(WW_ErrSW, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return WW_ChangeCnt

    End Function

    '' <summary>
    ''' 複写モードで開いたとき、元の伝票情報を取得する。
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PullOutTaxInfoFromBdList(ByRef PO_ErrMsg As String) As Integer
        ' Fills in the cost prices of each line in m_UriNew.Bd and recomputes its line tax. It
        ' adds the line, and its basic unit line if present, into g_TotalByZeirit without clearing
        ' that total here. Tax lines are moved out to m_TaxLineOldData. Cost lookups use
        ' m_KjnDate.GenkaKjnYmd, so ResetKjnDate must have set the dates first.
        Dim rtn As Integer = PROC_ERR
        Dim uri_new_bd_row As CLS_D11_Uri.gtypUriBd

        Dim list_out As New List(Of Integer)
        Dim bd_rec As CLS_D11_Uri.gtypUriBd

        Try
            PO_ErrMsg = ""
            ' Each row is edited through the local variable and stored back by index at the end of
            ' the pass.
            For i As Integer = 0 To m_UriNew.Bd.Count - 1

                uri_new_bd_row = m_UriNew.Bd(i)
                ' Lines at or beyond gunyTAX_LAST_LINE_NO are only recorded by MEI_SEQ here. They
                ' are removed after the loop, because removing them now would shift the indexes
                ' this For loop depends on.
                If uri_new_bd_row.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then
                    list_out.Add(uri_new_bd_row.MEI_SEQ)
                    Continue For
                End If

                '標準単価
                uri_new_bd_row.GenTnk_Standard = uri_new_bd_row.Hin_HGEN_TNK_NUKI

                '最終仕入単価
                If uri_new_bd_row.Hin_GENKA_HOU = FKDef.genmGenkaHou.LastSir Then
                    ' 取得基準日で最終仕入単価を取得
                    If FK08.FK08_GetLastSirTnk(uri_new_bd_row.HIN_CD, m_KjnDate.GenkaKjnYmd, uri_new_bd_row.GenTnk_LastSir, PO_ErrMsg) <> PROC_OK Then
                        ' On failure rtn stays PROC_ERR and PO_ErrMsg holds the callee's text.
                        ' Earlier rows have already been stored back, and their amounts are
                        ' already in g_TotalByZeirit.
                        Exit Try
                    End If
                Else
                    ' Methods other than LastSir get a zero last purchase price, so no earlier
                    ' value carries over.
                    uri_new_bd_row.GenTnk_LastSir = New Decimal(0.0000)
                End If

                '倉庫移動単価
                If uri_new_bd_row.Hin_GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg Then
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then

                        Dim under_data_no As Integer
                        If m_Mode = MyMode.Add_1 OrElse m_Mode = MyMode.Add_2 Then
                            under_data_no = 0
                        Else
                            under_data_no = m_UriOld.DATA_NO
                        End If

                        ' 移動平均単価取得
                        If FK11.FK11_CalcSoukoAvgTnk(under_data_no, uri_new_bd_row.SOUKO_CD, uri_new_bd_row.HIN_CD,
                                                      m_KjnDate.GenkaKjnYmd, uri_new_bd_row.GenTnk_SoukoAvg, PO_ErrMsg) = PROC_ERR Then
                            Exit Try
                        End If

                    Else
                        ' With warehouses disabled the average is zeroed rather than looked up.
                        uri_new_bd_row.GenTnk_SoukoAvg = New Decimal(0.0000)
                    End If
                Else
                    uri_new_bd_row.GenTnk_SoukoAvg = New Decimal(0.0000)
                End If

                ' The line tax is rebuilt from KIN using the target's tax processing flag and the
                ' customer's TAX_HSU_FL. The ZEIOFF and ZEI results are then added to the per-rate
                ' totals.
                Call FK22.FK22_AutoCalc_LineZei(uri_new_bd_row.KIN, m_Target.TAX_PROC_FL, CType(m_Toksk.TAX_HSU_FL, genmTaxHsuFl),
                                    uri_new_bd_row.ZEIRIT, uri_new_bd_row.ZEIOFF, uri_new_bd_row.ZEI, "エラー表示する")  '消費税・外税額を設定

                '⑧ 発生した消費税率区分別金額計上額を更新
                Call FK22.FK22_AddToTotalByZeirit(g_TotalByZeirit, uri_new_bd_row.KAZEI_CD, uri_new_bd_row.KAZEI_RM, uri_new_bd_row.ZEIRIT,
                                                    uri_new_bd_row.KIN, uri_new_bd_row.ZEIOFF, uri_new_bd_row.ZEI)

                ' The basic unit line adds its own amounts to the same per-rate totals, only when
                ' it exists.
                If uri_new_bd_row.KihonLine.ExistLine = True Then
                    With uri_new_bd_row.KihonLine
                        ' 基本単位行の金額を消費税集計に加算する
                        Call FK22.FK22_AddToTotalByZeirit(g_TotalByZeirit, .KAZEI_CD, .KAZEI_RM, .ZEIRIT,
                                                      .KIN, .ZEIOFF, .ZEI)
                    End With
                End If

                m_UriNew.Bd(i) = uri_new_bd_row
            Next

            ' Each recorded MEI_SEQ removes at most one row, the last one in Bd with that
            ' sequence, because the search runs backwards and stops at the first match. For
            ' example, sequences 7 and 9 move two rows into m_TaxLineOldData.
            If list_out.Count > 0 Then
                For i As Integer = 0 To list_out.Count - 1
                    For ii As Integer = m_UriNew.Bd.Count - 1 To 0 Step -1
                        bd_rec = New CLS_D11_Uri.gtypUriBd
                        bd_rec = m_UriNew.Bd(ii)
                        If bd_rec.MEI_SEQ = list_out(i) Then
                            m_TaxLineOldData.Add(bd_rec)
                            m_UriNew.Bd.RemoveAt(ii)
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Slip-level tax is computed only under DenUti, after every line has been added into
            ' g_TotalByZeirit.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                '⑨ 伝票計上時に伝票毎の消費税を計算
                Call FK22.FK22_CalcDenpyoZei(m_Target.TAX_PROC_FL, CType(m_Toksk.TAX_HSU_FL, genmTaxHsuFl), g_TotalByZeirit, False)
            End If

            rtn = PROC_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return rtn
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' M32_得意先マスターが変更された時に関連項目を置き換える。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReplaceHdFields_ForTokskChanging(ByRef PO_ErrMsg As String) As Integer
        ' Copies the customer in m_Toksk into the m_UriNew header and recomputes the closing date.
        ' It then resolves the person in charge and reassigns the line slip codes when the
        ' cash/credit flag differs. It returns PROC_OK or PROC_ERR, with exception text in
        ' PO_ErrMsg.
        Dim rtn As Integer = PROC_ERR
        Dim SimeYmd As String = ""

        Try
            With m_UriNew

                .TOKSK_CD = m_Toksk.CD.Trim
                .TOKSK_NM1 = m_Toksk.NM1.Trim
                .TOKSK_NM2 = m_Toksk.NM2.Trim
                .TOKSK_RM = m_Toksk.RM.Trim
                .M32_CNTER = m_Toksk.CNTER
                .M32_TAN_CD = m_Toksk.EIG_TNT_CD.Trim
                .M32_KNG_HSU_FL = CType(m_Toksk.KNG_HSU_FL, genmKngHsuFl)
                .M32_TAX_HSU_FL = CType(m_Toksk.TAX_HSU_FL, genmTaxHsuFl)

                '締日計算
                If FK01.FK01_CalcSimeYmd(.DEN_YMD, CType(cboSimeType.SelectedItem.Tag, FKDef.genmSimeType), m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, SimeYmd) = PROC_OK Then
                    .SIME_YMD = SimeYmd
                End If
                ' Unless the input mode is Login, the person in charge is replaced by the
                ' customer's EIG_TNT_CD before the lookup.
                If FK01.gunyINP_TAN_KBN <> FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If
                ' A negative search result ends with PROC_ERR before the department, address and
                ' phone fields below are copied.
                If FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "") < 0 Then
                    Exit Try
                Else
                    ' The result of a successful search is read from FK02.gusrFK02_Tanto.
                    m_Tanto = FK02.gusrFK02_Tanto
                    .TAN_RM = m_Tanto.TAN_RM
                    .BUKA_CD = m_Tanto.BUKA_CD
                    .JIGYOU_CD = m_Tanto.JIGYOU_CD
                    .JIGYOU_RM = m_Tanto.JIGYOU_RM
                    .GOTANTOU = ""

                    .GENBA_CD = ""

                    .POST_NO = m_Toksk.POST_NO.Trim
                    .ADR1 = m_Toksk.ADR1.Trim
                    .ADR2 = m_Toksk.ADR2.Trim
                    .TELNO = m_Toksk.TELNO.Trim
                    .TOKSK_TNO = ""
                End If

                ' m_Target.GENKAKE_FL is assigned before the call, because
                ' ReplaceDenku_ForGenkakeFlChanging chooses codes from m_Target rather than from
                ' m_UriNew.
                If .GENKAKE_FL <> m_Toksk.GENKAKE_FL Then
                    .GENKAKE_FL = CType(m_Toksk.GENKAKE_FL, genmGenKakeFl)
                    m_Target.GENKAKE_FL = m_UriNew.GENKAKE_FL
                    If ReplaceDenku_ForGenkakeFlChanging(PO_ErrMsg) <> PROC_OK Then
                        Exit Try
                    End If
                End If

            End With

            rtn = PROC_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return rtn
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' M32_得意先マスター.現金掛区分が変更されたときに、伝票明細.伝票区分を置き換える
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReplaceDenku_ForGenkakeFlChanging(ByRef PO_ErrMsg As String) As Integer
        ' Rewrites each line's slip code to the cash or credit member of its pair according to
        ' m_Target.GENKAKE_FL. Code 590 is left as it is, and any other unlisted code fails.
        Dim rtn As Integer = PROC_ERR
        Dim row As CLS_D11_Uri.gtypUriBd

        Try
            For i As Integer = 0 To m_UriNew.Bd.Count - 1
                row = m_UriNew.Bd(i)

                ' Example: with GENKAKE_FL Cash, 511 becomes 521 and 521 stays 521. With any other
                ' flag, 521 becomes 511, so a line already on the right side of its pair keeps its
                ' code.
                Select Case row.DENKU_CD
                    Case "510", "520"
                        '引受は掛けから現金、現金から掛けに振り分けられる。
                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                            row.DENKU_CD = "520" '引受(現金売上)
                        Else
                            row.DENKU_CD = "510" '引受(掛売上)
                        End If
                    Case "511", "521"
                        '引取は掛けから現金、現金から掛けに振り分けられる。
                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                            row.DENKU_CD = "521" '引取(現金売上)
                        Else
                            row.DENKU_CD = "511" '引取(掛売上)
                        End If
                    Case "512", "522"
                        'レンタル品は掛けから現金、現金から掛けに振り分けられる。
                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                            row.DENKU_CD = "522" 'レンタル品(現金売上)
                        Else
                            row.DENKU_CD = "512" 'レンタル品(掛売上)
                        End If
                    Case "513", "523"
                        'リースは掛けから現金、現金から掛けに振り分けられる。
                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                            row.DENKU_CD = "523" 'リース品(現金売上)
                        Else
                            row.DENKU_CD = "513" 'リース品(掛売上)
                        End If
                    Case "590"
                        '消費税分は伝票区分の入れ替えを行わない
                    Case "961", "971"
                        'システム計上済分は掛けから現金、現金から掛けに振り分けられる。
                        If m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                            row.DENKU_CD = "971"
                        Else
                            row.DENKU_CD = "961"
                        End If
                    ' The loop stops at the first unknown code with PROC_ERR. Rows before it have
                    ' already been stored back with their new codes.
                    Case Else
                        '複写元の伝票の明細に想定外の伝票区分が設定されている。
                        PO_ErrMsg = "システムエラーです。" & vbCrLf & "複写元の伝票の明細に予期しない伝区「" & row.DENKU_CD & "」が設定されています。"
                        Exit Try
                End Select

                ' Stores the edited local row back into the list, including rows whose code did
                ' not change.
                m_UriNew.Bd(i) = row
            Next
            rtn = PROC_OK
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            Return rtn
        End Try
        Return rtn

    End Function

#End Region

End Class

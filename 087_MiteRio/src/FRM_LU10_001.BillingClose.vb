' Runs the billing close for the customers selected on the grid, in the code-behind of
' FRM_LU10_001. SubSimeSyori first checks and registers a lock record per business office through
' FK01. It then copies the selected rows into m_SelLst. MakeWLU10_SEIQ_SIME_2 builds a
' per-terminal work table from m_SelLst. The later steps read that table inside one transaction on
' FK01.gcnnMain. The Finally block always rolls back any open transaction, removes the lock
' record, closes the progress form and restores the form.
Imports VBReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEng

Partial Public Class FRM_LU10_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数宣言"
#End Region

#Region "ใ[J"""

#End Region

#Region "אWv"
    ''' <summary>
    ''' ฟธส
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubSimeSyori()
        ' Every failure path only sets strErrMsg and leaves; the message box for it is shown once,
        ' at the end of the Finally block.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim sb As New System.Text.StringBuilder
        Dim errStatus As Com01Def.Com01Err
        Dim strSvrTime As String
        ' True only while a transaction begun here is open, so that the Finally block knows
        ' whether a rollback is needed.
        Dim bolTran As Boolean = False
        Dim ctlFocus As Control = Nothing
        Dim strOMSG As String = ""
        Dim bolKakutei As Boolean = False

        Dim gtyp As FK23Uri.gtypKeizokuJoken
        gtyp = New FK23Uri.gtypKeizokuJoken
        Dim lstMisyukkas As New System.Collections.Generic.List(Of FK23Uri.gtypSyukkaData)
        Dim intSyoriCnt As Integer = 0

        Try
            Dim strLockTanmatu As String = ""
            Dim strUNYO_NO As String = ""

            ' ^ฬวฉฬๆsหA๚ฬsฉฤ๗ฆ่Yเฒ๕sตฤขฉm๏ฆ้
            Dim i As Integer
            ' The first pass checks the key for the selected business office. The second checks
            ' the bare "SIME_SYORI_" key. Either one can stop the run before this terminal
            ' registers its own key.
            For i = 0 To 1
                If i = 0 Then
                    strUNYO_NO = "SIME_SYORI_" & Trim(CType(cboJigyou.SelectedItem.Tag, String))
                Else
                    strUNYO_NO = "SIME_SYORI_"
                End If
                '{^ฺ่ๆsหAป]็ๆsหฬวJ|ฤขฌ`๋[JN
                intRtn = FK01.FK01_GetUnyoInfoOne("LU10", "", strUNYO_NO, strLockTanmatu, strErrMsg, "", "", "")

                ' A negative return aborts. Zero means a lock record was found. If it names this
                ' terminal, it is removed as a leftover of this terminal. Otherwise the user is
                ' asked whether to continue (default button No). Any other return means no record,
                ' and the loop moves on.
                If intRtn < 0 Then
                    strErrMsg = "締切処理中の他端末情報の取得に失敗しました" & vbNewLine & strErrMsg
                    Exit Sub
                ElseIf intRtn = 0 Then
                    ' ^ฬๆsหAป]็ๆs๚ตฤขฌ`nฬๆs[U[ชถDO[ใอฬๆs๚m๔ะณท้
                    If strLockTanmatu.Trim = FK01.gstrTanmatuName Then
                        ' txQcaOช\ปถDO[J
                        Call DeleteUnyo_ProcessingData()
                    Else
                        If MessageBox.Show("他の端末（ PC名：" & strLockTanmatu & "）で同じ事業所の請求締切処理を実行中です。" & vbNewLine & _
                                           "処理を続行しますか？" & vbNewLine & vbNewLine & _
                                           "（処理対象の得意先が重複するとエラーが発生する可能性があります）", _
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            Next

            'ใ[Jฬo^
            intRtn = FK01.FK01_WriteUnyoInfo("LU10", "", "SIME_SYORI_" & Trim(CType(cboJigyou.SelectedItem.Tag, String)), FK01.gstrTanmatuName, strErrMsg, _
                                             True, True, "", "", "", "")
            ' From here on, every exit goes through Finally, which calls DeleteUnyo_ProcessingData
            ' and removes the record just written. The early exits above also pass through that
            ' call.
            If intRtn < 0 Then
                strErrMsg = "締切処理中の端末情報登録に失敗しました" & vbNewLine & strErrMsg
                Exit Sub
            End If

            ' iward[hNX^\ฆ
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ワーク作成", "請求時消費税伝票作成（掛売）", "回収予定データ作成", "得意先マスタ更新、請求締切データ更新"})

            ' AClebv๕ๆ
            Me.Enabled = False

            ' -------------------------------------------------------
            ' I๐ๆพ
            ' -------------------------------------------------------
            m_SelLst.Clear()

            ' Q|ฯMIvWFNgฬๆพ
            Dim rangeLists() As CellRange = spd1_Main.GetSelections()
            ' Holds the sheet row indexes already taken, so that overlapping selection ranges do
            ' not add the same m_Result item twice.
            Dim lstSelRows As New System.Collections.Generic.List(Of Integer)

            ' IๆลAI๐๊ๆพ
            For i = 0 To rangeLists.Length - 1
                Dim range As CellRange = rangeLists(i)

                ' IๆึฬJอIvWFNg
                Dim ii As Integer
                ' Selected sheet rows are looked up by index in m_Result, so sheet order must
                ' match m_Result. A row inside two selected ranges is added only once.
                For ii = range.Row To range.Row + range.RowCount - 1
                    ' SAๆs๐ฎ[U[lXgึฦmาถ
                    If Not lstSelRows.Contains(ii) Then
                        lstSelRows.Add(ii)
                        m_SelLst.Add(m_Result.Item(ii))
                    End If
                Next ii

                range = Nothing
            Next i
            ' -------------------------------------------------------

            If m_SelLst.Count < 1 Then
                ' An empty selection ends the run before any database work. The lock record is
                ' still removed in Finally.
                strErrMsg = "選択されていません。"
                Exit Sub
            End If

            ' I๐ไ
            FK01.FK01_WriteOpeLog("実行", _
                                  "請求締切日: " & txtSimeYmd.Text & ", １行目の請求先コード: " & m_SelLst(0).SEQSK_CD & ", 指定請求先件数: " & CType(m_SelLst.Count, String))

            ' }XN
            If chkKaisyuOnly.Checked = True Then

                ' When only collection data is wanted, the work table is built from m_SelLst as it
                ' stands. The CNTER refresh under UPDLOCK in the other branch is not done. Only
                ' Insert_R13_KAISYU_YOTEI runs in the transaction.
                intRtn = MakeWLU10_SEIQ_SIME_2(strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If

                ' MakeWLU10_SEIQ_SIME_2 runs before this BeginTrans, so its work table rows are
                ' outside this transaction and are not rolled back.
                errStatus = FK01.gcnnMain.BeginTrans()
                If errStatus <> 0 Then
                    strErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Sub
                End If
                bolTran = True

                ' The server time is taken once and passed to each writer, so that all rows of
                ' this run share one timestamp.
                strSvrTime = FK01.gcnnMain.GetSvrTime(False)

                m_frmSyori.ShowProgress(3, 0, 1)

                intRtn = Insert_R13_KAISYU_YOTEI(strSvrTime, strOMSG, strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If

                FK01.gcnnMain.Commit()
                bolTran = False
            Else

#Region "Owๆ`FbN"
                ' Only a negative return stops the run here. Zero or positive results go on to the
                ' automatic processing.
                intRtn = CheckMiSyukka(strErrMsg)
                If intRtn < 0 Then
                    Exit Sub
                End If
#End Region

                ' Example: two selected customers A01 and B02 give SEQSK_CD_List {A01, B02} and
                ' SEQSK_CD_csv 'A01','B02'. That is a quoted, comma-separated list; the comma is
                ' added before every entry after the first.
                gtyp.Initialize()
                With gtyp
                    .SIME_YMD = txtSimeYmd.Text

                    Dim ii As Integer

                    For ii = 0 To m_SelLst.Count - 1

                        .SEQSK_CD_List.Add(m_SelLst(ii).SEQSK_CD)
                        If ii <> 0 Then
                            .SEQSK_CD_csv = .SEQSK_CD_csv & ","
                        End If
                        .SEQSK_CD_csv = .SEQSK_CD_csv & "'" & m_SelLst(ii).SEQSK_CD & "'"

                    Next
                    .SyoriType = FK23Uri.enmSyoriType.Normal

                    .AraikaeFl = Me.chkAraikae.Checked
                End With

                ' Runs before the transaction is opened. Any nonzero return ends the run. For -100
                ' and -150 only, a hint to cancel and search again is added to the message.
                intRtn = FK23Uri.AutoKeizokuProc(Me, gtyp, intSyoriCnt, strErrMsg, strOMSG)
                If intRtn <= -100 Then
                    If intRtn = -150 OrElse intRtn = -100 Then
                        strErrMsg = strErrMsg & vbNewLine & vbNewLine & "一旦、取消ボタン押してから、再度検索し直して下さい。"
                    End If
                    Exit Sub
                ElseIf intRtn <> 0 Then
                    Exit Sub
                End If

                If strOMSG <> "" Then
                    MessageBox.Show(strOMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    strOMSG = ""
                End If

                ' The user is asked about confirming only when FK01.gunySIME_DOUJI_KAKUTEI is Ari.
                ' Otherwise bolKakutei stays False and Update_M32_TOKSK_Ikkatu_KAKUTEI is skipped.
                If FK01.gunySIME_DOUJI_KAKUTEI = FKDef.genmKyokaKbn.Ari Then
                    '=========================================
                    'NDท10ม_037t[ mcุ ว
                    '=========================================
                    If MessageBox.Show("請求締切処理実行後、確定しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        bolKakutei = True
                    Else
                        '=========================================
                        'NDท10ม_037t[ Me
                        '=========================================
                        bolKakutei = False
                    End If
                End If

                ' The close date is saved to the program ini file before the transaction starts.
                ' It therefore stays saved even if a later step fails.
                strSvrTime = FK01.gcnnMain.GetSvrTime(False)
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SimeYmd", txtSimeYmd.Text)

                errStatus = FK01.gcnnMain.BeginTrans()
                If errStatus <> 0 Then
                    strErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Sub
                End If
                bolTran = True

                ' D11GD12K
                Dim m As Integer
                'จ{^ แA๐ๆพฆ
                For m = 0 To m_SelLst.Count - 1
                    ' For each selected customer, ReadTokskCnter gives the counter value expected
                    ' for the row. The row is then re-read WITH (UPDLOCK) inside the transaction.
                    ' The lock holds the M32_TOKSK row until commit or rollback, so the later
                    ' updates work on a row no other session can change meanwhile.
                    Dim typItem As typSeqsk = m_SelLst(m)
                    Dim intCNTER As Integer = 0
                    If ReadTokskCnter(FK01.gstrKaiCd, m_SelLst(m).SEQSK_CD, intCNTER, strErrMsg) < 0 Then Exit Sub
                    sb.Length = 0
                    sb.AppendLine("SELECT TOKSK_CD, CNTER FROM M32_TOKSK WITH (UPDLOCK) ")
                    sb.AppendLine("WHERE ")
                    sb.AppendLine(" TOKSK_CD = '" & m_SelLst(m).SEQSK_CD & "' AND ")
                    sb.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                    Dim ds As New DataSet
                    errStatus = FK01.gcnnMain.ExecuteAdapter(sb.ToString, ds, "")
                    Select Case errStatus
                        Case Com01Def.Com01Err.Ok
                            ' A missing row, or a Com01Err.Inv result, is reported as the customer
                            ' having been deleted. A LockErr is reported as a timeout. In each
                            ' case the user must search again.
                            Dim rows() As DataRow = ds.Tables(0).Select("TOKSK_CD = '" & m_SelLst(m).SEQSK_CD & "' ")
                            If rows.Length = 0 Then
                                strErrMsg = "対象の得意先は既に削除されています" & vbNewLine & "再度検索から行ってください"
                                Exit Sub
                            Else
                                ' If the counter differs from the one ReadTokskCnter returned,
                                ' someone updated the customer after it was read. The run stops
                                ' rather than overwrite that change.
                                If CType(rows(0)("CNTER"), Integer) <> intCNTER Then
                                    strErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています" & vbNewLine & "(得意先マスタ　得意先コード[" & m_SelLst(m).SEQSK_CD & "])" & vbNewLine & "再度検索から行ってください"
                                    Exit Sub
                                End If
                            End If
                        Case Com01Def.Com01Err.Inv
                            strErrMsg = "対象の得意先は既に削除されています" & vbNewLine & "再度検索から行ってください"
                            Exit Sub
                        Case Com01Def.Com01Err.LockErr
                            strErrMsg = "他の処理で処理中のため更新できません（タイムアウト）" & vbNewLine & "再度検索から行ってください"
                            Exit Sub
                        Case Else
                            strErrMsg = "得意先マスタのロックに失敗しました" & vbNewLine & "再度検索から行ってください"
                            Exit Sub
                    End Select
                    ' The checked counter is written back into m_SelLst. MakeWLU10_SEIQ_SIME_2
                    ' then stores it as TOKSK_CNTER in the work table rows.
                    typItem.CNTER = intCNTER
                    m_SelLst(m) = typItem
                Next

                ' Built only after every customer row is locked and checked, so the work table
                ' carries the verified counters.
                intRtn = MakeWLU10_SEIQ_SIME_2(strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If
                m_frmSyori.CountUp(0)

                ' DoEvents lets the progress form handle a Cancel click. Leaving here makes
                ' Finally roll back everything done in the transaction so far.
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました"
                    Exit Sub
                End If

                ' When the no-recalculation box is checked, the lump-sum tax slip update and its
                ' progress step are skipped.
                If Me.chkNotRecalc_IkkatuZei.Checked = False Then
                    intRtn = UpdateIkkatuZeiDenpyo_Ikkatu(strSvrTime, strOMSG, strErrMsg)
                    If intRtn <> 0 Then
                        Exit Sub
                    End If
                    m_frmSyori.CountUp(1)

                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました"
                        Exit Sub
                    End If
                End If

                ' Resets the progress display for step index 3 before the collection schedule is
                ' written.
                m_frmSyori.ShowProgress(3, 0, 1)

                intRtn = Insert_R13_KAISYU_YOTEI(strSvrTime, strOMSG, strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If
                m_frmSyori.CountUp(2)

                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました"
                    Exit Sub
                End If

                ' Starts the last labelled step, covering the customer master and billing close
                ' data updates.
                m_frmSyori.ShowProgress(4, 0, 3)

                ' The old LU10 billing rows for the business office are deleted before
                ' Insert_LU10_SEIQ_Ikkatu writes the new ones. Both steps happen in the same
                ' transaction.
                intRtn = Delete_LU10_SEIQ(FK01.gstrKaiCd, Trim(CType(cboJigyou.SelectedItem.Tag, String)), strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If

                intRtn = Insert_LU10_SEIQ_Ikkatu(Trim(CType(cboJigyou.SelectedItem.Tag, String)), strSvrTime, strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If

                ' Update_M32_TOKSK_Ikkatu runs for every normal run. The confirm update that
                ' follows runs only when the user answered Yes earlier.
                intRtn = Update_M32_TOKSK_Ikkatu(strSvrTime, strErrMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If

                If bolKakutei = True Then
                    intRtn = Update_M32_TOKSK_Ikkatu_KAKUTEI(strSvrTime, strErrMsg)
                    If intRtn <> 0 Then
                        Exit Sub
                    End If
                End If

                '=========================================
                'NDท10ม_037t[ ็๘e[u'
                '=========================================
                m_frmSyori.CountUp(3)

                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました"
                    Exit Sub
                End If
                ' A cancel click is honoured up to here. After Commit, bolTran is cleared so
                ' Finally does not roll back.
                FK01.gcnnMain.Commit()
                bolTran = False

                ' Warnings gathered in strOMSG during the transaction are shown only after a
                ' successful commit.
                If strOMSG <> "" Then
                    MessageBox.Show(strOMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If

            ' Leaves on success. Finally still runs, and with strErrMsg empty it shows no error
            ' box.
            Exit Sub     ' <- bCgj[Kv
        Catch ex As Exception
            ' bCgj[Kv
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message names this class and method after the
            ' exception text.
            Dim sf As StackFrame
            sf = st.GetFrame(0)

            strErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod.ReflectedType.ToString() _
                         + ControlChars.CrLf + sf.GetMethod.Name
        Finally
            ' Any exit taken while the transaction is open, including an exception or a cancel,
            ' undoes all database changes made since BeginTrans.
            If bolTran = True Then
                FK01.gcnnMain.RollBack()
                bolTran = False
            End If

            ' Runs on every exit path, so this terminal's lock record never outlives the run.
            Call DeleteUnyo_ProcessingData()

            Try
                ' Closing the progress form is wrapped in its own Try, so a failure there cannot
                ' skip the restore of the form below.
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' bcue
            Try
                ' ^็mfฬpmFM
                Me.SubChangeMode(MyMode.Joken)
                ' After the return to the condition mode, focus goes to the close date box. The
                ' fallback below is used only if this block throws.
                ctlFocus = txtSimeYmd
            Catch ex As Exception
            End Try

            ' AClebv๋ๆ
            Me.Enabled = True

            ' tH[JX
            Try
                ' Panels and group boxes are containers, so focus is moved to the next tab stop
                ' after them instead of to the container itself.
                If Not ctlFocus Is Nothing AndAlso ctlFocus.Enabled = True Then
                    If TypeOf ctlFocus Is Panel OrElse TypeOf ctlFocus Is GroupBox Then
                        Me.SelectNextControl(ctlFocus, True, True, True, True)
                        Me.ActiveControl.Focus()
                    Else
                        ctlFocus.Focus()
                    End If
                Else
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                ctlFocus = Nothing
            Catch ex As Exception
            End Try

            ' Shown last, after the form is enabled again. An empty message, as on success or on a
            ' return of 15 from MakeWLU10_SEIQ_SIME_2, shows nothing.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Fills WLU10_SEIQ_SIME_2 for this terminal in the following order. It first writes one
    ''' DATA_FL 1 row per selected billing customer. It then writes DATA_FL 2 rows with sales
    ''' amounts summed per tax rate and tax code. Finally it works out the lump-sum tax and the
    ''' rounding difference on those rows. It returns 0 on success and 15 when RunSql reports Inv,
    ''' with PO_ErrMsg left empty. It returns -255 on any other failure, a cancel or an exception.
    ''' </summary>
    Private Function MakeWLU10_SEIQ_SIME_2(ByRef PO_ErrMsg As String) As Integer
        ' AคXe[^XFATRY_OIJIไ
        MakeWLU10_SEIQ_SIME_2 = -255

        Dim errStatus As Com01Def.Com01Err
        Dim sbSql As New System.Text.StringBuilder

        Try
            ' PO_ErrMsg is cleared first, so a return of 15 reaches the caller with no message.
            PO_ErrMsg = ""

            Dim proIdx As Integer = 0
            Dim proCnt As Integer = 4

            '---------------------
            '  i
            '---------------------
            m_frmSyori.ShowProgress(proIdx, 0, proCnt)

            ' ๊OA^bNXbOAWLU10_SEIQ_SIME_2NA
            sbSql.Length = 0
            ' Clears only this terminal and company's rows, so another terminal's work data in the
            ' same table is left alone.
            sbSql.Append("DELETE FROM WLU10_SEIQ_SIME_2 WHERE TANID = '" & FK01.gstrTanmatu & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "'")
            errStatus = FK01.gcnnMain.RunSql(sbSql.ToString, Nothing)

            ' G[l߽ฬsted[ฬWbN
            If CInt(errStatus) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            ' v
            m_frmSyori.CountUp(proIdx)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました"
                Exit Function
            End If

            '------------------------------------------
            '  discatฬ฿AฐคB[VߑA๐o^
            '------------------------------------------
            Dim intLoop As Integer
            ' DATA_FL 1 rows carry the selected customer code, its checked counter and its tax
            ' rounding flag. The SELECT below reads SEQSK_CD and TAX_HSU_FL back from these rows.
            For intLoop = 0 To (m_SelLst.Count - 1)
                sbSql.Length = 0
                sbSql.AppendLine("INSERT INTO WLU10_SEIQ_SIME_2 ")
                sbSql.AppendLine("(TANID, KAISYA_CD, SEQSK_CD, DATA_FL, TOKSK_CNTER, TAX_HSU_FL) VALUES ")
                sbSql.AppendLine("('" & _
                                        FK01.gstrTanmatu & "','" & _
                                        FK01.gstrKaiCd & "','" & _
                                        m_SelLst(intLoop).SEQSK_CD & "',1 ," & _
                                        m_SelLst(intLoop).CNTER & "," & _
                                        CType(m_SelLst(intLoop).TAX_HSU_FL, Integer) & ")")

                errStatus = FK01.gcnnMain.RunSql(sbSql.ToString, Nothing)

                ' G[l߽ฬsted[ฬWbN
                If CInt(errStatus) < 0 Then
                    PO_ErrMsg = "ワークテーブルの請求先コード追加に失敗しました"
                    Exit Function
                End If
            Next
            ' -----------------------------------------------------------

            ' v
            m_frmSyori.CountUp(proIdx)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました"
                Exit Function
            End If


            ' Pass 0 handles customers whose TAX_GENBA_BETU is Tokusaki and groups per billing
            ' customer. Pass 1 handles Genba customers and also groups by TOKSK_CD and GENBA_CD.
            ' The WK alias has no DATA_FL filter. The DATA_FL 2 rows written in pass 0 belong to
            ' Tokusaki customers, so pass 1's filter keeps them from being joined again.
            For intLoop = 0 To 1
                '------------------------------------------
                '  ๑Ai) ๒A)๒ ๏AE)
                '------------------------------------------
                sbSql.Length = 0
                sbSql.AppendLine("INSERT INTO WLU10_SEIQ_SIME_2 ")
                sbSql.AppendLine("(TANID, KAISYA_CD,  ")
                sbSql.AppendLine(" SEQSK_CD, ")
                ' The extra columns are added in three places: the column list, the select list
                ' and the GROUP BY. All three must change together.
                If intLoop = 1 Then
                    sbSql.AppendLine(" TOKSK_CD, ")
                    sbSql.AppendLine(" GENBA_CD, ")
                End If
                sbSql.AppendLine(" DATA_FL, ")
                sbSql.AppendLine(" GENKAKE_FL, ")
                sbSql.AppendLine(" TAX_HSU_FL,")
                sbSql.AppendLine(" ZEIRIT, ")
                sbSql.AppendLine(" KAZEI_CD, ")
                sbSql.AppendLine(" ZEIOFF, ")
                sbSql.AppendLine(" ZEI  ")
                sbSql.AppendLine(" ) ")
                sbSql.AppendLine(" SELECT ")
                sbSql.AppendLine(" '" & FK01.gstrTanmatu & "','" & FK01.gstrKaiCd & "', ")
                sbSql.AppendLine(" WK.SEQSK_CD,")
                If intLoop = 1 Then
                    sbSql.AppendLine(" UH.TOKSK_CD, ")
                    sbSql.AppendLine(" UH.GENBA_CD, ")
                End If
                ' Rows written by this SELECT are marked DATA_FL 2. The tax updates later in this
                ' method touch only those rows.
                sbSql.AppendLine(" 2,")
                ' DATA_FL = 1(ูฎะ),2(ดvM)
                sbSql.AppendLine(" UH.GENKAKE_FL, ")
                sbSql.AppendLine(" WK.TAX_HSU_FL,")
                sbSql.AppendLine(" UB.ZEIRIT AS ZEIRIT, ")
                sbSql.AppendLine(" UB.KAZEI_CD AS KAZEI_CD, ")
                ' Example: two lines at ZEIRIT 10 with ZEIOFF 1005 and 2003 and ZEI 100 and 200
                ' give one row with ZEIOFF 3008 and ZEI 300.
                sbSql.AppendLine(" SUM(UB.ZEIOFF) AS ZEIOFF, ")
                sbSql.AppendLine(" SUM(UB.ZEI) AS ZEI ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine(" WLU10_SEIQ_SIME_2 AS WK ")
                sbSql.AppendLine(" INNER JOIN D11_URI_HD AS UH ON ")
                sbSql.AppendLine("  (UH.SEQSK_CD = WK.SEQSK_CD AND ")
                sbSql.AppendLine("   UH.KAISYA_CD = '" & FK01.gstrKaiCd & "') ")
                sbSql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
                sbSql.AppendLine("  (UB.DATA_NO = UH.DATA_NO AND ")
                sbSql.AppendLine("   UB.KAISYA_CD = '" & FK01.gstrKaiCd & "') ")
                sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                sbSql.AppendLine("  (TK.TOKSK_CD = WK.SEQSK_CD AND ")
                sbSql.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "') ")
                sbSql.AppendLine("WHERE ")
                sbSql.AppendLine(" WK.TANID = '" & FK01.gstrTanmatu & "' AND ")
                ' The close date text is converted by Com06_DDto99 to the stored form before the
                ' comparison.
                sbSql.AppendLine(" UH.SIME_YMD = '" & Com06.Com06_DDto99(txtSimeYmd.Text) & "' AND ")
                sbSql.AppendLine(" UH.TAX_PROC_FL = " & CType(FKDef.genmTaxProcFl.Mikeisan, String) & " AND ")
                sbSql.AppendLine(" UH.GENKAKE_FL = " & CType(FKDef.genmGenkakeFl.Kake, String) & " AND ")
                sbSql.AppendLine(" UH.KEIJO_FL = " & CType(FKDef.genmKeijoFl.Keijo, String) & " AND ")
                ' Only lines numbered below FK01.gunyTAX_LAST_LINE_NO are summed.
                sbSql.AppendLine(" UB.LINE_NO < " & CType(FK01.gunyTAX_LAST_LINE_NO, String) & " AND ")
                If intLoop = 1 Then
                    sbSql.AppendLine(" TK.TAX_GENBA_BETU = " & CType(FKDef.genmTaxGenbaBetu.Genba, String) & " AND ")
                Else
                    sbSql.AppendLine(" TK.TAX_GENBA_BETU = " & CType(FKDef.genmTaxGenbaBetu.Tokusaki, String) & " AND ")
                End If
                sbSql.AppendLine(" WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                sbSql.AppendLine("GROUP BY ")
                sbSql.AppendLine(" WK.SEQSK_CD, ")
                If intLoop = 1 Then
                    sbSql.AppendLine(" UH.TOKSK_CD, ")
                    sbSql.AppendLine(" UH.GENBA_CD, ")
                End If
                sbSql.AppendLine(" UH.GENKAKE_FL, ")
                sbSql.AppendLine(" WK.TAX_HSU_FL, ")
                sbSql.AppendLine(" UB.KAZEI_CD, ")
                sbSql.AppendLine(" UB.ZEIRIT ")
                'ApumXโ มF
                ' ๑@App
                errStatus = FK01.gcnnMain.RunSql(sbSql.ToString, Nothing)

                ' Inv returns 15 without a message. Any other nonzero status returns -255 with a
                ' read error.
                If errStatus <> 0 Then
                    If errStatus = Com01Def.Com01Err.Inv Then
                        MakeWLU10_SEIQ_SIME_2 = 15
                    Else
                        PO_ErrMsg = "売上データの読み込みに失敗しました。"
                    End If
                    Exit Function
                End If

                ' v
                m_frmSyori.CountUp(proIdx)

                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました"
                    Exit Function
                End If
            Next

            ' -----------------------------------------------------------
            '  K
            '  ÚฑQZNoS@^bZbg(֊Z)
            ' -----------------------------------------------------------

            sbSql.Length = 0
            sbSql.AppendLine("UPDATE WLU10_SEIQ_SIME_2 SET ")
            sbSql.AppendLine(" IKKATUZEI = (CASE TAX_HSU_FL")
            ' Ari adds 0.99 in the direction of the sign, rounds to two decimals and then
            ' truncates. With ZEIOFF 3008 at rate 10, the value 300.8 becomes 301.79 and then 301.
            ' An exact 300.00 stays 300.
            sbSql.AppendLine(" WHEN " & CType(FKDef.genmTaxHasuFl.Ari, String) & " THEN ( ROUND(ROUND( (ZEIOFF*ZEIRIT / 100.0000) + (0.99) * SIGN(ZEIOFF*ZEIRIT / 100.0000), 2),0,1))  ")
            sbSql.AppendLine(" WHEN " & CType(FKDef.genmTaxHasuFl.Hasuokime, String) & " THEN ( ROUND( (ZEIOFF*ZEIRIT / 100.0000) , 0, 1) )  ")
            ' Hasuokime truncates, so 300.8 becomes 300. Any other flag rounds half away from
            ' zero, so 300.8 becomes 301.
            sbSql.AppendLine(" ELSE ( ROUND( (ZEIOFF*ZEIRIT / 100.0000) , 0) ) END) ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" DATA_FL = 2 AND ")
            sbSql.AppendLine(" TANID = '" & FK01.gstrTanmatu & "' AND ")
            sbSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' XVs
            errStatus = FK01.gcnnMain.RunSql(sbSql.ToString, Nothing)

            If errStatus <> 0 Then
                If errStatus = Com01Def.Com01Err.Inv Then
                    MakeWLU10_SEIQ_SIME_2 = 15
                Else
                    PO_ErrMsg = "一括消費税の更新に失敗しました"
                End If
                Exit Function
            End If
            ' -----------------------------------------------------------

            ' v
            m_frmSyori.CountUp(proIdx)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました"
                Exit Function
            End If

            ' -----------------------------------------------------------
            '  K
            '  ^bZbg([Z)
            ' -----------------------------------------------------------

            sbSql.Length = 0
            ' HASU_ZEI is the gap between the tax on the grouped total and the sum of the line
            ' taxes. With IKKATUZEI 301 and ZEI 300 it is 1; with truncation it is 0.
            sbSql.AppendLine("UPDATE WLU10_SEIQ_SIME_2 SET ")
            sbSql.AppendLine(" HASU_ZEI = (IKKATUZEI-ZEI) ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" DATA_FL = 2 AND ")
            sbSql.AppendLine(" TANID = '" & FK01.gstrTanmatu & "' AND ")
            sbSql.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' XVs
            errStatus = FK01.gcnnMain.RunSql(sbSql.ToString, Nothing)

            ' Same status handling as the inserts: Inv gives 15, and anything else gives -255 with
            ' a message.
            If errStatus <> 0 Then
                If errStatus = Com01Def.Com01Err.Inv Then
                    MakeWLU10_SEIQ_SIME_2 = 15
                Else
                    PO_ErrMsg = "端数税の更新に失敗しました"
                End If
                Exit Function
            End If
            ' -----------------------------------------------------------

            ' v
            m_frmSyori.CountUp(proIdx)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました"
                Exit Function
            End If

            ' Reached only after all five statements succeed and no cancel has been seen.
            Return 0
        Catch ex As Exception
            ' bCgj[Kv
            Dim st As New StackTrace()
            ' The return value stays at -255 here. The message names this method through stack
            ' frame 0.
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sf.GetMethod.ReflectedType.ToString() _
                         + ControlChars.CrLf + sf.GetMethod.Name
        End Try
    End Function


#End Region

End Class

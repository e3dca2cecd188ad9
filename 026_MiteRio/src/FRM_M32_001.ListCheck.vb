' Handles the F11 key and validates the customer list grid before it is saved. In list mode, F11
' copies the active row into the spare last row and opens that row for editing. In detail mode,
' F11 asks for a new code in a FRM_M32_004 dialog and switches the detail controls to new-entry
' mode. FncErrCheckItiran checks rows top to bottom and stops at the first failure, which it
' reports by moving the editor to the failing cell. ErrCheckItiranYayoiHjo and the predicate
' FindSameHjoIdx share m_targetHjo, so the field must be set before List.FindIndex runs.
Imports VB = Microsoft.VisualBasic
Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' F11 handler. Exceptions are turned into text in msgText, and the Finally shows that text
    ''' once. The Finally also disposes the dialog if an exception left it open.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim msgText As String = ""

        ' Declared outside the Try so the Finally can still reach and dispose the dialog after an
        ' exception.
        Dim frmNewToksk As FRM_M32_004 = Nothing
        Try
            '一覧［F11］⇒ 新規追加
            '個別［F11］⇒ 個別新規モードへ
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    ' In list mode, the last grid row is the spare row that receives new entries.
                    ' When it is already the active row, there is nothing to copy.
                    Dim spdSheet = spdMaster.ActiveSheet
                    'アクティブ行が最終行の場合は処理不要
                    If spdSheet.ActiveRowIndex = spdSheet.RowCount - 1 Then Return
                    ' Any open cell editor is closed before the copy overwrites cells.
                    HideEditor(True)

                    ' The copy runs from sakiRowIdx (the active row) into motoRowIdx (the last
                    ' row). For example, with RowCount 10 and the active row 4, columns of row 4
                    ' are written into row 9.
                    Dim motoRowIdx As Integer = spdSheet.RowCount - 1 'もととなるデータの行Index
                    Dim sakiRowIdx = spdSheet.ActiveRowIndex          '追加先の行Index

                    '最終行にアクティブ行の値を入れる（データを入れないと行の属性（ロック等）が適用されない）
                    For coln = 2 To 105
                        ' Only columns 2 to 105 are copied. Columns 0 and 1 of the last row keep
                        ' their own values.
                        spdSheet.Cells(motoRowIdx, coln).Value = spdSheet.Cells(sakiRowIdx, coln).Value
                    Next
                    '値を入れた行のロックをはずす
                    If SetSpdCellLock(motoRowIdx, motoRowIdx, msgText) < 0 Then Return
                    '行を追加する
                    If Me.SpdAddRow() < 0 Then Return
                    '行ヘッダに色をつける
                    spdSheet.RowHeader.Rows(motoRowIdx).BackColor = gcolorChangeRow
                    ' The first ShowActiveCell scrolls the new row to the top at its left edge.
                    ' The second moves to the delete-button column with the least scrolling, so
                    ' the row stays in view before the editor opens on the code column.
                    spdMaster.ActiveSheet.SetActiveCell(motoRowIdx, enmCol.Rm)
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    spdMaster.ActiveSheet.SetActiveCell(motoRowIdx, enmCol.DelBtn)
                    spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                    ' The editor opens on the code column because the copied row still carries the
                    ' source row's code, and the user must replace it. ShowSetumei then shows the
                    ' help text for that cell.
                    ShowEditor(motoRowIdx, enmCol.Cd)
                    '説明欄表示
                    ShowSetumei(motoRowIdx, enmCol.Cd)
                    spdSheet = Nothing
                    ' Marks the list as changed, so later saves know the grid holds unsaved rows.
                    Me.SubChangeMode(MyMode.ItiranChanged)
                Case enmTaisyo.Kobetu
                    ' The dialog starts with the current detail code, which the user can edit to
                    ' choose the new code.
                    frmNewToksk = New FRM_M32_004
                    frmNewToksk.txtNewTokskCd.Text = Me.txtCd.Text

                    ' F11 stays marked in use while the modal dialog is open. Both the cancel path
                    ' and the OK path set it back to CanUse.
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse) '［F11］

                    ' Any result other than OK leaves the detail controls untouched. Exit Sub
                    ' still runs the Finally, which finds the dialog already disposed and set to
                    ' Nothing.
                    If frmNewToksk.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frmNewToksk.Dispose()
                        frmNewToksk = Nothing

                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse) '［F11］
                        Exit Sub
                    End If

                    ' On OK, the form enters new-entry mode and takes the code the user typed in
                    ' the dialog.
                    lblMode.Text = "新規"
                    lblMode.BackColor = gcolorModeNew
                    txtCd.Text = frmNewToksk.txtNewTokskCd.Text
                    ' When the billing-parent box is checked, the customer is its own billing
                    ' target, so the billing code copies the new code and the billing short name
                    ' is blanked.
                    If Me.chkOyaFl.Checked = True Then
                        Me.txtSeqskCd.Text = Me.txtCd.Text
                        Me.lblSeqskRm.Text = ""
                    End If
                    ' Maintenance date and input person are cleared, and the counter resets to 0,
                    ' because the record has not been saved yet.
                    Me.lblMntYmd.Text = ""
                    Me.lblInpman.Text = ""
                    Me.lblCnter.Text = "0回"
                    frmNewToksk.Dispose()
                    frmNewToksk = Nothing
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse) '［F11］
                    ' Focus moves to the first name field, so entry continues after the code.
                    Me.ActiveControl = txtNm1
                    Me.SubChangeMode(MyMode.KobetuAdd)
            End Select


            ' A Return inside the Try still runs the Finally block.
            Return

            '---------------------------------------------------------------------------------------------------
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' method under the exception text.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                msgText = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' msgText is non-empty here only if it was filled before the method left, for example
            ' by the exception handler above.
            If msgText <> "" Then
                MessageBox.Show(msgText, "得意先登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If

            ' Both normal paths already dispose the dialog and set it to Nothing, so this branch
            ' runs only when an exception interrupted them.
            If frmNewToksk IsNot Nothing Then
                frmNewToksk.Dispose()
                frmNewToksk = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates every editable grid row and returns 0 when all pass, or -255 when a check fails or
    ''' an exception occurs. The first failure sets msgText and, where a cell is to blame,
    ''' errRow/errCol. Exit Try then jumps to the Finally, which focuses that cell and shows the
    ''' message.
    ''' </summary>
    Private Function FncErrCheckItiran() As Integer

        ' When FncCheck_HenkZan returns this value, the row fails. Other non-negative results let
        ' the row pass.
        Const GENKI_CHK_ERR = 15 '現金客チェックでのエラー数値

        Dim msgText As String = ""

        Dim RetInt As Integer

        ' Both stay -1 unless a check blames a specific cell. The Finally moves the editor only
        ' when both are set.
        Dim errRow As Integer = -1
        Dim errCol As Integer = -1

        Dim loopChk As Boolean
        Dim delChk As Boolean

        ' Codes of new rows already accepted in this pass. Later new rows are compared with them,
        ' so the same code cannot be entered twice in one save.
        Dim seqCdList As New List(Of String)
        ' A separate instance on FK01.gcnnMain is used only for the existence lookup. The other
        ' database checks go through m_clsToksk.
        Dim clsToksk As New CLS_M32_Toksk(FK01.gcnnMain)
        ' Collects one subsidiary code per checked row for the duplicate question in
        ' ErrCheckItiranYayoiHjo. Each row is appended before its own subsidiary check, so a row
        ' is compared only with rows above it, and FindSameHjoIdx skips its own entry.
        Dim hjoList As New List(Of hjoCheck)

        Dim kaisyuCol As Integer
        Dim i As Integer

        ' Stays -255 unless the loop finishes, so any Exit Try makes the function report failure.
        Dim retVal As Integer = -255
        Try
            Dim spdSheet = Me.spdMaster.ActiveSheet
            Dim endRow As Integer
            ' With add permission, the last row is the empty spare row and is excluded. Without
            ' add permission, every row is checked. For example, with RowCount 12, rows 0 to 10
            ' are checked with add permission and rows 0 to 11 without.
            endRow = spdSheet.RowCount - 2

            If Not m_kengenAdd Then
                endRow = spdSheet.RowCount - 1
            End If

            For j As Integer = 0 To endRow

                ' loopChk decides whether the shared field checks after the jump label run for
                ' this row. It is reset for each row.
                loopChk = False
                delChk = False

                ' A row with empty m_trkCol text is handled as new: it is checked against the
                ' database and against earlier new rows. If its delete box is ticked, it gets no
                ' checks at all.
                If spdSheet.Cells(j, Me.m_trkCol).Text = "" Then
                    If CBool(spdSheet.Cells(j, Me.m_delCol).Value) = False Then
                        loopChk = True

                        If spdSheet.Cells(j, Me.m_cdCol).Text = "" Then
                            msgText = "得意先ｺｰﾄﾞを入力して下さい。"
                            errRow = j
                            errCol = Me.m_cdCol
                            Exit Try
                        End If

                        ' A negative result is a lookup failure whose message comes back in
                        ' msgText. A result of 0 means the code already exists in the database,
                        ' searched across all usage kinds.
                        RetInt = clsToksk.GetOneToksk(
                            spdSheet.Cells(j, Me.m_cdCol).Text,
                            msgText,
                            MstDef.defFindSiyoKbn.All)
                        ' errRow stays -1, so only the message is shown and the editor does not
                        ' move.
                        If RetInt < 0 Then Exit Try
                        If RetInt = 0 Then
                            msgText = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf &
                                         "画面に同じｺｰﾄﾞの得意先が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf &
                                         "他の端末で登録された可能性があります。" & vbCrLf &
                                         "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                            errRow = j
                            errCol = Me.m_cdCol
                            Exit Try
                        End If

                        '小文字・大文字違いの既存コードがあったらNG
                        RetInt = m_clsToksk.CheckCd_Lower(
                            spdSheet.Cells(j, Me.m_cdCol).Text,
                            msgText)
                        ' -100 marks an existing code that differs only in letter case. Other
                        ' negative results keep whatever message the call left in msgText.
                        If RetInt < 0 Then
                            If RetInt = -100 Then
                                msgText = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                errRow = j
                                errCol = Me.m_cdCol
                            End If
                            Exit Try
                        End If

                        '今回の処理で同じコードが入力されるのはNG
                        For k As Integer = 0 To seqCdList.Count - 1
                            ' Both sides are lowercased, so codes differing only in letter case
                            ' count as the same. For example, "ab01" on a later row is rejected
                            ' after "AB01" was entered above it.
                            If seqCdList(k).Trim.ToLower = spdSheet.Cells(j, Me.m_cdCol).Text.ToLower Then
                                msgText = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf &
                                         "同じｺｰﾄﾞで登録する事は出来ません。"
                                errRow = j
                                errCol = Me.m_cdCol
                                Exit Try
                            End If
                        Next

                        seqCdList.Add(spdSheet.Cells(j, Me.m_cdCol).Text)

                        '弥生、部課、大臣の補助科目が得意先をまたがってかぶっていないかをチェックするため蓄積
                        If m_canUseYayoi Or m_canUseBugyo_i Or m_canUseDaijin Then
                            ' Only one accounting code is kept per row, chosen by priority: Yayoi
                            ' first, then Bugyo, then Daijin. This matches which ErrCheckItiran
                            ' helper runs later.
                            Dim hjo As New hjoCheck
                            If m_canUseYayoi Then
                                hjo.hjoCd = spdSheet.Cells(j, enmCol.YayoiHjo).Text
                            ElseIf m_canUseBugyo_i Then
                                hjo.hjoCd = spdSheet.Cells(j, enmCol.BugyoTorisk).Text
                            Else
                                hjo.hjoCd = spdSheet.Cells(j, enmCol.DaijinHjo).Text
                            End If
                            hjo.rowIdx = j
                            hjoList.Add(hjo)
                        End If

                    End If
                Else
                    ' An existing row marked for deletion gets only the office-permission check.
                    ' It then jumps past the field checks, because loopChk is still False. Users
                    ' without OtherJigyoOK may not delete rows whose trimmed PreJigyouCd is set
                    ' and differs from their own office.
                    If CBool(spdSheet.Cells(j, Me.m_delCol).Value) = True Then
                        '別の使用事業ならば削除不可
                        If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK _
                            AndAlso spdSheet.Cells(j, m_trkCol).Text <> "" _
                            AndAlso spdSheet.Cells(j, enmCol.PreJigyouCd).Text.Trim() <> "" _
                             AndAlso gstrInpJigyou.Trim() <> spdSheet.Cells(j, enmCol.PreJigyouCd).Text.Trim() Then

                            msgText = "他事業所データの変更権限がないので削除できません"
                            errRow = j
                            errCol = Me.m_delCol
                            Exit Try
                        End If
                        GoTo jump
                    Else
                        ' Existing rows that are not marked changed in m_chgCol are skipped
                        ' entirely.
                        If CInt(spdSheet.Cells(j, Me.m_chgCol).Value) = 1 Then
                            loopChk = True
                            ' The balance check runs only when the SiyoKbn text is not 1. A
                            ' negative result stops with the call's message, and GENKI_CHK_ERR
                            ' stops on the code cell.
                            If CInt(spdSheet.Cells(j, enmCol.SiyoKbn).Text) <> 1 Then
                                RetInt = m_clsToksk.FncCheck_HenkZan(
                                    spdSheet.Cells(j, Me.m_cdCol).Text,
                                    msgText)
                                If RetInt < 0 Then Exit Try
                                If RetInt = GENKI_CHK_ERR Then
                                    errRow = j
                                    errCol = Me.m_cdCol
                                    Exit Try
                                End If
                            End If

                            '請求先として使用しない場合、他の得意先から請求先に指定されていないかチェック
                            If CInt(spdSheet.Cells(j, enmCol.OyaFl).Value) = 0 Then
                                ' When the row is not used as a billing target, FncCheckOyaSiyo
                                ' returns -100 if other customers still name it as their billing
                                ' target. tmpOyaCdList then holds those codes for the message.
                                Dim tmpOyaCdList As String = ""
                                RetInt = m_clsToksk.FncCheckOyaSiyo(
                                    spdSheet.Cells(j, enmCol.Cd).Text,
                                    tmpOyaCdList,
                                    msgText)
                                If RetInt < 0 Then
                                    If RetInt = -100 Then
                                        msgText = "この得意先は" & vbCrLf & tmpOyaCdList & vbCrLf & "で請求先に指定されています" & vbCrLf &
                                            "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                                        errRow = j
                                        errCol = Me.m_cdCol
                                    End If
                                    Exit Try
                                End If
                            End If

                            ' Changed existing rows feed hjoList with the same priority as new
                            ' rows, so their subsidiary codes are compared too.
                            If m_canUseYayoi Or m_canUseBugyo_i Or m_canUseDaijin Then
                                Dim hjo As New hjoCheck
                                If m_canUseYayoi Then
                                    hjo.hjoCd = spdSheet.Cells(j, enmCol.YayoiHjo).Text
                                ElseIf m_canUseBugyo_i Then
                                    hjo.hjoCd = spdSheet.Cells(j, enmCol.BugyoTorisk).Text
                                ElseIf m_canUseDaijin Then
                                    hjo.hjoCd = spdSheet.Cells(j, enmCol.DaijinHjo).Text
                                End If
                                hjo.rowIdx = j
                                hjoList.Add(hjo)
                            End If
                        End If
                    End If
                End If
' Deleted rows land here with loopChk False, so none of the checks below apply to them.
jump:
                'チェック
                If loopChk Or delChk Then
                    ' Required fields are checked in grid order (name, short name, sales staff),
                    ' and the first blank one is reported.
                    If spdSheet.Cells(j, Me.m_nmCol).Text = "" Then
                        '得意先名入力チェック
                        msgText = "得意先名を入力して下さい。"
                        errRow = j
                        errCol = Me.m_nmCol
                        Exit Try
                    End If
                    If spdSheet.Cells(j, Me.m_rmCol).Text = "" Then
                        '略名入力チェック
                        msgText = "得意先略名を入力して下さい。"
                        errRow = j
                        errCol = Me.m_rmCol
                        Exit Try
                    End If

                    If spdSheet.Cells(j, enmCol.EigTntCd).Text = "" Then
                        '営業担当者
                        msgText = "営業担当者を入力して下さい。"
                        errRow = j
                        errCol = enmCol.EigTntCd
                        Exit Try
                    End If

                    ' Blank collection-method codes are not errors: "0000" is written into the
                    ' grid, so the saved row always has a value.
                    If spdSheet.Cells(j, enmCol.KaisyuCd1).Text = "" Then
                        '締日１の回収方法
                        spdSheet.Cells(j, enmCol.KaisyuCd1).Text = "0000"
                    End If

                    If spdSheet.Cells(j, enmCol.KaisyuCdTudo).Text = "" Then
                        '都度用回収方法
                        spdSheet.Cells(j, enmCol.KaisyuCdTudo).Text = "0000"
                    End If

                    If spdSheet.Cells(j, enmCol.ChuketKaisyuCd).Text = "" Then
                        '現場入金掛
                        spdSheet.Cells(j, enmCol.ChuketKaisyuCd).Text = "0000"
                    End If

                    If spdSheet.Cells(j, enmCol.HonketKaisyuCd).Text = "" Then
                        '現場入金現金が未記入ならば0000をセット
                        spdSheet.Cells(j, enmCol.HonketKaisyuCd).Text = "0000"
                    End If

                    ' A row that is its own billing target gets its own code written into the
                    ' billing column, so later class checks find a billing code.
                    If CInt(spdSheet.Cells(j, enmCol.OyaFl).Value) = 1 Then
                        'ここでは得意先が請求先として使用する場合
                        '請求先をコード自身にしておく
                        'クラスでのチェックを通過させるため
                        spdSheet.Cells(j, enmCol.SeqskCd).Text = spdSheet.Cells(j, enmCol.Cd).Text
                    Else
                        ' Otherwise a billing code is required, and it must be a different
                        ' customer. Selecting self-billing is done through OyaFl instead.
                        If spdSheet.Cells(j, enmCol.SeqskCd).Text = "" Then
                            msgText = "請求先を指定してください。"
                            errRow = j
                            errCol = enmCol.SeqskCd
                            Exit Try
                        End If

                        If spdSheet.Cells(j, enmCol.Cd).Text = spdSheet.Cells(j, enmCol.SeqskCd).Text Then
                            msgText = "請求先として使用する場合は「請求先として使用」で「使用する」を選択してください" & vbCrLf &
                                "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                            errRow = j
                            errCol = enmCol.OyaFlNm
                            Exit Try
                        End If
                    End If

                    ' Closing-type and tax rules: per-transaction closing cannot use TaxProcFl 0,
                    ' and TaxProcFl 0 cannot use GenkakeFl 2. Only TaxProcFl 0 allows TaxGenbaBetu
                    ' 1. Monthly closing cannot use GenkakeFl 2 or TaxProcFl 1.
                    If CInt(spdSheet.Cells(j, enmCol.SimeType).Value) = genmSimeType.Tudo _
                        And CInt(spdSheet.Cells(j, enmCol.TaxProcFl).Value) = 0 Then

                        msgText = "都度請求の場合、税処理区分で請求時外税は選択できません"
                        errRow = j
                        errCol = enmCol.TaxProcFlNm
                        Exit Try
                    End If

                    If CInt(spdSheet.Cells(j, enmCol.TaxProcFl).Value) = 0 _
                        And CInt(spdSheet.Cells(j, enmCol.GenkakeFl).Value) = 2 Then

                        msgText = "税処理区分が請求時一括の場合、現掛区分に現金は設定できません"
                        errRow = j
                        errCol = enmCol.GenkakeFlNm
                        Exit Try
                    End If

                    If CInt(spdSheet.Cells(j, enmCol.TaxProcFl).Value) <> 0 _
                        And CInt(spdSheet.Cells(j, enmCol.TaxGenbaBetu).Value) = 1 Then

                        msgText = "税処理区分が請求時一括ではない場合、現場別請求時外税を「する」にはできません"
                        errRow = j
                        errCol = enmCol.TaxGenbaBetuNm
                        Exit Try
                    End If

                    If CInt(spdSheet.Cells(j, enmCol.TaxProcFl).Value) <> 0 _
                    And CInt(spdSheet.Cells(j, enmCol.TaxGenbaBetu).Value) = 1 Then

                        msgText = "税処理区分が請求時一括ではない場合、現場別請求時外税を「する」にはできません"
                        errRow = j
                        errCol = enmCol.TaxGenbaBetuNm
                        Exit Try
                    End If

                    If (CInt(spdSheet.Cells(j, enmCol.SimeType).Value) = genmSimeType.Tudo) AndAlso
                        (CInt(spdSheet.Cells(j, enmCol.TaxProcFl).Value) = 0) Then
                        msgText = "締切＝都度請求の場合、「請求時外税」は登録できません。「伝票毎外税」または「税計算なし」を指定してください"
                        errRow = j
                        errCol = enmCol.TaxProcFlNm
                        Exit Try
                    End If

                    If (CInt(spdSheet.Cells(j, enmCol.SimeType).Value) = genmSimeType.Tuki) AndAlso
                        (CInt(spdSheet.Cells(j, enmCol.GenkakeFl).Value) = 2) Then
                        msgText = "締切＝月締の場合、現掛区分に「現金売上」は登録できません。「掛売上」を指定してください"
                        errRow = j
                        errCol = enmCol.GenkakeFlNm '「現掛区分」の列にフォーカスするため使用
                        Exit Try
                    End If

                    If (CInt(spdSheet.Cells(j, enmCol.SimeType).Value) = genmSimeType.Tuki) AndAlso
                        (CInt(spdSheet.Cells(j, enmCol.TaxProcFl).Value) = 1) Then
                        msgText = "締切＝月締の場合、「伝票毎外税」は登録できません。「請求時外税」または「税計算なし」を指定してください"
                        errRow = j
                        errCol = enmCol.TaxProcFlNm
                        Exit Try
                    End If


                    ' Users with OtherJigyoOK skip both office checks. For everyone else, new rows
                    ' are compared on JigyouCd and existing rows on PreJigyouCd, and only when
                    ' that cell is non-blank after trimming.
                    If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                        If spdSheet.Cells(j, m_trkCol).Text = "" _
                            AndAlso spdSheet.Cells(j, enmCol.JigyouCd).Text.Trim <> "" _
                            AndAlso gstrInpJigyou.Trim() <> spdSheet.Cells(j, enmCol.JigyouCd).Text.Trim Then

                            msgText = "他事業所データの変更権限がないので登録できません"
                            errRow = j
                            errCol = enmCol.JigyouRm
                            Exit Try
                        End If

                        If spdSheet.Cells(j, m_trkCol).Text <> "" _
                            AndAlso spdSheet.Cells(j, enmCol.PreJigyouCd).Text.Trim <> "" _
                            AndAlso gstrInpJigyou.Trim() <> spdSheet.Cells(j, enmCol.PreJigyouCd).Text.Trim Then

                            msgText = "他事業所データの変更権限がないので変更できません"
                            errRow = j
                            errCol = enmCol.JigyouRm
                            Exit Try
                        End If

                    End If

                    ' The checks below run only for rows used as a billing target: accounting
                    ' subsidiary codes, credit end days, and automatic debit settings.
                    If CInt(spdSheet.Cells(j, enmCol.OyaFl).Value) = 1 Then

                        If CInt(spdSheet.Cells(j, enmCol.SimeType).Value) = genmSimeType.Tuki And spdSheet.Cells(j, enmCol.KaisyuCd1).Text = "" Then

                            msgText = "締日１の回収方法を指定してください"
                            errRow = j
                            errCol = enmCol.KaisyuCd1
                            Exit Try
                        End If

                        If CInt(spdSheet.Cells(j, enmCol.SimeType).Value) = genmSimeType.Tudo And spdSheet.Cells(j, enmCol.KaisyuCdTudo).Text = "" Then

                            msgText = "都度請求用の回収方法を指定してください"
                            errRow = j
                            errCol = enmCol.KaisyuCdTudo
                            Exit Try
                        End If

                        '取引先が弥生補助を取り扱う場合
                        If m_canUseYayoi And Trim(spdSheet.Cells(j, enmCol.YayoiHjo).Text) <> "" Then

                            '弥生補助コードの存在チェック
                            RetInt = ErrCheckItiranYayoiHjo(j, hjoList)
                            ' The helper has already shown its own question or message, so a
                            ' negative result only ends validation, with no cell selected here.
                            If RetInt < 0 Then
                                Exit Try
                            End If

                        End If

                        ' The Bugyo and Daijin helpers run under the same condition as the Yayoi
                        ' one: their feature is enabled and the row's code cell is non-blank.
                        If m_canUseBugyo_i And Trim(spdSheet.Cells(j, enmCol.BugyoTorisk).Text) <> "" Then
                            RetInt = ErrCheckItiranBugyoTorisk(j, hjoList)
                            If RetInt < 0 Then
                                Exit Try
                            End If
                        End If

                        If m_canUseDaijin And Trim(spdSheet.Cells(j, enmCol.DaijinHjo).Text) <> "" Then
                            RetInt = ErrCheckItiranDaijinHjo(j, hjoList)
                            If RetInt < 0 Then
                                Exit Try
                            End If
                        End If

                        ' The two day cells are compared as trimmed strings, not as dates. The row
                        ' passes only when the Ysn_r_day text sorts before the Ysn_t_day text.
                        If Trim(spdSheet.Cells(j, enmCol.Ysn_t_day).Text) <> "" AndAlso
                            Trim(spdSheet.Cells(j, enmCol.Ysn_r_day).Text) <> "" AndAlso
                            Trim(spdSheet.Cells(j, enmCol.Ysn_t_day).Text) <= Trim(spdSheet.Cells(j, enmCol.Ysn_r_day).Text) Then

                            msgText = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                            errRow = j
                            errCol = enmCol.Ysn_r_day
                            Exit Try
                        End If

                        ' With automatic debit on, JidoHikiKozaFl 0 uses the trading account, so
                        ' KozaCd is required. Any other value needs all six bank fields, with
                        ' exactly 4, 3 and 7 characters for bank, branch and account number after
                        ' trimming.
                        If CBool(spdSheet.Cells(j, enmCol.JidoHikiYouhi).Value) Then

                            If CInt(spdSheet.Cells(j, enmCol.JidoHikiKozaFl).Value) = 0 Then

                                If spdSheet.Cells(j, enmCol.KozaCd).Text.Trim = "" Then
                                    msgText = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                                    errRow = j
                                    errCol = enmCol.KozaCd
                                    Exit Try
                                End If
                            Else

                                If spdSheet.Cells(j, enmCol.JidoBankCd).Text.Trim = "" OrElse
                                    spdSheet.Cells(j, enmCol.JidoBankNm).Text.Trim = "" OrElse
                                    spdSheet.Cells(j, enmCol.JidoSitenCd).Text.Trim = "" OrElse
                                    spdSheet.Cells(j, enmCol.JidoSitenNm).Text.Trim = "" OrElse
                                    spdSheet.Cells(j, enmCol.JidoKozaNo).Text.Trim = "" OrElse
                                    spdSheet.Cells(j, enmCol.JidoMeigi).Text.Trim = "" Then

                                    msgText = "引落口座の情報が抜けています。銀行コード～口座名義まで全て指定してください"
                                    errRow = j
                                    errCol = enmCol.JidoBankCd
                                    Exit Try
                                End If

                                If spdSheet.Cells(j, enmCol.JidoBankCd).Text.Trim.Length <> 4 Then
                                    msgText = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                                    errRow = j
                                    errCol = enmCol.JidoBankCd
                                    Exit Try
                                End If

                                If spdSheet.Cells(j, enmCol.JidoSitenCd).Text.Trim.Length <> 3 Then
                                    msgText = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                                    errRow = j
                                    errCol = enmCol.JidoSitenCd
                                    Exit Try
                                End If

                                If spdSheet.Cells(j, enmCol.JidoKozaNo).Text.Trim.Length <> 7 Then
                                    msgText = "引落口座の口座番号は" & 7 & "桁を指定してください"
                                    errRow = j
                                    errCol = enmCol.JidoKozaNo
                                    Exit Try
                                End If

                            End If

                            '回収方法が請求時一括以外でも締日１には入力する可能性もあるため、回収方法の入力がある場合にはロジック共通で行う
                            For i = 0 To 5
                                ' Picks the collection-code column for each slot. Slots 1 and 2
                                ' are always skipped. Slot 0 is used only when SimeYmd1 is
                                ' non-zero, slots 3 and 4 only when their day text is non-blank,
                                ' and slot 5 only for per-transaction closing. For example, with
                                ' SimeYmd1 0 and both day cells blank on a monthly customer,
                                ' nothing is looked up.
                                Select Case i
                                    Case 0
                                        '締日1
                                        If CInt(spdSheet.Cells(j, enmCol.SimeYmd1).Value) = 0 Then
                                            Continue For
                                        End If

                                        kaisyuCol = enmCol.KaisyuCd1
                                    Case 1
                                        Continue For
                                    Case 2
                                        Continue For
                                    Case 3
                                        '現場入金掛
                                        If spdSheet.Cells(j, enmCol.ChuketMd).Text.Trim = "" Then
                                            Continue For

                                        End If

                                        kaisyuCol = enmCol.ChuketKaisyuCd
                                    Case 4
                                        '現場入金現金
                                        If spdSheet.Cells(j, enmCol.HonketMd).Text.Trim = "" Then
                                            Continue For
                                        End If

                                        kaisyuCol = enmCol.HonketKaisyuCd
                                    Case 5
                                        '都度請求時回収方法
                                        If CInt(spdSheet.Cells(j, enmCol.SimeType).Value) <> genmSimeType.Tudo Then
                                            Continue For
                                        End If
                                        kaisyuCol = enmCol.KaisyuCdTudo
                                End Select
                                '回収方法マスタチェック
                                Dim kaisyuList As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                                ' Any non-zero result is a failure, and the fixed message below
                                ' replaces whatever the call put in msgText.
                                RetInt = m_clsKaisyu.GetKaisyu(kaisyuList, msgText, spdSheet.Cells(j, kaisyuCol).Text.Trim, 0D)

                                If RetInt <> 0 Then
                                    msgText = "回収方法マスタのチェックに失敗しました"
                                    errRow = j
                                    errCol = enmCol.SimeTypeNm
                                    Exit Try
                                End If

                                ' A debit customer's collection code must resolve to exactly one
                                ' master line, and that line must have the Koufuri kind. All three
                                ' failures point the editor at the closing-type name column.
                                If kaisyuList.Count > 1 Then
                                    msgText = "口座振替をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                                    errRow = j
                                    errCol = enmCol.SimeTypeNm
                                    Exit Try
                                End If

                                If kaisyuList(0).KAISYU_SYU_FL_1 <> FKDef.genmKaisyuSyuFl.Koufuri Then
                                    msgText = "口座振替をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                    errRow = j
                                    errCol = enmCol.SimeTypeNm
                                    Exit Try

                                End If
                            Next

                        End If

                    End If
                End If
            Next

            ' retVal becomes 0 only after every row has passed.
            spdSheet = Nothing

            retVal = 0

            '---------------------------------------------------------------------------------------------------
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                msgText = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' When a cell is blamed, the form is re-enabled, the editor opens on that cell and the
            ' message is shown. msgText is then cleared so the block below does not show it a
            ' second time.
            If errRow <> -1 And errCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(errRow, errCol)
                If msgText <> "" Then
                    MessageBox.Show(msgText, "得意先登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                    msgText = ""
                End If
            End If
            ' Messages that have no cell, such as lookup failures and exceptions, are shown here.
            If msgText <> "" Then
                MessageBox.Show(msgText, "得意先登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Asks the user to confirm a Yayoi subsidiary code that is already used elsewhere. Returns 0
    ''' to continue and -255 when the user answers No or the check fails. The database result is
    ''' handled first, and the check against earlier grid rows runs only when the database check
    ''' returned a non-negative value.
    ''' </summary>
    Private Function ErrCheckItiranYayoiHjo(PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim msgText As String = ""

        Dim RetInt As Integer
        Dim rYayoiHjo As String = ""
        Dim sameHjoIdx As Integer

        Dim retVal As Integer = -255
        Try
            Dim spdSheet = spdMaster.ActiveSheet
            ' m_targetHjo must hold this row's code and index before FindIndex runs, because
            ' FindSameHjoIdx reads it.
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = spdSheet.Cells(PI_RowIdx, enmCol.YayoiHjo).Text
            m_targetHjo.rowIdx = PI_RowIdx
            RetInt = m_clsToksk.FncCheckYayoiHjo(
                spdSheet.Cells(PI_RowIdx, m_cdCol).Text,
                m_targetHjo.hjoCd,
                rYayoiHjo,
                msgText)

            ' -100 means another customer in the database already uses the code, and rYayoiHjo
            ' names that customer. The form is enabled for the question. After Yes, the editor
            ' closes and the form is disabled again for the remaining checks.
            If RetInt = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, enmCol.YayoiHjo)
                ' The default button is No, so pressing Enter rejects the duplicate.
                If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & rYayoiHjo & "」で既に使用されていますがよろしいですか？",
                                           "得意先登録",
                                           MessageBoxButtons.YesNo,
                                           MessageBoxIcon.Question,
                                            MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf RetInt < 0 Then
                Exit Try
            Else

                ' FindIndex returns the first earlier entry with the same code from another row,
                ' or -1 when there is none.
                sameHjoIdx = PI_HjoList.FindIndex(AddressOf Me.FindSameHjoIdx)

                '同じ補助コードがあったかつ、そのレコードが自分でない場合
                If sameHjoIdx <> -1 Then
                    ' The other row's columns 2 and 6 are joined with a space to name it in the
                    ' question.
                    rYayoiHjo = spdSheet.Cells(PI_HjoList(sameHjoIdx).rowIdx, 2).Text & " " & spdSheet.Cells(PI_HjoList(sameHjoIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, enmCol.YayoiHjo)
                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & rYayoiHjo & "」で既に使用されていますがよろしいですか？",
                                               "得意先登録",
                                               MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Question,
                                                MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If
            spdSheet = Nothing
            retVal = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                msgText = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' Only an exception or a failed FncCheckYayoiHjo call leaves text here, and it is
            ' shown once.
            If msgText <> "" Then
                MessageBox.Show(msgText, "得意先登録", MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)

            End If
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Predicate for List.FindIndex. It matches entries from other rows whose code equals
    ''' m_targetHjo's. For example, entries (row 3, "A1") and (row 7, "A1") with target row 7 give
    ''' index 0.
    ''' </summary>
    Private Function FindSameHjoIdx(item As hjoCheck) As Boolean

        Return item.rowIdx <> m_targetHjo.rowIdx And item.hjoCd = m_targetHjo.hjoCd
    End Function

End Class

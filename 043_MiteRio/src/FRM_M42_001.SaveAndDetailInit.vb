' Collects records from either the list grid or the single-record detail panel, tags each as add,
' update or delete, and writes them all through one transaction. KousinSirsk picks the source from
' m_curTaisyo. It logs each change with FK01_WriteOpeLog and passes the list to SirskWriteList.
' SirskWriteList opens a transaction on m_clsSirsk.m_Com01, calls FncDelete, FncInsert or
' FncUpdate per record, and commits or rolls back. KobetuInitContorl resets the detail panel to
' new-record defaults, partly through the recursive InitContainer, and leaves lblMode at "新規" so a
' following KousinSirsk in detail mode produces an add. Two small handlers react to a grid combo
' closing and to Enter in two code boxes.
Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "全体に影響する処理内容"
    ''' <summary>
    '''SPREAD,個別につぎこむ
    ''' </summary>
    ''' <remarks></remarks>
    Private Function KousinSirsk() As Integer

        ' SirskWriteList fills this through ByRef, and the Catch below sets it too; the Finally
        ' shows it once whichever path set it.
        Dim strErrMsg As String = ""                '及び、結果メッセージ 初期化
        Dim i As Integer                           ' Forインデックス
        ' Holds only the records that need writing, in visiting order; if nothing changed it stays
        ' empty and SirskWriteList returns 0 without opening a transaction.
        Dim datLineUpdInfo As List(Of CLS_M42_Sirsk.gtypSirsk) = New List(Of CLS_M42_Sirsk.gtypSirsk) ' データレコード
        ' One variable is reused for every grid row and reset by Initialize at the start of each
        ' row; a row is queued only if KousinSiji ends up different from Skip.
        Dim datLine As CLS_M42_Sirsk.gtypSirsk = Nothing ' データレコード

        ' 返り値初期化
        KousinSirsk = -255

        ' Any exception, such as a failed conversion or an empty combo selection, lands in the
        ' Catch, so the caller sees -255 and the user sees a message box.
        Try


            'モードにより処理を分岐
            Select Case m_curTaisyo

                ' List mode, where each grid row may carry its own change.
                Case enmTaisyo.Itiran             '一覧の場合********************************

                    With spdMaster.ActiveSheet
                        Dim intMaxRecNo As Integer
                        ' Worked numbers: with RowCount 12 the loop visits rows 0 to 10 and skips
                        ' the last row.
                        intMaxRecNo = .RowCount - 2 'フッタと欠番行 分を2行減じる
                        If m_kengenAdd = False Then
                            ' Without add permission the bound is RowCount - 1, so with RowCount
                            ' 12 rows 0 to 11 are all visited.
                            intMaxRecNo = .RowCount - 1 '欠番行分を1個省く
                        End If

                        ' Rows are visited top to bottom, and records are queued and later written
                        ' in that order.
                        For i = 0 To intMaxRecNo ' 読込可能な最終行までの変更行が対象

                            ' Clears the previous row's values so nothing carries over.
                            datLine.Initialize(False)

                            ' An empty tracking cell marks a row that did not come from loaded
                            ' data; a non-empty one marks a loaded row.
                            Dim ValTrkCol As String = .Cells(i, m_trkCol).Text
                            '更新種別を設定

                            If ValTrkCol = "" Then      '現状は取得レコードに対してのみ更新種別が設定される
                                'ここの分岐はありえない（今後取得以外が追加されたとき再度追加する機能を使う場合のため
                                If Not CBool(.Cells(i, m_delCol).Value) Then
                                    ' An untracked row that is also ticked for deletion gets no
                                    ' KousinSiji here, so it is neither added nor deleted.
                                    datLine.KousinSiji = MstDef.defKousin.Add
                                End If
                            Else
                                ' Deletion outranks editing: a loaded row that was both changed
                                ' and ticked for deletion is only deleted.
                                If CBool(.Cells(i, m_delCol).Value) Then
                                    datLine.KousinSiji = MstDef.defKousin.Del
                                Else
                                    ' Only a change-flag value of exactly 1 makes an update; any
                                    ' other value leaves the row unwritten.
                                    If (CInt(.Cells(i, m_chgCol).Value) = 1) Then
                                        datLine.KousinSiji = MstDef.defKousin.Upd
                                    End If
                                End If
                            End If
                            '変更がある場合
                            If datLine.KousinSiji <> MstDef.defKousin.Skip Then
                                ' For deletions only CD and JIGYOU_CD are read from the grid. The
                                ' other fields keep the values Initialize gave them.
                                datLine.CD = .Cells(i, enmCol.Cd).Text
                                datLine.JIGYOU_CD = .Cells(i, enmCol.JigyouCd).Text

                                ' Adds and updates read every column; deletions skip this block.
                                If datLine.KousinSiji = MstDef.defKousin.Add Or datLine.KousinSiji = MstDef.defKousin.Upd Then
                                    datLine.NM1 = .Cells(i, enmCol.Nm1).Text              '     仕入先名１
                                    datLine.NM2 = .Cells(i, enmCol.Nm2).Text              '     仕入先名２
                                    datLine.KEISYO_NM = .Cells(i, enmCol.KeisyoNm).Text   '     敬称名
                                    datLine.RM = .Cells(i, enmCol.Rm).Text                '     略称
                                    datLine.POST_NO = .Cells(i, enmCol.PostNo).Text       '     郵便番号
                                    datLine.ADR1 = .Cells(i, enmCol.Adr1).Text            '     住所１
                                    datLine.ADR2 = .Cells(i, enmCol.Adr2).Text            '     住所２
                                    datLine.TELNO = .Cells(i, enmCol.Telno).Text          '     電話番号
                                    datLine.FAXNO = .Cells(i, enmCol.Faxno).Text          '     FAX番号
                                    datLine.MAIL = .Cells(i, enmCol.Mail).Text            '     Ｅ－Ｍａｉｌアドレス
                                    datLine.URL = .Cells(i, enmCol.Url).Text              'UＲＬ
                                    datLine.BIKOU = .Cells(i, enmCol.Bikou).Text          '     備考１
                                    datLine.BIKOU2 = .Cells(i, enmCol.Bikou2).Text        '     備考２
                                    datLine.BIKOU3 = .Cells(i, enmCol.Bikou3).Text        '     備考３
                                    datLine.KM = .Cells(i, enmCol.Km).Text                '     カナ名
                                    datLine.GOTANTOU = .Cells(i, enmCol.Gotantou).Text    '     御担当者
                                    ' Columns read with .Value pass the cell's stored value, such
                                    ' as a flag, kind or number, while columns read with .Text
                                    ' pass the displayed string.
                                    datLine.SIYO_KBN = .Cells(i, enmCol.SiyoKbn).Value          '     使用区分
                                    datLine.JIGYOU_CD = .Cells(i, enmCol.JigyouCd).Text            '     事業所コード
                                    datLine.EIG_TNT_CD = .Cells(i, enmCol.EigTntCd).Text          '     営業担当者コード
                                    datLine.OYA_FL = .Cells(i, enmCol.OyaFl).Value                '     親フラグ
                                    datLine.SIHSK_CD = .Cells(i, enmCol.SihskCd).Text     '     支払先コード
                                    datLine.SIME_TYPE = .Cells(i, enmCol.SimeType).Value        '     締めタイプ
                                    datLine.KAISYU_CD_TUDO = .Cells(i, enmCol.KaisyuCdTudo).Text '     回収区分コード（締め：都度）
                                    datLine.SIME_YMD1 = .Cells(i, enmCol.SimeYmd1).Value             '     締め日１
                                    datLine.KAISYU_CD1 = .Cells(i, enmCol.KaisyuCd1).Text '     回収区分コード１
                                    datLine.GENKAKE_FL = .Cells(i, enmCol.GenkakeFl).Value       '     現掛フラグ
                                    datLine.TESUURYO_FL = .Cells(i, enmCol.TesuuryoFl).Value        '     手数料フラグ
                                    datLine.TEGATA_SITE = .Cells(i, enmCol.TegataSite).Value              '     手形サイト
                                    datLine.SIRSK_SYUBETU = .Cells(i, enmCol.SirskSyubetu).Value '     仕入先種別
                                    datLine.KNG_HSU_FL = .Cells(i, enmCol.KngHsuFl).Value        '     金額端数処理フラグ
                                    datLine.TAX_PROC_FL = .Cells(i, enmCol.TaxProcFl).Value      '     消費税処理フラグ
                                    datLine.TAX_HSU_FL = .Cells(i, enmCol.TaxHsuFl).Value       '     消費税端数処理フラグ
                                    datLine.KOZA_CD = .Cells(i, enmCol.KozaCd).Text              '     口座コード
                                    datLine.YAYOI_HJO = .Cells(i, enmCol.YayoiHjo).Text          '     弥生補助科目
                                    datLine.BUGYO_TORISK = .Cells(i, enmCol.BugyoTorisk).Text    '     部課担当
                                    datLine.DAIJIN_HJO = .Cells(i, enmCol.DaijinHjo).Text        '     代金補助
                                    datLine.SOUSAI_TOKSK_CD = .Cells(i, enmCol.SousaiTokskCd).Text '     相殺取引先コード
                                    datLine.TKA_SYURUI = .Cells(i, enmCol.TkaSyurui).Value       '     単価種類
                                    datLine.TKA_KAKE_RATE = .Cells(i, enmCol.TkaKakeRate).Value       '     単価掛率
                                    datLine.CHU_PRN_FL = .Cells(i, enmCol.ChuPrnFl).Value        '     注文書印刷フラグ
                                    datLine.SIRSK_BNR_CD = .Cells(i, enmCol.SirskBnrCd).Text     '     仕入先分類コード

                                    '     マスク仕入先区分
                                    datLine.SIRSK_KBN1 = .Cells(i, enmCol.SirskKbn1).Text '     仕入先区分1
                                    datLine.SIRSK_KBN2 = .Cells(i, enmCol.SirskKbn2).Text '     仕入先区分2
                                    datLine.SIRSK_KBN3 = .Cells(i, enmCol.SirskKbn3).Text '     仕入先区分3       
                                    datLine.SIRSK_KBN4 = .Cells(i, enmCol.SirskKbn4).Text '     仕入先区分4       
                                    datLine.SIRSK_KBN5 = .Cells(i, enmCol.SirskKbn5).Text '     仕入先区分5       

                                    '     手動決済関連
                                    datLine.FB_FL = .Cells(i, enmCol.FbFl).Value
                                    datLine.FB_BANK_CD = .Cells(i, enmCol.FbBankCd).Text
                                    datLine.FB_BANK_NM = .Cells(i, enmCol.FbBankNm).Text
                                    datLine.FB_BANK_KN = .Cells(i, enmCol.FbBankKn).Text
                                    datLine.FB_SITEN_CD = .Cells(i, enmCol.FbSitenCd).Text
                                    datLine.FB_SITEN_NM = .Cells(i, enmCol.FbSitenNm).Text
                                    datLine.FB_SITEN_KN = .Cells(i, enmCol.FbSitenKn).Text
                                    datLine.FB_KOZA_NO = .Cells(i, enmCol.FbKozaNo).Text
                                    datLine.FB_KOZA_SYU = .Cells(i, enmCol.FbKozaSyu).Value
                                    datLine.FB_KOZA_KN = .Cells(i, enmCol.FbKozaKn).Text
                                    datLine.FB_TAKO_FL = .Cells(i, enmCol.FbTakoFl).Value
                                    datLine.FB_TESURYO_FL = .Cells(i, enmCol.FbTesuryoFl).Value
                                    datLine.FB_TESURYO = .Cells(i, enmCol.FbTesuryo).Value
                                    datLine.FB_FURI_HOU_FL = .Cells(i, enmCol.FbFuriHouFl).Value
                                    ' The input user comes from the global login value, not from
                                    ' the grid, so every written row carries the current user.
                                    datLine.INPMAN = gstrInpMan
                                    datLine.CNTER = .Cells(i, enmCol.Cnter).Value                  '回数
                                End If

                                ' Logging happens before SirskWriteList runs, so a row is logged
                                ' even if the later write fails and is rolled back.
                                Select Case datLine.KousinSiji
                                    Case MstDef.defKousin.Del
                                        FK01.FK01_WriteOpeLog("登録", "削除, 事業所コード：" & datLine.JIGYOU_CD & ", 仕入先コード:" & datLine.CD)
                                    Case MstDef.defKousin.Upd
                                        FK01.FK01_WriteOpeLog("登録", "更新, 事業所コード：" & datLine.JIGYOU_CD & ", 仕入先コード:" & datLine.CD)
                                    Case MstDef.defKousin.Add
                                        FK01.FK01_WriteOpeLog("登録", "追加, 事業所コード：" & datLine.JIGYOU_CD & ", 仕入先コード:" & datLine.CD)
                                End Select
                                ' Adds the record to the write list.
                                datLineUpdInfo.Add(datLine)

                            End If
                        Next
                    End With

                ' Detail mode, which always yields exactly one record.
                Case enmTaisyo.Kobetu

                    'データを１件集めます
                    datLine.Initialize(False)

                    ' The mode label alone decides: "新規" gives an add and any other text gives an
                    ' update; this branch never produces a deletion.
                    If lblMode.Text = "新規" Then
                        datLine.KousinSiji = MstDef.defKousin.Add
                    Else
                        datLine.KousinSiji = MstDef.defKousin.Upd
                    End If

                    ' The code is taken as typed, unlike the name and address fields below, which
                    ' are trimmed.
                    datLine.CD = txtCd.Text                             ''     仕入先コード

                    datLine.NM1 = Trim(txtNm1.Text)                              '     仕入先名１
                    datLine.NM2 = Trim(txtNm2.Text)                              '     仕入先名２
                    datLine.KEISYO_NM = Trim(cboKeisyoNm.Text)                     '     敬称名
                    datLine.RM = Trim(txtRm.Text)                                '     略称
                    datLine.POST_NO = Trim(txtPostNo.Text)                       '     郵便番号
                    datLine.ADR1 = Trim(txtAdr1.Text)                            '     住所１
                    datLine.ADR2 = Trim(txtAdr2.Text)                            '     住所２
                    datLine.TELNO = Trim(txtTelno.Text)                        '     電話番号
                    datLine.FAXNO = Trim(txtFaxno.Text)                         '     FAX番号
                    datLine.MAIL = Trim(txtMail.Text)                                '     Ｅ－Ｍａｉｌアドレス
                    datLine.URL = Trim(txtUrl.Text)                                  'UＲＬ
                    datLine.BIKOU = Trim(txtBikou.Text)                              '     備考１
                    datLine.BIKOU2 = Trim(txtBikou2.Text)                            '     備考２
                    datLine.BIKOU3 = Trim(txtBikou3.Text)                            '     備考３
                    datLine.KM = Trim(txtKm.Text)                               '     カナ名
                    datLine.GOTANTOU = Trim(txtGotantou.Text)                        '     御担当者
                    ' Each combo's SelectedIndex indexes a parallel value list; with no selection
                    ' the index is -1, the lookup throws, and the Catch reports it.
                    datLine.SIYO_KBN = m_listSiyoKbn(cboSiyoKbn.SelectedIndex).value  '     使用区分
                    ' The office code is the selected item's Tag; with no item selected this
                    ' throws and is reported by the Catch.
                    datLine.JIGYOU_CD = cboJigyou.SelectedItem.Tag            '     事業所コード
                    datLine.EIG_TNT_CD = txtEigTntCd.Text                  '     営業担当者コード
                    If chkOyaFl.Checked = True Then
                        datLine.OYA_FL = FKDef.genmOyaFl.Oya
                    Else
                        datLine.OYA_FL = FKDef.genmOyaFl.Ko
                    End If
                    datLine.SIHSK_CD = txtSihskCd.Text                      '     支払先コード
                    If radSimeTuki.Checked = True Then
                        datLine.SIME_TYPE = FKDef.genmSimeType.Tuki '月
                    Else
                        datLine.SIME_TYPE = FKDef.genmSimeType.Tudo '都度
                    End If
                    datLine.KAISYU_CD_TUDO = txtKaisyuCdTudo.Text                        '     都度回収区分コード
                    ' CInt needs numeric text; empty or non-numeric text throws and ends in the
                    ' Catch with a return of -255.
                    datLine.SIME_YMD1 = CInt(cboSimeYmd1.Text)                'FU  締め日１
                    datLine.KAISYU_CD1 = txtKaisyuCd1.Text              '     回収区分コード１

                    datLine.GENKAKE_FL = m_listGenkakeFl(cboGenkakeFl.SelectedIndex).value   '     現掛フラグ
                    datLine.TESUURYO_FL = m_listTesuuryoFl(cboTesuuryoFl.SelectedIndex).value   '     手数料フラグ
                    datLine.TEGATA_SITE = txtTegataSite.Value   '     手形サイト
                    datLine.SIRSK_SYUBETU = m_listSirskSyubetu(cboSirskSyubetu.SelectedIndex).value   '     仕入先種別
                    datLine.KNG_HSU_FL = m_listKngHsuFL(cboKngHsuFl.SelectedIndex).value      '     金額端数処理フラグ
                    datLine.TAX_PROC_FL = m_listTaxProcFl(cboTaxProcFl.SelectedIndex).value    '     消費税処理フラグ
                    datLine.TAX_HSU_FL = m_listTaxHsuFl(cboTaxHsuFl.SelectedIndex).value       '     消費税端数処理フラグ
                    datLine.KOZA_CD = txtKozaCd.Text                      '     口座コード
                    datLine.YAYOI_HJO = txtYayoiHjo.Text                    '     弥生補助科目
                    datLine.BUGYO_TORISK = txtBugyoTorisk.Text                    '     部課担当
                    datLine.SOUSAI_TOKSK_CD = txtSousaiTokskCd.Text              '     相殺取引先コード
                    ' Right-aligns to width 4: "12" becomes "  12", and text of four or more
                    ' characters is unchanged.
                    datLine.DAIJIN_HJO = txtDaijinHjo.Text.PadLeft(4)            '     代金補助
                    datLine.TKA_SYURUI = m_listTkaSyurui(cboTkaSyurui.SelectedIndex).value '     単価種類
                    datLine.TKA_KAKE_RATE = txtTkaKakeRate.Value     '     単価掛率
                    datLine.CHU_PRN_FL = m_listChuPrnFl(cboChuPrnFl.SelectedIndex).value   '     注文書印刷フラグ
                    datLine.SIRSK_BNR_CD = txtSirskBnrCd.Text                 '     仕入先分類コード
                    datLine.SIRSK_KBN1 = Trim(txtSirskKbn1.Text)                    '     仕入先区分1
                    datLine.SIRSK_KBN2 = Trim(txtSirskKbn2.Text)                    '     仕入先区分2
                    datLine.SIRSK_KBN3 = Trim(txtSirskKbn3.Text)                    '     仕入先区分3       
                    datLine.SIRSK_KBN4 = Trim(txtSirskKbn4.Text)                    '     仕入先区分4       
                    datLine.SIRSK_KBN5 = Trim(txtSirskKbn5.Text)                    '     仕入先区分5       
                    If chkFbFl.Checked = True Then
                        datLine.FB_FL = FKDef.genmFbFl.Suru
                    Else
                        datLine.FB_FL = FKDef.genmFbFl.Sinai
                    End If
                    datLine.FB_BANK_CD = txtFbBankCd.Text
                    datLine.FB_BANK_NM = txtFbBankNm.Text
                    datLine.FB_BANK_KN = txtFbBankkn.Text
                    datLine.FB_SITEN_CD = txtFbSitenCd.Text
                    datLine.FB_SITEN_NM = txtFbSitenNm.Text
                    datLine.FB_SITEN_KN = txtFbSitenKn.Text
                    datLine.FB_KOZA_NO = txtFbKozaNo.Text
                    datLine.FB_KOZA_SYU = m_listFbKozaSyu(cboFbKozaSyu.SelectedIndex).value
                    datLine.FB_KOZA_KN = txtFbKozaKn.Text
                    datLine.FB_TAKO_FL = m_listFbTakoFl(cboFbTakoFl.SelectedIndex).value
                    datLine.FB_TESURYO_FL = m_listFbTesuryoFl(cboFbTesuryoFl.SelectedIndex).value
                    datLine.FB_TESURYO = txtFbTesuryo.Value
                    datLine.FB_FURI_HOU_FL = m_listFbFuriHouFl(cboFbFuriHouFl.SelectedIndex).value
                    datLine.INPMAN = gstrInpMan
                    ' The label shows a count followed by "回", so "3回" becomes 3; after
                    ' KobetuInitContorl it reads "0回" and gives 0.
                    datLine.CNTER = CInt(Replace(lblCnter.Text, "回", ""))                '回数

                    ' Detail mode logs with its own action words per kind, unlike the grid branch,
                    ' which logs everything under "登録".
                    Select Case datLine.KousinSiji
                        Case MstDef.defKousin.Add
                            FK01.FK01_WriteOpeLog("追加", "仕入先コード: " & datLine.CD)
                        Case MstDef.defKousin.Upd
                            FK01.FK01_WriteOpeLog("修正", "仕入先コード: " & datLine.CD)
                    End Select

                    datLineUpdInfo.Add(datLine)

            End Select

            'データ書き込み処理
            If SirskWriteList(datLineUpdInfo, strErrMsg) < 0 Then
                ' Leaves KousinSirsk at -255; the Finally still shows the message SirskWriteList
                ' put into strErrMsg.
                Exit Function
            End If

            ' Reached only after SirskWriteList returned 0.
            KousinSirsk = 0 '正常終了


        Catch ex As Exception

            ' Frame 0 of a trace built here is this method, so the message names this form class
            ' and KousinSirsk.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            'エラーメッセージ出力処理
            If strErrMsg <> "" Then
                ' Placed in Finally so both an exception and a failed write reach the user through
                ' the same box.
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

    ''' <summary>
    ''' トランザクションを設定してUpdate/Insert/Delete処理
    ''' </summary>
    ''' <param name="PI_WriteData">登録対象データ配列</param>
    ''' <param name="PO_ErrMsg">エラー時：エラーメッセージ</param>
    ''' <returns>0:正常 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function SirskWriteList(ByRef PI_WriteData As List(Of CLS_M42_Sirsk.gtypSirsk), ByRef PO_ErrMsg As String) As Integer
        ' True only while a transaction is open, so the Finally rolls back only a transaction this
        ' call started.
        Dim blnTrans As Boolean     'トランザクション中：true
        Dim i As Integer
        Dim FncRtn As Integer
        Dim datLine As CLS_M42_Sirsk.gtypSirsk

        ' Every early exit below leaves -255 in place, and the Finally reads that value to decide
        ' on a rollback.
        SirskWriteList = -255

        ' Exit Try and Exit Function both still pass through the Finally.
        Try
            ' Cleared first so an earlier message in the caller's variable is not shown again
            ' after a success.
            PO_ErrMsg = ""
            ' A null list counts as nothing to write and returns 0 without starting a transaction.
            If PI_WriteData Is Nothing Then
                SirskWriteList = 0
                Exit Try
            End If
            ' An empty list also returns 0 without a transaction, so a save with no changes is not
            ' an error.
            If PI_WriteData.Count = 0 Then
                SirskWriteList = 0
                Exit Try
            End If

            'ここから書き込み　トランザクション開始/////////////////////////////
            If m_clsSirsk.m_Com01.BeginTrans <> 0 Then
                ' A transaction that failed to start leaves blnTrans False, so the Finally
                ' attempts no rollback.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            blnTrans = True

            ' The loop stops at the first failing call; PO_ErrMsg is passed to each call so its
            ' message reaches the caller.
            For i = 0 To PI_WriteData.Count - 1
                datLine = PI_WriteData(i)
                Select Case datLine.KousinSiji
                    Case MstDef.defKousin.Del
                        ' Delete receives only the code; the office code read from the grid is not
                        ' passed.
                        FncRtn = m_clsSirsk.FncDelete(datLine.CD, False, PO_ErrMsg)
                        If FncRtn <> 0 Then
                            ' Leaving with -255 while blnTrans is True makes the Finally roll back
                            ' every earlier write in this batch.
                            Exit Function
                        End If
                    Case MstDef.defKousin.Add
                        FncRtn = m_clsSirsk.FncInsert(datLine, False, PO_ErrMsg)
                        If FncRtn <> 0 Then
                            Exit Function
                        End If
                    Case MstDef.defKousin.Upd
                        FncRtn = m_clsSirsk.FncUpdate(datLine, False, PO_ErrMsg)
                        If FncRtn <> 0 Then
                            Exit Function
                        End If
                End Select
            Next
            ' Reached only after every record in the list returned 0.
            m_clsSirsk.m_Com01.Commit()
            ' Cleared after commit so the Finally does not roll back committed work.
            blnTrans = False

            SirskWriteList = 0

        Catch ex As Exception

            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' Worked case: with three records, if the second call fails, the first record's write
            ' is undone here and nothing from the batch is kept.
            If SirskWriteList <> 0 And blnTrans = True Then
                m_clsSirsk.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try

    End Function

    ''　///////////////////////////////////////////////////////////////////////////////////////////
    ''  一覧入力項目処理メソッド　FK_KY1.vbより抜粋 FRM_KY1_001にPARTIALで機能追加として実装
    ''  仕入先用に内容変更している
    ''  メソッド名を0461_304に合わせ接頭辞をMに変更
    ''
    ''　###########################################################################################
    Private Sub cboItiranCombo_DropDownClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItiranCombo.DropDownClosed
        '
        '　機能：ComboBoxが閉じた際の処理
        '
        '　引数：[I]          sender : イベント元のオブジェクト
        ' 　　　[I]               e : イベントデータを格納しているオブジェクト
        '
        '　戻値：なし
        '

        If m_curCol = enmCol.SimeTypeNm AndAlso cboItiranCombo.SelectedIndex = 1 Then
            ' Only closing the list combo on the SimeTypeNm column with index 1 selected opens the
            ' sub screen; other columns and choices do nothing here.
            ShowSimeTypeSubGamen()
        End If
    End Sub

    ''　　////////////////////////////////////////////////////////////////////////////////////////
    ''  他画面で作成された処理をコピー
    ''  メソッド名を0461_304に合わせる
    ''　
    ''　###########################################################################################
    Private Sub KobetuInitContorl()
        '
        '　機能：個別入力項目の初期設定
        '
        '　引数：なし
        '　戻値：なし
        '

        ' ローカル変数定義
        Dim k As New CLS_M42_Sirsk.gtypSirsk

        'データ表示クリア
        lblMode.Text = "新規"
        ' The mode label shows the new-record colour, and KousinSirsk reads its "新規" text to
        ' choose an add.
        lblMode.BackColor = gcolorModeNew
        ' The label stays hidden until something changes.
        lblMode.Visible = False         '変更が空欄状態はモード情報を非表示

        ' This method never sets the panel visible again, so the panel stays hidden after the
        ' reset.
        pnlKobetuBody.Visible = False 'データ表示が消える前に表示ルーチンのバッティングを避けるため消えるまで表示を行わないようにする

        '一度個別表示用コントロールを初期化
        Call InitContainer(pnlKobetuBody)


        ' The code box is cleared and made editable and tabbable.
        txtCd.Text = ""        '新規追加の場合下２桁は自動
        With txtCd
            .ReadOnly = False
            .TabStop = True
        End With
        ' GetValListIdx turns a stored value into a combo index; here value 1 is selected.
        cboSiyoKbn.SelectedIndex = GetValListIdx(m_listSiyoKbn, 1)

        '事業所マスタ項目0の時、事業所コンボにログインユーザー属性を表示 
        If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
            ' Only when the office setting equals LoginJigyou is the combo moved to the logged-in
            ' user's office; otherwise it keeps whatever the earlier steps left.
            FK04.FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)

        End If

        '事業所ベース法（ただし仕入先分類項目は持っているときのみ）

        txtSirskBnrCd.Text = m_DefaultSirskBnrCd
        ' Runs the code check right after the default is set, so the default goes through the same
        ' check as a typed code.
        txtSirskBnrCd.CdCheck()

        lblTanRm.Text = ""
        cboSirskSyubetu.SelectedIndex = GetValListIdx(m_listSirskSyubetu, 0)
        chkOyaFl.Checked = True
        ' Called with the checkbox's state (True here) so the dependent fields match the parent-on
        ' default.
        SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
        lblSihskRm.Text = ""
        lblShaSim.Text = ""
        radSimeTuki.Checked = True                      '(月)
        ' Calling the handler directly makes its dependent updates run even when the button was
        ' already checked and no change event fires.
        radSimeTuki_CheckedChanged(radSimeTuki, Nothing) '
        ' A later FK04 call, driven by the Initialize(True) defaults, makes the final selection
        ' for this combo.
        cboTaxProcFl.SelectedIndex = GetValListIdx(m_listTaxProcFl, 0)

        cboChuPrnFl.SelectedIndex = GetValListIdx(m_listChuPrnFl, 1)
        cboTkaSyurui.SelectedIndex = GetValListIdx(m_listTkaSyurui, 1)
        ' The unit-price rate starts at 100.
        txtTkaKakeRate.Value = 100

        lblKozaNm.Text = ""
        lblSousaiTokskRm.Text = ""

        ' The FB panel is shown only when the unpaid option is Ari; its controls are reset either
        ' way.
        If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
            pnlFB.Visible = True
        Else
            pnlFB.Visible = False
        End If
        chkFbFl.Checked = False
        ' Both FB combos are set by matching the value "2" through FK04 rather than by index.
        FK04.FK04_GetComboSelectIndex(cboFbTakoFl, "2", True, 0, 0)
        FK04.FK04_GetComboSelectIndex(cboFbKozaSyu, "2", True, 0, 0)
        ' The handler is called with Nothing arguments so it must not use sender or e; it
        ' refreshes whatever depends on the fee combo.
        Call cboTesuuryoFl_SelectedIndexChanged(Nothing, Nothing)

        lblMntYmd.Text = ""          'GET時には年月日表示（システムデータ）
        lblInpman.Text = ""
        ' KousinSirsk strips "回" from this text and converts the rest, so it must stay numeric
        ' apart from that suffix.
        lblCnter.Text = "0回"        'GET時には回数表示
        '変更がある場合のセット
        Call InitKobetuModified() '変更が無い状態にする

        ' Initialize(True) loads the defaults read by the next four lines.
        Call k.Initialize(True) '初期値に戻す

        cboKeisyoNm.Text = k.KEISYO_NM
        ' Overrides the earlier index-based selection for the tax processing combo.
        FK04.FK04_GetComboSelectIndex(cboTaxProcFl, k.TAX_PROC_FL, True, 0, 0)
        FK04.FK04_GetComboSelectIndex(cboTaxHsuFl, k.TAX_HSU_FL, True, 0, 0)
        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, k.KNG_HSU_FL, True, 0, 0)

    End Sub

    ''　　////////////////////////////////////////////////////////////////////////////////////////
    ''  他画面で作成された処理をコピー
    ''  名称が被っていた　メソッド名を0461_304に合わせる
    ''　
    ''　###########################################################################################
    Private Sub InitContainer(ByRef PI_Container As Control)
        '
        '　機能：コンテナー内コントロール全て初期化
        '
        '　引数：[I]  PI_Container : コンテナー
        '
        '　戻値：なし
        '

        Dim strMSG As String = ""

        ' Each call, including each recursive one, has its own handler, so an error inside a
        ' nested container shows its own box and the outer loop goes on.
        Try
            Dim Ctrl As Control

            ' Only direct children are visited here; nesting is reached through the recursive
            ' branch below.
            For Each Ctrl In PI_Container.Controls

                ' Select Case True picks the first matching TypeOf branch; control types not
                ' listed, such as labels and checkboxes, are left untouched, so callers set those
                ' themselves.
                Select Case True
                    Case TypeOf Ctrl Is GrapeCity.Win.Editors.GcTextBox
                        With CType(Ctrl, GrapeCity.Win.Editors.GcTextBox)
                            .Text = ""
                            .ReadOnly = False
                            .TabStop = True
                        End With
                    Case TypeOf Ctrl Is GrapeCity.Win.Editors.GcNumber
                        With CType(Ctrl, GrapeCity.Win.Editors.GcNumber)
                            ' Number boxes reset to 0, not to empty.
                            .Value = 0    '数値形式は0に
                            .ReadOnly = False
                            .TabStop = True
                        End With


                    Case TypeOf Ctrl Is GrapeCity.Win.Editors.GcDateTime
                        With CType(Ctrl, GrapeCity.Win.Editors.GcDateTime)
                            .Text = ""
                            .ReadOnly = False
                            .TabStop = True
                        End With

                    Case TypeOf Ctrl Is GrapeCity.Win.Editors.GcComboBox
                        With CType(Ctrl, GrapeCity.Win.Editors.GcComboBox)
                            ' Combos go to their first item, or to no selection when they have no
                            ' items.
                            If .Items.Count > 0 Then
                                .SelectedIndex = 0
                            Else
                                .SelectedIndex = -1
                            End If
                            .ReadOnly = False
                            .TabStop = True
                        End With

                    ' Only Panel and GroupBox containers, and types derived from them, are
                    ' recursed into; other container types keep their children's values.
                    Case TypeOf Ctrl Is Panel, TypeOf Ctrl Is GroupBox
                        'パネルかグループボックスであった場合再起呼び出し！
                        Call InitContainer(Ctrl)

                End Select
            Next 'Each Control


        Catch ex As Exception

            ' Frame 0 names InitContainer in the message, whatever nesting depth failed.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            'エラーメッセージ出力処理
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
#End Region
#Region "項目個別処理"
#Region "コード入力"
    ''     //////////////////////////////////////////////////////////////
    ''
    Private Sub txtEigTntCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEigTntCd.KeyDown, txtSihskCd.KeyDown

        ' Shared by the two code boxes: Enter with text moves focus to the next control, and Enter
        ' on an empty box opens the lookup as if F4 were pressed.
        If e.KeyCode = Keys.Enter Then
            If CType(sender, Control).Text <> "" Then
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            Else
                ' The cast requires the sender to be a Ctl_GcCdBox, which holds for both boxes
                ' this handler is wired to.
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

#End Region
#End Region
End Class

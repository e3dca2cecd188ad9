Partial Public Class FRM_D06_001
    Inherits MiteRio.FRM_COM01_001

#Region "変数"

#End Region

#Region "コントロール"

    '　右クリックメニュー用　行挿入
    '　右クリックメニュー用　行上へ移動
    '　右クリックメニュー用　行下へ移動
#End Region


#Region "画面初期化"

    ''' <summary>項目スキップの設定</summary>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless a path below sets it. A read failure other than
        ' Com01Err.Inv leaves -255 and a message, while Inv returns 0 with no control changed.
        SkipSetting_By_C11_KOUMOKU = -255

        Dim intRtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim dsData As DataSet = Nothing

        Dim strItemNm As String

        Try

            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT"
            strSQL = strSQL & " A.* "
            strSQL = strSQL & "FROM"
            strSQL = strSQL & " C11_KOUMOKU AS A "
            strSQL = strSQL & "WHERE"
            strSQL = strSQL & " A.DEN_BNR_CD = '4' AND"
            strSQL = strSQL & " A.CHECK_FL = 1 AND"
            strSQL = strSQL & " A.SIYO_KBN = 1 AND"
            ' Single quotes in the company code are doubled so the value cannot end the SQL
            ' literal early.
            strSQL = strSQL & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "      '会社コードを参照

            dsData = New DataSet
            ' Only rows for slip class '4' with CHECK_FL and SIYO_KBN both 1, for the current
            ' company, name an item to skip.
            intRtn = gcnnMain.ExecuteAdapter(strSQL, dsData, "")
            If intRtn <> Com01Def.Com01Err.Suc Then
                If intRtn = Com01Def.Com01Err.Inv Then
                    SkipSetting_By_C11_KOUMOKU = 0
                Else
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                End If
                Exit Try
            End If

            With dsData
                For i As Integer = 0 To .Tables(0).Rows.Count - 1
                    ' Trim lets padded KOUMOKU values still match a case, and names with no case
                    ' are ignored. A null KOUMOKU makes CStr throw, which ends the loop and
                    ' returns -255 with the items read so far already applied.
                    strItemNm = Trim(CStr(.Tables(0).Rows(i)("KOUMOKU")))
                    Select Case strItemNm
                        'データセットの「項目」からコントロールを求める
                        'DB名は "C11_KOUMOKU" 項目名は KOUMOKU
                        Case "SIME_TYPE"                            '画面.締処理種類
                            ' Skipping only takes the control out of the Tab order. Visible and
                            ' Enabled are not changed here.
                            cboSimeType.TabStop = False
                        Case "TAX_PROC_FL"                          '画面.税処理区分
                            cboTaxProcFl.TabStop = False
                        Case "TOKSK_NM1"                            '画面.得意先名１
                            txtTokskNm1.TabStop = False
                        Case "TOKSK_NM2"                            '画面.得意先名２
                            txtTokskNm2.TabStop = False
                        Case "GENBA_CD"                             '画面.現場コード
                            txtGenbaCd.TabStop = False
                        Case "GENBA_NM1"                            '画面.現場名１
                            txtGenbaNm1.TabStop = False
                        Case "GENBA_NM2"                            '画面.現場名２
                            txtGenbaNm2.TabStop = False
                        Case "POST_NO"                              '画面.現場郵便番号
                            txtPostNo.TabStop = False
                        Case "ADR1"                                 '画面.現場住所1
                            txtAdr1.TabStop = False
                        Case "ADR2"                                 '画面.現場住所2
                            txtAdr2.TabStop = False
                        Case "TELNO"                                '画面.現場電話番号
                            txtTelNo.TabStop = False
                        Case "DEN_YMD"                              '画面.伝票日付
                            txtDenYmd.TabStop = False
                        Case "START_YMD"                            '画面.開始日付
                            txtStartYmd.TabStop = False
                        Case "HAIT_YMD"                             '画面.配車日付
                            txtHaitYmd.TabStop = False
                        Case "HAIT_TIME"                            '画面.配車時間
                            txtHaitTime.TabStop = False
                        Case "SIME_YMD_FL"                          '画面.締年月日フラグ
                            ' The closing-date item covers both radio buttons and the date box,
                            ' and the flag keeps that state on the form.
                            radSimeYmdFirst_SimeSitei.TabStop = False
                            radSimeYmdFirst_UriKijun.TabStop = False
                            txtSimeYmd.TabStop = False
                            m_IsSkip_SimeYmdState = True
                        Case "TAN_CD"                               '画面.担当者コード
                            txtTanCd.TabStop = False
                        Case "UNSO_TAN_CD"                          '画面.運送者担当者コード
                            txtUnsoTanCd.TabStop = False
                        Case "GOTANTOU_CD"                          '画面.伝票御担当者コード
                            txtGotantouCd.TabStop = False
                        Case "GOTANTOU"                             '画面.御担当者
                            txtGotantou.TabStop = False
                        Case "TOKSK_TNO"                            '画面.得意先TNO
                            txtTokskTno.TabStop = False
                        Case "KENMEI"                               '画面.件名
                            txtKenmei.TabStop = False
                        Case "TEKI_CD"                              '画面.摘要コード
                            txtTekiCd.TabStop = False
                        Case "TEKI_NM"                              '画面.摘要名
                            txtTekiNm.TabStop = False
                        Case "MEMO"                                 '画面.メモ
                            btnMemo.TabStop = False

                        ' Grid items set IsSkip on a field of m_SpdInfo.Fld, so their column stays
                        ' shown. Indices 0, 2, 3 and 5 are never set here, and 27 is the highest,
                        ' matching the 0 to 27 loop in SpdInitialize.
                        Case "DENKU_CD"                             'スプレッド.伝区
                            'スプレッド列項目の非表示ではなく、入力スキップを設定する
                            m_SpdInfo.Fld(fldId.DENKU_RM).IsSkip = True
                        Case "HIN_NM1"                              'スプレッド.品名
                            m_SpdInfo.Fld(fldId.HIN_NM1).IsSkip = True
                        Case "SOUKO_CD"                             'スプレッド.倉庫
                            m_SpdInfo.Fld(fldId.SOUKO_RM).IsSkip = True
                        Case "SUR"                                  'スプレッド.数量
                            m_SpdInfo.Fld(fldId.SUR).IsSkip = True
                        Case "TANI_NM"                              'スプレッド.単位
                            m_SpdInfo.Fld(fldId.TANI_NM).IsSkip = True
                        Case "HIN_SYU_CD"                           'スプレッド.品種
                            m_SpdInfo.Fld(fldId.HIN_SYU_RM).IsSkip = True
                        Case "HENK_YMD"
                            m_SpdInfo.Fld(fldId.HENK_YMD).IsSkip = True
                        Case "HAIT_KBN"
                            m_SpdInfo.Fld(fldId.HAIT_KBN_NM).IsSkip = True
                        Case "TUKISU"
                            m_SpdInfo.Fld(fldId.TUKISU).IsSkip = True
                        Case "NISSU"
                            m_SpdInfo.Fld(fldId.NISSU).IsSkip = True
                        Case "IDLE_VALID_FL"
                            m_SpdInfo.Fld(fldId.IDLE_VALID_FL_NM).IsSkip = True
                        Case "HOSYO_NISSU"
                            m_SpdInfo.Fld(fldId.HOSYO_NISSU).IsSkip = True
                        Case "GENTANKA"
                            m_SpdInfo.Fld(fldId.GENTANKA).IsSkip = True
                        Case "GENKA"
                            m_SpdInfo.Fld(fldId.GENKA).IsSkip = True
                        Case "TANKA"
                            m_SpdInfo.Fld(fldId.TANKA).IsSkip = True
                        Case "KIN"
                            m_SpdInfo.Fld(fldId.KIN).IsSkip = True
                        Case "KIHON_GENTANKA"
                            m_SpdInfo.Fld(fldId.KIHON_GENTANKA).IsSkip = True
                        Case "KIHON_GENKA"
                            m_SpdInfo.Fld(fldId.KIHON_GENKA).IsSkip = True
                        Case "KIHON_TANKA"
                            m_SpdInfo.Fld(fldId.KIHON_TANKA).IsSkip = True
                        Case "KIHON_KIN"
                            m_SpdInfo.Fld(fldId.KIHON_KIN).IsSkip = True
                        Case "SIRSK_CD"
                            m_SpdInfo.Fld(fldId.SIRSK_RM).IsSkip = True
                        Case "BIKOU"
                            m_SpdInfo.Fld(fldId.BIKOU).IsSkip = True
                        Case "CHECK_MK"
                            m_SpdInfo.Fld(fldId.CHECK_MK).IsSkip = True
                        Case "KAZEI_CD"
                            m_SpdInfo.Fld(fldId.KAZEI_RM).IsSkip = True

                        Case "IKKATUZEI"                            '画面.一括税
                            txtZeiSum.TabStop = False
                    End Select
                Next
            End With

            Return 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name.
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
               stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
               stFrame.GetMethod().Name
        Finally
            ' The dataset is disposed on every path. Errors from Dispose are swallowed so they
            ' cannot replace the return value or the message.
            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' パネルの縮小
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success, or -255 with PO_ErrMsg set if an exception occurs.
        ShrinkHeaderPanel = -255

        Dim ctlPanel As New Control
        Dim ctlPanelChild As New Control
        Dim flg_Hoji As Boolean
        Dim pos_Bottom As Integer = 0

        Try

            PO_ErrMsg = ""

            'すべてのパネルの可否をチェックする
            For Each ctlPanel In pnlHd.Controls
                ' Only direct children of pnlHd whose runtime type name is exactly Panel are
                ' handled. Subclasses of Panel and nested panels are left as they are.
                If ctlPanel.GetType.Name = "Panel" Then
                    flg_Hoji = False
                    ctlPanel.Visible = True
                    For Each ctlPanelChild In ctlPanel.Controls
                        ' Control.Visible also reads false while any parent is hidden, so the
                        ' panel is shown first and the result depends on pnlHd and its parents
                        ' being shown when this runs.
                        If ctlPanelChild.Visible = True Then
                            flg_Hoji = True
                            Exit For
                        End If
                    Next ctlPanelChild
                    ' A panel with no children, or with every child hidden, is hidden. Otherwise
                    ' it is shown again, so calling this again after child visibility changes
                    ' updates panels both ways.
                    If flg_Hoji = False Then
                        ctlPanel.Visible = False
                    Else
                        ctlPanel.Visible = True
                    End If
                End If
            Next ctlPanel

            'パネルの下部座標を求める
            For Each ctlPanel In pnlHd.Controls
                ' The bottom is taken in pnlHd coordinates over visible panels only. A lowest
                ' bottom of 180 gives grpHd a height of 217, and with no visible panel the height
                ' becomes 37.
                If ctlPanel.GetType.Name = "Panel" And ctlPanel.Visible = True Then
                    With ctlPanel
                        If (.Top + .Height) > pos_Bottom Then
                            pos_Bottom = .Top + .Height
                        End If
                    End With
                End If
            Next ctlPanel

            'ヘッダ部の表示高さを再設定する
            grpHd.Height = pos_Bottom + 37

            Return 0
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
               stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
               stFrame.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' スプレッド初期化
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success, or -255 with PO_ErrMsg set if an exception occurs.
        SpdInitialize = -255

        Dim i As Integer                                            'ループカウンタ
        Dim pblnColDisp() As Boolean
        Dim intRtnColCntDsp As Integer
        Dim intRtnColCnt As Integer
        Dim intCnt As Integer

        Try

            PO_ErrMsg = ""

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = System.Windows.Forms.DockStyle.Fill

            'フォーカスインジケータ設定
            SetFocusIndicator(spd1)

            'CTRL+SHIFT+ENTER キーを無効にする
            ChangeInputmap(spd1)
            'CTRL+Aキーを無効にする
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spd1_Main
                'R1C1モードを設定
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                'セルの選択単位をCellにする
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' Index -1 applies to all rows. Row and header row heights are fixed so users
                ' cannot resize them.
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                ' Columns from ColCnt_Dsp to ColCnt_All - 1 exist but are always hidden. For
                ' example, ColCnt_Dsp 30 and ColCnt_All 35 hide columns 30 to 34.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '列が表示するかをチェックする配列を動的に確保する
                ReDim pblnColDisp(m_SpdInfo.ColCnt_Dsp - 1)
                ' ColCnt_Dsp must be at least 1 for this array to hold any column.
                For i = 0 To UBound(pblnColDisp)
                    '初期値はFalse
                    pblnColDisp(i) = False
                Next i

                ' Only fields 0 to 27 are checked. A displayed field marks columns Retu through
                ' Retu + ColSpan - 1, so Retu 4 with ColSpan 2 marks columns 4 and 5. A span past
                ' ColCnt_Dsp - 1 throws, and the method then returns -255.
                For intCnt = 0 To 27
                    With m_SpdInfo.Fld(intCnt)
                        '表示フィールドなら列を表示するようマークする
                        If .IsDisp = True Then
                            intRtnColCntDsp = .Retu
                            intRtnColCnt = .Retu + .ColSpan - 1
                            For i = intRtnColCntDsp To intRtnColCnt
                                pblnColDisp(i) = True
                            Next i
                        End If
                    End With
                Next

                'マークした列のみ表示する
                For i = 0 To UBound(pblnColDisp)
                    ' Columns not covered by any displayed field are hidden. This loop never shows
                    ' a column that is already hidden.
                    If pblnColDisp(i) = False Then
                        spd1_Main.Columns(i).Visible = False
                    End If
                Next i
            End With

            Return 0
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
               stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
               stFrame.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 行移動メニュー用
    ''' </summary>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, _
                                       ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success, or -255 with PO_ErrMsg set if an exception occurs. The editor is
        ' moved before the menus are set.
        ChangeMenuEnabled = -255

        Dim intCurRow_Start As Integer      '選択軸行
        Dim intGetRow_Start As Integer      '最小行
        Dim intMaxRow As Integer            '最大行

        Try
            PO_ErrMsg = ""

            ' Integer division rounds each row down to the first row of its tier. With DanSuu 2,
            ' m_curRow 5 and PI_Row 8, the editor reopens at row 5 + (8 - 4) = 9, keeping the same
            ' offset within the tier and the same column.
            intCurRow_Start = (m_curRow \ m_SpdInfo.DanSuu) * m_SpdInfo.DanSuu
            intGetRow_Start = (PI_Row \ m_SpdInfo.DanSuu) * m_SpdInfo.DanSuu
            '行が移動すれば、マイナス若しくはプラスとなる　移動してない場合はzero
            HideEditor(True)
            ShowEditor(m_curRow + (intGetRow_Start - intCurRow_Start), m_curCol, True, False)

            '段の行数を超えた場合は段で制御
            intMaxRow = spd1_Main.RowCount - 1
            ' When rows may be added, the last tier is left out of the range for insert and move.
            ' For example, RowCount 10 and DanSuu 2 give intMaxRow 7 with RowAdd and 9 without.
            If m_GamenKyoka.RowAdd = True Then
                intMaxRow = intMaxRow - m_SpdInfo.DanSuu
            End If

            '画面操作許可が入力可と入力不可で行挿入の制御を行う
            If (m_GamenKyoka.EditValue = True AndAlso m_GamenKyoka.RowAdd = True) Then
                '最終行以下においては挿入メニューを有効にする
                If PI_Row <= intMaxRow Then
                    ' Insert is enabled only when both EditValue and RowAdd are set and the row is
                    ' within intMaxRow.
                    mnuRowIns.Enabled = True
                Else
                    mnuRowIns.Enabled = False
                End If
            Else
                mnuRowIns.Enabled = False
            End If

            ' Move up is enabled only with both edit and move permission, and never for a row in
            ' the first tier.
            If (m_GamenKyoka.EditValue = True AndAlso m_GamenKyoka.RowMov = True) Then
                '先頭の段より後で、最終行以下においては移動メニューを有効にする
                If PI_Row > m_SpdInfo.DanSuu - 1 AndAlso PI_Row <= intMaxRow Then
                    mnuRowUp.Enabled = True
                Else
                    mnuRowUp.Enabled = False
                End If
            Else
                mnuRowUp.Enabled = False
            End If

            ' Move down needs one full tier below the row within intMaxRow. With intMaxRow 7 and
            ' DanSuu 2, only rows 0 to 5 qualify.
            If (m_GamenKyoka.EditValue = True AndAlso m_GamenKyoka.RowMov = True) Then
                '０以上で、データの一番最後の一つ前まで
                If PI_Row >= 0 AndAlso PI_Row <= (intMaxRow - m_SpdInfo.DanSuu) Then
                    mnuRowDown.Enabled = True
                Else
                    mnuRowDown.Enabled = False
                End If
            Else
                mnuRowDown.Enabled = False
            End If

            Return 0
        Catch ex As Exception
            Dim stFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
              stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
              stFrame.GetMethod().Name
        End Try

    End Function

#End Region

End Class

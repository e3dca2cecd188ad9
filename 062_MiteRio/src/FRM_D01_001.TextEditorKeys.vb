' Handles keys for two in-grid text editors that edit the current record of spd1_Main: one for
' code fields (txtEditorStr_Cd) and one for name and remark fields (txtEditorStr_Nm). The editor's
' Tag and the key pressed choose what happens. F3 starts another program or list, F4 or Space open
' FK02 search dialogs and write the chosen values back through CellUpdateFromEditor, Ctrl+F copies
' from the record above, and any key left unhandled goes on to FncItiranKeyDown. Both handlers
' find the current record by rounding m_curRow down to a multiple of m_SpdInfo.DanSuu, and they
' share form state such as m_MeisaiInput_Hin, m_MeisaiInput_Sirsk and m_MeisaiInput_Souko. A
' full-width space typed into the code editor is turned into a Space KeyDown, and any exception is
' shown as a warning box.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D01_001
	Inherits FRM_COM01_001

    '*記述はじめ
    '*記述おわり

    '*移送元 ベース１KEYDOWN
    '*移送先 ベース１KEYDOWN
    Private Sub txtEditorStr_Cd_KeyDown(
    ByVal sender As System.Object,
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

        '移送元 おわり
        '-ADD
        Dim sTMsg As String = ""
        ' The text is captured before any branch runs. If the Enter lookup below fails and clears
        ' the editor, the text the user typed is still what goes into gusrFK02_HinCdTop for the
        ' multi-select search.
        Dim sSearchKey As String = txtEditorStr_Cd.Text
        '-ADD-終了

        Try
            ' Each record spans DanSuu grid rows, so this rounds the current row down to the first
            ' row of its record. For example, DanSuu 3 and m_curRow 7 give 7 - 1 = 6. Field cells
            ' are then addressed as nCurRowTop + Dan.
            Dim nCurRowTop As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' A branch that sets e.Handled keeps the key from reaching FncItiranKeyDown at the
            ' end. Keys that are not matched, or are matched but refused (read-only editor, no
            ' permission, failed search), fall through to the list key handling.
            Select Case e.KeyCode
                Case Keys.F3
                    ' The Tag holds the field id of the cell being edited, and only tag 4 reacts
                    ' to F3.
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 4 '商品
                            ' Without permission e.Handled stays False, so F3 still goes on to
                            ' FncItiranKeyDown.
                            If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                                e.Handled = True
                                Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                            End If
                    End Select
                ' Space is listed here so that the full-width space redirected from the KeyPress
                ' handler opens the same search.
                Case Keys.F4, Keys.Space
                    '実行
                    Select Case CInt(txtEditorStr_Cd.Tag)
                        Case 4 '商品
                            ' A read-only editor leaves F4 or Space unhandled, so the key is
                            ' passed to FncItiranKeyDown.
                            If txtEditorStr_Cd.ReadOnly = False Then
                                e.Handled = True

                                '検索条件をセット(画面で指定が無くても自動で設定)
                                With FK02.gusrFK02_SearchCondHin
                                    ' Initialize clears the shared condition first so that nothing
                                    ' from an earlier search carries over. After that, at most one
                                    ' of JigyouCd or TokskCd is filled, depending on the FK01
                                    ' setting, and neither is filled when the setting matches
                                    ' neither value.
                                    .Initialize()

                                    If FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                        .JigyouCd = Me.m_Tanto.JIGYOU_CD
                                    ElseIf FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                        .TokskCd = txtTokskCd.Text
                                    End If

                                    .SyokeihiCheckOn = 1
                                    .SyokeihiLockOn = 3
                                    '-ADD
                                    .Hyoji_SiteiSirsk = True
                                    '-ADD-終了
                                End With
                                '-ADD
                                FK02.gusrFK02_HinCdTop = sSearchKey '検索キーを待避
                                '-ADD-終了

                                Dim iCnt As Integer = FK02_SearchMulti_Hin(FK02.gusrFK02_SearchCondHin, FK02.FK02Siyokbn.SiyoOn)
                                ' A return of 0 means a selection was made. Any other result
                                ' leaves the grid untouched, but the key stays handled.
                                If iCnt = 0 Then
                                    spd1.SuspendLayout()
                                    ' The selected items are walked from last to first, and each
                                    ' is written into the current record through the editor. After
                                    ' every index except 0, SpdAddNewRow is called with the same
                                    ' nCurRowTop, so index 0 is written last and no row is added
                                    ' after it. With three items the order is 2, add, 1, add, 0.
                                    For nI As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                        m_MeisaiInput_Hin = gusrFK02Multi_Hin(nI)
                                        With txtEditorStr_Cd
                                            .Text = m_MeisaiInput_Hin.HIN_CD
                                            .Modified = True

                                            ' m_MeisaiInput_Hin is assigned just before this call,
                                            ' so the shared selected-item state matches the code
                                            ' being applied.
                                            CellUpdateFromEditor(Nothing)

                                            ' A non-empty KANRI_NO is written straight into the
                                            ' KIKAKU cell of the current record, after the update
                                            ' from the editor.
                                            If m_MeisaiInput_Hin.KANRI_NO <> "" Then
                                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                                    SetCellValue_String(spd1_Main, nCurRowTop + .Dan, .Retu, m_MeisaiInput_Hin.KANRI_NO, True)
                                                End With
                                            End If
                                            If nI <> 0 Then
                                                Call SpdAddNewRow(nCurRowTop)
                                            End If
                                        End With
                                    Next nI
                                    ' Layout is resumed here on success. The Finally block resumes
                                    ' it again in case an exception skips this line.
                                    spd1.ResumeLayout()

                                    '端数行必要に応じて削除
                                    '+++++++++++++++++++
                                    Call SpdReNumber()
                                    '+++++++++++++++++++
                                    txtEditorStr_Cd.Modified = False
                                End If
                            End If
                        ' Tag 24 searches with the typed text as the key and m_sKnskInitJigyouCd
                        ' as the last argument.
                        Case 24 '退避品
                            If txtEditorStr_Cd.ReadOnly = False Then
                                e.Handled = True
                                '汎用検索
                                If FK02.FK02_Search_Sirsk(
                                txtEditorStr_Cd.Text, True, FK02.FK02Siyokbn.SiyoOn, _
                                 m_sKnskInitJigyouCd) = 0 Then
                                    ' On success the whole selected record is kept in
                                    ' m_MeisaiInput_Sirsk, but only its SIRSK_CD goes into the
                                    ' editor.
                                    Me.m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk
                                    With txtEditorStr_Cd
                                        .Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                        .Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Cd.Modified = False
                                    End With
                                End If
                            End If
                    End Select
                Case Keys.Return
                    If txtEditorStr_Cd.ReadOnly = False Then
                        Select Case CInt(txtEditorStr_Cd.Tag)
                            Case 4 '商品
                                ' The lookup runs only when the user has changed the text. An
                                ' unmodified code skips straight to the empty-text check below.
                                If txtEditorStr_Cd.Modified = True Then
                                    If txtEditorStr_Cd.Text <> "" Then
                                        'フォーカスOUT時の取得（あいまい検索）
                                        If FK02.FK02_Search_Hin(txtEditorStr_Cd.Text, False, Nothing, FK02.FK02Siyokbn.SiyoOn) = 0 Then
                                            m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                                            With txtEditorStr_Cd
                                                .Text = FK02.gusrFK02_Hin.HIN_CD
                                                .Modified = True
                                                Call CellUpdateFromEditor(Nothing)
                                                txtEditorStr_Cd.Modified = False
                                            End With
                                        Else
                                            txtEditorStr_Cd.Text = ""
                                            m_MeisaiInput_Hin.Initialize()
                                        End If
                                    End If
                                End If

                                ' Reached with empty text either when the editor was empty to
                                ' begin with or when the lookup above failed. With a valid code,
                                ' e.Handled stays False and Enter goes on to FncItiranKeyDown.
                                If txtEditorStr_Cd.Text = "" Then
                                    e.Handled = True

                                    '検索条件をセット(画面で指定が無くても自動で設定)
                                    With FK02.gusrFK02_SearchCondHin
                                        .Initialize()

                                        If FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.TanJigyou Then
                                            .JigyouCd = Me.m_Tanto.JIGYOU_CD
                                        ElseIf FK01.gunyKNSK_INIT_URI_HIN = FKDef.genmKnskInitUriHin.Toksk Then
                                            .TokskCd = txtTokskCd.Text
                                        End If

                                        .SyokeihiCheckOn = 1
                                        .SyokeihiLockOn = 3
                                        '-ADD
                                        .Hyoji_SiteiSirsk = True
                                        '-ADD-終了
                                    End With
                                    '-ADD
                                    FK02.gusrFK02_HinCdTop = sSearchKey '検索キーを待避
                                    '-ADD-終了

                                    Dim iCnt As Integer = FK02_SearchMulti_Hin(FK02.gusrFK02_SearchCondHin, FK02.FK02Siyokbn.SiyoOn)
                                    If iCnt = 0 Then
                                        spd1.SuspendLayout()
                                        For nI As Integer = gusrFK02Multi_Hin.Count - 1 To 0 Step -1
                                            m_MeisaiInput_Hin = gusrFK02Multi_Hin(nI)
                                            With txtEditorStr_Cd
                                                .Text = m_MeisaiInput_Hin.HIN_CD
                                                .Modified = True

                                                CellUpdateFromEditor(Nothing)

                                                If m_MeisaiInput_Hin.KANRI_NO <> "" Then
                                                    With m_SpdInfo.Fld(fldId.KIKAKU)
                                                        SetCellValue_String(spd1_Main, nCurRowTop + .Dan, .Retu, m_MeisaiInput_Hin.KANRI_NO, True)
                                                    End With
                                                End If
                                                If nI <> 0 Then
                                                    Call SpdAddNewRow(nCurRowTop)
                                                End If
                                            End With
                                        Next nI
                                        spd1.ResumeLayout()

                                        '端数行必要に応じて削除
                                        '+++++++++++++++++++
                                        Call SpdReNumber()
                                        '+++++++++++++++++++
                                        txtEditorStr_Cd.Modified = False
                                    End If
                                End If
                        End Select
                    End If
                Case Keys.F
                    ' Only Ctrl+F without Alt or Shift is handled, and only when a record exists
                    ' above. The check nCurRowTop >= DanSuu rules out the first record, whose rows
                    ' start at 0.
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift AndAlso nCurRowTop >= m_SpdInfo.DanSuu Then
                        Select Case CInt(txtEditorStr_Cd.Tag)
                            Case 24 '退避品
                                e.Handled = True

                                ' Initialize clears the shared record before only SIRSK_CD and
                                ' SIRSK_RM are copied in, so other fields from an earlier
                                ' selection do not carry over.
                                m_MeisaiInput_Sirsk.Initialize()

                                ' The previous record starts at nCurRowTop - DanSuu. For example,
                                ' DanSuu 2 and nCurRowTop 4 read the SIRSK_CD cell at row 2 + Dan.
                                m_MeisaiInput_Sirsk.SIRSK_CD = GetCellValue_String(Me.spd1_Main, nCurRowTop - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.SIRSK_CD).Dan, m_SpdInfo.Fld(fldId.SIRSK_CD).Retu)
                                m_MeisaiInput_Sirsk.SIRSK_RM = GetCellValue_String(Me.spd1_Main, nCurRowTop - m_SpdInfo.DanSuu + m_SpdInfo.Fld(fldId.SIRSK_RM).Dan, m_SpdInfo.Fld(fldId.SIRSK_RM).Retu)
                                With txtEditorStr_Cd
                                    .Text = m_MeisaiInput_Sirsk.SIRSK_CD
                                    .Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Cd.Modified = False
                                End With
                        End Select
                    End If
            End Select
            ' Reached after every branch, including keys the Select does not list.
            If e.Handled = False Then
                '一覧キー処理
                FncItiranKeyDown(sender, e)
            End If
        Catch ex As Exception
            ' The StackTrace is created inside this handler, so frame 0 is the handler itself
            ' rather than the method that threw. The message therefore names this event handler.
            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            sTMsg = ex.Message & vbCrLf & vbCrLf _
                & oFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & oFrame.GetMethod().Name
        Finally
            ' This runs even when an exception occurs between SuspendLayout and ResumeLayout, and
            ' also for keys that never suspended layout. Its own Try keeps a failure here from
            ' blocking the warning below.
            Try
                spd1.ResumeLayout()     '20121011
            Catch exT As Exception
            End Try
            ' The warning is shown only after layout has been resumed.
            If sTMsg <> "" Then
                MessageBox.Show(sTMsg, C_GAMEN_NAME, MessageBoxButtons.OK _
                    , MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '*移送元 ベース１KEYPRESS
    '*移送先 ベース１KEYPRESS
    Private Sub txtEditorStr_Cd_KeyPress(
    ByVal sender As System.Object,
    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles txtEditorStr_Cd.KeyPress

        '全角スペースはスペースキーとして処理
        If CStr(e.KeyChar) = ChrW(&H3000) Then
            ' Setting Handled stops the full-width space from being inserted into the text.
            e.Handled = True
            ' The new args carry only Keys.Space with no modifiers, so KeyDown takes its F4/Space
            ' branch. If that branch does not handle the key, FncItiranKeyDown receives this
            ' Space.
            Dim fevent As New KeyEventArgs(Keys.Space)
            Call txtEditorStr_Cd_KeyDown(sender, fevent)
        End If
    End Sub

    '*移送元 ベース２（コメント）KEYDOWN
    '*移送先 ベース２（コメント）KEYDOWN
    Private Sub txtEditorStr_Nm_KeyDown(
    ByVal sender As System.Object,
    ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        '移送元 おわり
        Dim sTMsg As String = ""
        Dim nCurRowTop As Integer
        Dim bEditable As Boolean = False
        Dim sCurHinCd As String = ""
        Dim sSouCd As String = ""
        Dim sHinCd As String = ""
        Dim sHinRm As String = ""
        '20120531
        Try
            nCurRowTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' The Tag is used directly as the field index to find the edited cell. Whether that
            ' cell is editable gates the tag 7 actions for F4/Space and for Delete/Back, while F3
            ' ignores it.
            With m_SpdInfo.Fld(CInt(txtEditorStr_Nm.Tag))
                bEditable = GetCellState_Editable(spd1_Main, nCurRowTop + .Dan, .Retu)
            End With
            Select Case e.KeyCode
                Case Keys.F3
                    '１ボタンで直接コールする場合の処理を記述します。
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 7
                            ' Handled is set before any check, so F3 on tag 7 never reaches
                            ' FncItiranKeyDown, even when no list is opened.
                            e.Handled = True
                            With m_SpdInfo.Fld(fldId.HIN_CD)
                                sCurHinCd = GetCellValue_String(Me.spd1_Main, nCurRowTop + .Dan, .Retu)
                            End With
                            With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                sSouCd = GetCellValue_String(Me.spd1_Main, nCurRowTop + .Dan, .Retu)
                            End With

                            Dim iID As Integer
                            '-Mod
                            With m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI)
                                ' A 0 in Hin_ZAIKO_YOUHI ends the handler without showing a list.
                                ' Exit Sub still runs the Finally block. Of the two lists below,
                                ' only the product schedule list also receives the warehouse code.
                                iID = GetCellValue_Integer(Me.spd1_Main, nCurRowTop + .Dan, .Retu)
                            End With
                            '-Mod-終了
                            If iID = 0 Then
                                Exit Sub
                            Else
                                Dim bFixFlag As Boolean = False
                                With m_SpdInfo.Fld(fldId.Hin_TANPIN_FL)
                                    bFixFlag = GetCellValue_Boolean(spd1_Main, nCurRowTop + .Dan, .Retu)
                                End With
                                ' The flag in Fld(55) chooses the list. Both lists take the
                                ' product code from Fld(4) and the date from txtHaitYmd.
                                If bFixFlag = True Then
                                    '貸出在庫一覧
                                    Call KickKizaiLst(sCurHinCd, txtHaitYmd.Text)
                                Else
                                    '商品予定一覧：希望納品日付をセット
                                    Call KickHinYoteiLst(sCurHinCd, sSouCd, txtHaitYmd.Text)
                                End If
                            End If
                    End Select
                Case Keys.F4, Keys.Space
                    '実行
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 5 '備考
                            Dim sKikakuId_Hi As String = ""
                            With m_SpdInfo.Fld(fldId.DENKU_CD)
                                sKikakuId_Hi = GetCellValue_String(Me.spd1_Main, nCurRowTop + .Dan, .Retu)
                            End With
                            ' Only F4 with "C90" in the DENKU_CD cell opens the search. Space, or
                            ' any other value, leaves e.Handled False and the key goes to
                            ' FncItiranKeyDown.
                            If (e.KeyCode = Keys.F4 AndAlso sKikakuId_Hi = "C90") Then
                                '特殊：汎用検索の表示
                                e.Handled = True

                                ' The search starts from an empty key, and the chosen TEKI_NM
                                ' replaces the whole editor text.
                                If FK02.FK02_Search_Tekiyou("", True) = 0 Then
                                    With txtEditorStr_Nm
                                        .Text = FK02.gusrFK02_Tekiyou.TEKI_NM
                                        .Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Nm.Modified = False
                                    End With
                                End If
                            End If
                        Case 7 '倉庫
                            If bEditable Then
                                e.Handled = True
                                With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                    sSouCd = GetCellValue_String(Me.spd1_Main, nCurRowTop + .Dan, .Retu)
                                End With
                                ' The search starts from the SOUKO_CD already stored in the
                                ' record, not from the editor text, which holds a name.
                                If FK02.FK02_Search_Souko(sSouCd, True, FK02.FK02Siyokbn.SiyoOn, True) = 0 Then
                                    Me.m_MeisaiInput_Souko = FK02.gusrFK02_Souko
                                    With txtEditorStr_Nm
                                        ' The editor receives SOUKO_RM, while the full record is
                                        ' kept in m_MeisaiInput_Souko.
                                        .Text = m_MeisaiInput_Souko.SOUKO_RM
                                        .Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Nm.Modified = False
                                    End With
                                End If
                            End If
                    End Select
                Case Keys.Delete, Keys.Back
                    Select Case CInt(txtEditorStr_Nm.Tag)
                        Case 7
                            If bEditable Then
                                ' With an empty editor the key is left unhandled and falls through
                                ' to FncItiranKeyDown.
                                If txtEditorStr_Nm.Text <> "" Then
                                    e.Handled = True
                                    ' One Delete or Backspace clears the whole warehouse value
                                    ' rather than one character. The shared record is reset before
                                    ' the cell update runs.
                                    m_MeisaiInput_Souko.Initialize()
                                    With txtEditorStr_Nm
                                        .Text = ""
                                        .Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorStr_Nm.Modified = False
                                    End With
                                End If
                            End If
                    End Select
                Case Keys.F
                    '20120531
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift AndAlso nCurRowTop >= m_SpdInfo.DanSuu Then
                        Select Case CInt(txtEditorStr_Nm.Tag)
                            Case 5 '備考
                                e.Handled = True
                                With m_SpdInfo.Fld(fldId.HIN_NM1)
                                    ' The previous record's HIN_NM1 is copied into this remark
                                    ' editor; despite its name, sHinCd holds that text.
                                    sHinCd = GetCellValue_String(Me.spd1_Main, nCurRowTop - m_SpdInfo.DanSuu + .Dan, .Retu)
                                End With
                                With txtEditorStr_Nm
                                    .Text = sHinCd
                                    .Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End With
                            Case 25 '商品摘要
                                e.Handled = True
                                With m_SpdInfo.Fld(fldId.BIKOU)
                                    ' Tag 25 copies the previous record's BIKOU cell, using the
                                    ' same row arithmetic as above.
                                    sHinRm = GetCellValue_String(Me.spd1_Main, nCurRowTop - m_SpdInfo.DanSuu + .Dan, .Retu)
                                End With
                                With txtEditorStr_Nm
                                    .Text = sHinRm
                                    .Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End With
                        End Select
                    End If
            End Select
            If e.Handled = False Then
                '一覧キー処理
                Call FncItiranKeyDown(sender, e)
            End If
        Catch ex As Exception
            Dim oFrame As StackFrame = New StackTrace().GetFrame(0)
            sTMsg = ex.Message & vbCrLf & vbCrLf _
                & oFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & oFrame.GetMethod().Name
        Finally
            ' Unlike the code editor, this handler never suspends layout, so its Finally only
            ' shows the message.
            If sTMsg <> "" Then
                MessageBox.Show(sTMsg, C_GAMEN_NAME, MessageBoxButtons.OK _
                    , MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
End Class

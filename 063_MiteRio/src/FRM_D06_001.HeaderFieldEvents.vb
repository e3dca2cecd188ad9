' Header-field event handlers for a slip-entry form. Each code box (site, contact person, staff,
' transport staff, summary text) looks up a master record in one of two ways: an interactive
' search on F4/Space, or a direct lookup by code when Validating runs. The found fields are copied
' into the neighbouring boxes and labels. For most boxes, Enter goes through the same Validating
' logic before moving focus, so typing and picking end in the same display state. Lookups return
' their record through shared gusrFK02_* variables, and most accepted changes call
' ChangeKosinBtnStateToCanUse. Date, tax-mode and closing-type changes cascade into other dates,
' the tax-total display and the closing label, and two functions gather a web-report file path and
' receivable figures.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    ' 定数
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    ' メンバー変数の定義
    '----------------------------------------------------------------------

#Region "名前付き値と書式の定義"


    ''' <summary>
    ''' F3 starts the site master program without waiting, when permission allows. F4/Space opens
    ''' the site search. Enter pads the code, validates it and then moves focus.
    ''' </summary>
    Private Sub txtGenbaCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGenbaCd.KeyDown
        Select Case e.KeyCode
            Case Keys.F3
                If FK01_Kengen_CanUse(m_nKyokaKbn_GenbaMst) Then
                    e.Handled = True
                    Dim sParam As String = ""
                    If txtTokskCd.Text.Trim <> "" AndAlso txtGenbaCd.Text.Trim <> "" Then
                        ' Both codes present: they are joined with a space, e.g. customer 'A01'
                        ' and site '000123' give 'A01 000123'; otherwise only the customer code is
                        ' passed, possibly empty.
                        sParam = txtTokskCd.Text.Trim & " " & txtGenbaCd.Text.Trim
                    Else
                        sParam = txtTokskCd.Text.Trim
                    End If
                    KickMstExe_NoWait("現場登録", C_GENBAMST_PGID, C_GENBAMST_EXENAME, sParam)
                End If
            Case Keys.F4, Keys.Space
                ' For a read-only box the key is left unhandled, so no search opens.
                If txtGenbaCd.ReadOnly Then Exit Select
                e.Handled = True

                '現場検索
                If FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, True, _
                                     FK02Siyokbn.SiyoOn _
                                    ) _
                    <> 0 Then

                    ' Any non-zero return leaves every field and g_GenbaRec-driven display as it
                    ' was.
                    Exit Select
                End If
                '行情報の表示項目を更新
                g_GenbaRec = gusrFK02_Genba
                ' Fields are overwritten only when a different code was picked, so choosing the
                ' shown code again keeps names and addresses the user has edited.
                If txtGenbaCd.Text <> g_GenbaRec.GENBA_CD Then
                    With g_GenbaRec
                        txtGenbaCd.Text = .GENBA_CD
                        ' Flagging the box as modified makes the next Validating repeat the lookup
                        ' on this code and then reset the flag.
                        txtGenbaCd.Modified = True
                        txtGenbaNm1.Text = .GENBA_NM1
                        txtGenbaNm2.Text = .GENBA_NM2

                        txtPostNo.Text = .POST_NO
                        txtAdr1.Text = .ADR1
                        txtAdr2.Text = .ADR2

                        txtTelNo.Text = .TELNO
                        ' An empty contact name in the site record keeps whatever contact name is
                        ' already shown.
                        If .GOTANTOU <> "" Then
                            txtGotantou.Text = .GOTANTOU
                        End If

                        ChangeKosinBtnStateToCanUse()
                    End With
                End If

            Case Keys.Enter
                If txtGenbaCd.ReadOnly = False Then
                    e.Handled = True
                    If IsNumeric(txtGenbaCd.Text) Then
                        ' Numeric input is zero-padded to 6 characters, e.g. '123' becomes
                        ' '000123'; input with letters is left as typed.
                        txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, "0")
                    End If
                    ' Validating is called directly with no event args (its e is never read) so
                    ' the lookup finishes before focus leaves; holding Shift moves focus backward.
                    txtGenbaCd_Validating(sender, Nothing)
                    SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' 現場コードをValidatingする時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtGenbaCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGenbaCd.Validating
        Dim retCode As Integer
        Dim sErrMsg As String = ""
        Try
            ' Read-only boxes are skipped entirely, so a locked header keeps the values it was
            ' loaded with.
            If txtGenbaCd.ReadOnly Then Exit Sub

            '入力が数字のみの場合、６桁になるまでゼロ埋めする
            If IsNumeric(txtGenbaCd.Text) Then
                txtGenbaCd.Text = txtGenbaCd.Text.PadLeft(6, "0")
            End If
            ' The lookup runs only after a user edit or the F4 path's flag; Modified is reset at
            ' the end so an unchanged value is not looked up again on every focus change.
            If txtGenbaCd.Modified Then

                '行情報の初期化
                g_GenbaRec.Initialize()

                '現場検索
                If txtGenbaCd.Text <> "" Then
                    ' The third argument is False here and True on the F4 path; the customer code
                    ' narrows the lookup.
                    retCode = FK02_Search_Genba(txtTokskCd.Text, txtGenbaCd.Text, False, _
                                         FK02Siyokbn.SiyoOn _
                                        )

                    ' Results 0 and 15 both count as a usable record; any other result leaves
                    ' g_GenbaRec initialized and the boxes showing what they held before.
                    If retCode = 0 Or retCode = 15 Then
                        g_GenbaRec = gusrFK02_Genba
                        '行情報の表示項目を更新
                        With g_GenbaRec
                            txtGenbaCd.Text = .GENBA_CD
                            txtGenbaCd.Modified = False
                            txtGenbaNm1.Text = .GENBA_NM1
                            txtGenbaNm2.Text = .GENBA_NM2

                            txtPostNo.Text = .POST_NO
                            txtAdr1.Text = .ADR1
                            txtAdr2.Text = .ADR2

                            txtTelNo.Text = .TELNO
                            If .GOTANTOU <> "" Then
                                txtGotantou.Text = .GOTANTOU
                            End If

                        End With
                    End If
                Else
                    ' An emptied code asks before clearing; answering No keeps the names and
                    ' address on screen while g_GenbaRec is already initialized.
                    If MessageBox.Show("コード以外の現場情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        txtGenbaNm1.Text = ""
                        txtGenbaNm2.Text = ""

                        txtPostNo.Text = ""
                        txtAdr1.Text = ""
                        txtAdr2.Text = ""

                        txtTelNo.Text = ""

                        ' The contact name falls back to the customer's default contact instead of
                        ' becoming blank.
                        txtGotantou.Text = g_Toksk.GOTANTOU
                    End If
                End If

                ' Runs for every modified value, found or not, so the update button becomes usable
                ' after any edit of the code.
                ChangeKosinBtnStateToCanUse()
                txtGenbaCd.Modified = False
            End If


        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this handler, so the message names this
            ' class and method.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The message is shown from Finally, so an exception in the lookup is reported instead
            ' of leaving the event handler.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F4/Space picks a contact person within the current customer and fills the code, the name and
    ''' the phone label. Enter validates the typed code and then moves focus.
    ''' </summary>
    Private Sub txtGotantouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGotantouCd.KeyDown

        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                If txtGotantouCd.ReadOnly Then Exit Select
                e.Handled = True
                '御担当者検索
                If FK02_Search_Gotantou(txtTokskCd.Text, txtGotantouCd.Text, True, _
                                     FK02Siyokbn.SiyoOn _
                                    ) _
                    <> 0 Then

                    Exit Select
                End If
                txtGotantouCd.Text = gusrFK02_Gotantou.GOTANTOU_CD
                txtGotantou.Text = gusrFK02_Gotantou.GOTANTOU_NM

                ' The phone is wrapped in parentheses, e.g. '123' shows as '( 123 )'; a blank
                ' phone clears the label.
                If gusrFK02_Gotantou.TEL.Trim <> "" Then
                    lblGotantouTel.Text = "( " & gusrFK02_Gotantou.TEL & " )"
                Else
                    lblGotantouTel.Text = ""
                End If
                ' Called after every successful pick, even when the same code is chosen again.
                ChangeKosinBtnStateToCanUse()

            Case Keys.Enter
                If txtGotantouCd.ReadOnly = False Then
                    e.Handled = True
                    txtGotantouCd_Validating(sender, Nothing)
                    SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Follows the same flow as the site code but without zero-padding. An emptied code clears the
    ''' code and the phone label but does not touch txtGotantou, so a typed free name stays.
    ''' </summary>
    Private Sub txtGotantouCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtGotantouCd.Validating
        Dim retCode As Integer
        Dim sErrMsg As String = ""
        Try
            If txtGotantouCd.ReadOnly Then Exit Sub

            If txtGotantouCd.Modified Then

                If txtGotantouCd.Text <> "" Then
                    retCode = FK02_Search_Gotantou(txtTokskCd.Text, txtGotantouCd.Text, False, _
                                         FK02Siyokbn.SiyoOn _
                                        )
                    ' As with the site lookup, 0 and 15 are accepted; other results keep the typed
                    ' code and leave the name and phone as they were.
                    If retCode = 0 Or retCode = 15 Then
                        txtGotantouCd.Text = gusrFK02_Gotantou.GOTANTOU_CD
                        txtGotantou.Text = gusrFK02_Gotantou.GOTANTOU_NM

                        If gusrFK02_Gotantou.TEL.Trim <> "" Then
                            lblGotantouTel.Text = "( " & gusrFK02_Gotantou.TEL & " )"
                        Else
                            lblGotantouTel.Text = ""
                        End If
                    End If
                Else
                    txtGotantouCd.Text = ""
                    lblGotantouTel.Text = ""
                End If

                ChangeKosinBtnStateToCanUse()
                ' Reset last so the texts written above do not trigger another lookup.
                txtGotantouCd.Modified = False
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub cboTaxProcFl_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTaxProcFl.KeyDown
        ' While the drop-down list is open all keys are left to the list, so Enter chooses an item
        ' there instead of moving on.
        If GetCustomControlIsDroppedDown(sender) Then
        Else
            Select Case e.KeyCode
                Case Keys.Enter
                    ' In Add_1 mode Enter here advances the form through SubModeAdd_2 instead of
                    ' moving focus.
                    If m_Mode = MyMode.Add_1 Then
                        e.Handled = True
                        Call SubModeAdd_2()
                    Else
                        e.Handled = True
                        SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)
                    End If
            End Select
        End If
    End Sub

    Private Sub cboTaxProcFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaxProcFl.SelectedIndexChanged
        ' The item's Tag carries the tax-processing value; it must be stored in m_Target first
        ' because Hyoji_ZeiSum reads it from there.
        m_Target.TAX_PROC_FL = cboTaxProcFl.SelectedItem.Tag
        Call Hyoji_ZeiSum()
        ' Totals are recalculated after the tax mode changes.
        RefreshTotal(-1)
    End Sub

    Private Sub cboSimeType_KeyDown(sender As Object, e As KeyEventArgs) Handles cboSimeType.KeyDown
        If GetCustomControlIsDroppedDown(sender) Then
        Else
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)
            End Select
        End If
    End Sub

    Private Sub cboSimeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSimeType.SelectedIndexChanged
        ' The closing label depends on the selected type, so it is rebuilt on every change, and
        ' SetPrintCheck(False) runs each time.
        Call Hyoji_LabelSimeBi()
        SetPrintCheck(False)
    End Sub

    ''' <summary>
    ''' Returns 0 when the web-report option is off (nothing set) or when all steps succeed, and
    ''' -255 on any failure with the reason in PO_ErrMsg. When the option is on, it switches the DB
    ''' connection and loads the storage account info. It then reads the report row for this program
    ''' and slip number and writes a download file name and a file-share URL into PI_HdNew.
    ''' </summary>
    Private Function GetWebReportPath(ByRef PI_HdNew As CLS_D06_Jyu.gtypJyuHd, ByRef PO_ErrMsg As String) As Integer
        Dim llSts As Integer = -255
        Try
            PO_ErrMsg = ""

            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                'Webレポート用にDBを切り替える
                If ConnectToWebReportDB(PO_ErrMsg) <> 0 Then
                    ' Each failing step leaves llSts at -255; the step's message is passed back
                    ' through PO_ErrMsg.
                    Exit Try
                End If

                'Webレポート用Azure接続情報を取得
                If GetWRAzureInfo(PO_ErrMsg) <> 0 Then
                    Exit Try
                End If

                Dim ds As DataSet = New DataSet
                '帳票のtblCHOBO_IDを取得する
                If GetWRChoboInfo("in", "", m_PgTableInfo.PG_ID, PI_HdNew.JDATA_NO, m_PgTableInfo.PG_NM _
                                       , ds, PO_ErrMsg, "1", "") <> 0 Then
                    Exit Try
                End If

                ' No row, or a blank CHOBO_ID, leaves FILE_PATH and AzureFilePath unchanged but
                ' still returns 0.
                If ds.Tables(0).Rows.Count <> 0 AndAlso CStr(ds.Tables(0).Rows(0)("CHOBO_ID")).Trim <> "" Then
                    ' The URL host is the storage user on the Azure file-share domain, followed by
                    ' contract id, 'in', program id and the uploaded file name, e.g. contract k1,
                    ' program P1 and file a.pdf give the path k1/in/P1/a.pdf.
                    Dim sPath As String = _
                        "https://" & m_WRAzureInfo.ST_USER & ".file.core.windows.net/" & _
                        gunyWR_KEIYAKU_ID & "/in/" & _
                        m_PgTableInfo.PG_ID & "/" & CStr(ds.Tables(0).Rows(0)("UP_FILE_NM")).Trim
                    ' FILE_PATH takes the download name (DW_FILE_NM), while the URL uses the
                    ' upload name (UP_FILE_NM).
                    PI_HdNew.FILE_PATH = CStr(ds.Tables(0).Rows(0)("DW_FILE_NM")).Trim
                    PI_HdNew.AzureFilePath = sPath
                End If
            End If

            llSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' No message box here; the caller decides how to show PO_ErrMsg.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return llSts
    End Function


    ''' <summary>
    ''' The tax total is reset to 0 on every call. Only the DenSoto mode shows the '外税計' title, the
    ''' box and its side button; every other mode hides the title and the box. The box is read-only
    ''' in both branches.
    ''' </summary>
    Private Sub Hyoji_ZeiSum()
        '消費税
        txtZeiSum.Value = 0
        txtZeiSum.Modified = False
        Select Case m_Target.TAX_PROC_FL
            Case FKDef.genmTaxProcFl.DenSoto
                lblZeiSum_Title.Text = "外税計"
                lblZeiSum_Title.Visible = True
                txtZeiSum.ReadOnly = True
                txtZeiSum.SideButtons(0).Enabled = True
                CType(txtZeiSum, Control).Visible = True

            Case Else
                lblZeiSum_Title.Text = ""
                lblZeiSum_Title.Visible = False
                txtZeiSum.ReadOnly = True
                CType(txtZeiSum, Control).Visible = False
        End Select

    End Sub

    Private Sub Hyoji_LabelSimeBi()
        ' For the Tudo type the label is blank. With no customer code it is also blank. Otherwise
        ' SIME_YMD1 = 99 shows '月末締め' and any other value shows the day, e.g. 20 gives '20日締め'.
        If CInt(Me.cboSimeType.SelectedItem.Tag) = genmSimeType.Tudo Then
            lblTokskSime.Text = ""
        Else
            If g_Toksk.CD.Trim = "" Then
                lblTokskSime.Text = ""
            Else
                If g_Toksk.SIME_YMD1 = 99 Then
                    lblTokskSime.Text = "月末締め"
                Else
                    lblTokskSime.Text = g_Toksk.SIME_YMD1 & "日締め"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' In Add_2 mode a non-empty slip date is copied into txtStartYmd and txtHaitYmd when they are
    ''' editable. ResetKjnDate and EditorUpdateFromCell run for any modified slip date in every
    ''' mode.
    ''' </summary>
    Private Sub txtDenYmd_Validated(sender As Object, e As EventArgs) Handles txtDenYmd.Validated
        If txtDenYmd.Modified Then
            If m_Mode = MyMode.Add_2 Then
                If txtDenYmd.Text.Trim <> "" Then
                    If txtStartYmd.ReadOnly = False Then
                        txtStartYmd.Text = txtDenYmd.Text
                        ' Clearing Modified on the copied box keeps its own Validated handler from
                        ' repeating the cascade.
                        txtStartYmd.Modified = False
                    End If
                    If txtHaitYmd.ReadOnly = False Then
                        txtHaitYmd.Text = txtDenYmd.Text
                        txtHaitYmd.Modified = False
                    End If
                End If
            End If
            ' The current texts of all three dates are passed, so the copies made just above are
            ' included.
            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True, True)
            Call EditorUpdateFromCell()
            txtDenYmd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' The start date cascades only into txtHaitYmd, and in any mode, unlike the slip date's
    ''' Add_2-only copy.
    ''' </summary>
    Private Sub txtStartYmd_Validated(sender As Object, e As EventArgs) Handles txtStartYmd.Validated
        If txtStartYmd.Modified Then
            If txtStartYmd.Text.Trim <> "" Then
                If txtHaitYmd.ReadOnly = False Then
                    txtHaitYmd.Text = txtStartYmd.Text
                    txtHaitYmd.Modified = False
                End If
            End If
            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True, True)
            Call EditorUpdateFromCell()
            txtStartYmd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Last date in the chain: it copies nothing and only recalculates.
    ''' </summary>
    Private Sub txtHaitYmd_Validated(sender As Object, e As EventArgs) Handles txtHaitYmd.Validated
        If txtHaitYmd.Modified Then
            ResetKjnDate(txtDenYmd.Text, txtStartYmd.Text, txtHaitYmd.Text, True, True, True)
            Call EditorUpdateFromCell()
            txtHaitYmd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the conditions from the customer's SEQSK, SOUSAI, YSN and TAX_HSU fields and computes
    ''' receivables as of the slip date. It can show the breakdown dialog, then passes the result
    ''' back through PO_usrSaiken. Returns 0 or -255, and errors are shown here, so callers only
    ''' need to check the code.
    ''' </summary>
    Private Function GetSaikenInfo(ByVal PI_ShowUtiwake As Boolean, Optional ByRef PO_usrSaiken As typFK20Saiken = Nothing) As Integer
        Dim llSts As Integer = -255
        Dim lsMsg As String = ""
        Dim frmFK20_URI As FRM_FK20_URI = Nothing
        Dim usrSaiken As typFK20Saiken = New typFK20Saiken
        Try

            '現在の締め日で債権金額を取得する
            usrSaiken.Initialize_Joken()
            usrSaiken.SeqskCd = g_Toksk.SEQSK_CD
            usrSaiken.SeqskRm = g_Toksk.SEQSK_RM
            usrSaiken.SousaiSirskCd = g_Toksk.SOUSAI_SIRSK_CD
            usrSaiken.JogaiUriDataNo = 0 'シロ伝の時だけ除外伝票番号で値がセットされるので
            usrSaiken.JogaiNykDataNo = 0 'シロ伝の時だけ除外伝票番号で値がセットされるので
            usrSaiken.YSN_T_DAY = g_Toksk.YSN_T_DAY
            usrSaiken.YSN_T_GAK = g_Toksk.YSN_T_GAK
            usrSaiken.YSN_R_DAY = g_Toksk.YSN_R_DAY
            usrSaiken.YSN_R_GAK = g_Toksk.YSN_R_GAK
            usrSaiken.TAX_HSU_FL = g_Toksk.TAX_HSU_FL

            If CalcTokskSaiken(txtDenYmd.Text, usrSaiken, lsMsg) <> 0 Then
                ' The calculation's own message is kept after the heading line.
                lsMsg = "得意先債権情報の失敗しました。" & vbCrLf & vbCrLf & lsMsg
                Exit Try
            End If
            If PI_ShowUtiwake Then
                '内訳画面を表示する
                frmFK20_URI = New FRM_FK20_URI(usrSaiken)
                frmFK20_URI.ShowDialog(Me)  'フォームＯＰＥＮ
                ' Disposed as soon as the dialog closes; the Finally block covers the case where
                ' ShowDialog throws.
                frmFK20_URI.Dispose()
                frmFK20_URI = Nothing
            End If

            ' Reached only on success; after a failure the caller's argument keeps its previous
            ' value.
            PO_usrSaiken = usrSaiken.Clone

            llSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            lsMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            '使用したオブジェクトを破棄する（閉じていない場合は関数内で閉じる必要があります
            If frmFK20_URI IsNot Nothing Then
                Try
                    frmFK20_URI.Dispose()
                    frmFK20_URI = Nothing
                Catch ex As Exception
                End Try
            End If
            If lsMsg <> "" Then
                MessageBox.Show(lsMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


        Return llSts
    End Function

    ''' <summary>
    ''' F4/Space searches staff using m_sKnskInitJigyouCd, keeps the pick in m_Tanto and shows the
    ''' TAN_RM and JIGYOU_RM labels. Enter only moves focus and leaves checking to Validating.
    ''' </summary>
    Private Sub txtTanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTanCd.KeyDown
        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                If txtTanCd.ReadOnly Then Exit Select
                e.Handled = True
                If FK02_Search_Tanto(txtTanCd.Text, True, _
                                     FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd _
                                    ) _
                    <> 0 Then

                    Exit Select
                End If
                ' The update button is enabled only when the picked code differs from the one
                ' shown.
                If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                m_Tanto = gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With
                ' Modified was cleared just above, so this call changes nothing; the display is
                ' already filled.
                txtTanCd_Validating(txtTanCd, Nothing)

            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)

        End Select

    End Sub

    ''' <summary>
    ''' Only result 0 counts as found. Any other result, or an empty code, resets m_Tanto and clears
    ''' the code and both labels. This path passes "" where the F4 search passes
    ''' m_sKnskInitJigyouCd, and it does not touch the update button.
    ''' </summary>
    Private Sub txtTanCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        Dim retCode As Integer
        If txtTanCd.Modified Then

            If txtTanCd.Text <> "" Then
                retCode = FK02_Search_Tanto(txtTanCd.Text, False, _
                                     FK02Siyokbn.SiyoOn, "", "" _
                                    )
                If retCode = 0 Then
                    m_Tanto = gusrFK02_Tanto
                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                Else
                    m_Tanto.Initialize()    '初期値セット
                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""
                End If
            Else
                m_Tanto.Initialize()    '初期値セット
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If

            txtTanCd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as txtTanCd, but only the code and TAN_RM are shown and no member record keeps the
    ''' pick.
    ''' </summary>
    Private Sub txtUnsoTanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUnsoTanCd.KeyDown
        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                If txtUnsoTanCd.ReadOnly Then Exit Select
                e.Handled = True
                If FK02_Search_Tanto(txtUnsoTanCd.Text, True, _
                                     FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd _
                                    ) _
                    <> 0 Then

                    Exit Select
                End If
                If txtUnsoTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                txtUnsoTanCd.Text = gusrFK02_Tanto.TAN_CD
                txtUnsoTanCd.Modified = False
                lblUnsoTanRm.Text = gusrFK02_Tanto.TAN_RM

                ' Modified is already False, so this call has no effect.
                Call txtUnsoTanCd_Validating(txtUnsoTanCd, Nothing)

            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)

        End Select

    End Sub

    ''' <summary>
    ''' A code that is not found and an emptied code are both cleared together with the name label.
    ''' </summary>
    Private Sub txtUnsoTanCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtUnsoTanCd.Validating
        Dim retCode As Integer
        If txtUnsoTanCd.Modified Then

            If txtUnsoTanCd.Text <> "" Then
                retCode = FK02_Search_Tanto(txtUnsoTanCd.Text, False, _
                                     FK02Siyokbn.SiyoOn, "", "" _
                                    )
                If retCode = 0 Then
                    txtUnsoTanCd.Text = gusrFK02_Tanto.TAN_CD
                    lblUnsoTanRm.Text = gusrFK02_Tanto.TAN_RM
                Else
                    txtUnsoTanCd.Text = ""
                    lblUnsoTanRm.Text = ""
                End If
            Else
                txtUnsoTanCd.Text = ""
                lblUnsoTanRm.Text = ""
            End If

            txtUnsoTanCd.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' Summary-text search: fills the code and the text, and enables the update button only when
    ''' the picked code changed.
    ''' </summary>
    Private Sub txtTekiCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTekiCd.KeyDown
        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                If txtTekiCd.ReadOnly Then Exit Select
                e.Handled = True
                If FK02_Search_Tekiyou(txtTekiCd.Text, True) _
                    <> 0 Then
                    Exit Select
                End If
                If txtTekiCd.Text <> gusrFK02_Tekiyou.TEKI_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                With gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm.Text = .TEKI_NM
                End With

            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, sender, e.Shift = False, CType(sender, Control).TabStop, True)

        End Select

    End Sub

    ''' <summary>
    ''' A found code fills txtTekiNm and a code that is not found clears both boxes. An emptied code
    ''' leaves txtTekiNm as it is, so free text can stay without a code.
    ''' </summary>
    Private Sub txtTekiCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating
        Dim retCode As Integer
        If txtTekiCd.Modified Then

            If txtTekiCd.Text <> "" Then
                retCode = FK02_Search_Tekiyou(txtTekiCd.Text, False)
                If retCode = 0 Then
                    With gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm.Text = .TEKI_NM
                    End With
                Else
                    txtTekiCd.Text = ""
                    txtTekiNm.Text = ""
                End If
            End If

            ' Reset even when the code was emptied, so the next validation does not look it up
            ' again.
            txtTekiCd.Modified = False
        End If
    End Sub


#End Region


End Class

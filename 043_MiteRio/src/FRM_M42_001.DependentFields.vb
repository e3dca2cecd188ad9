' Keeps the supplier fields that depend on a parent record in step with the chkOyaFl check box and
' with the grid on spdMaster. When chkOyaFl is checked, SetStatusOyaIzonKoumoku unlocks the
' closing-type, collection-code, supplier-type and FB transfer controls. When it is unchecked, the
' same method locks and clears them. In that case, entering a code in txtSihskCd makes
' ReadOyaIzonKoumoku load that record through CLS_M42_Sirsk and copy its values either into the
' form controls or into one grid row. The closing radio buttons rebuild cboSimeYmd1 whenever they
' change, so any code that sets them must write the combo text afterwards. Exceptions in the
' handlers become a message box titled 仕入先登録; several handlers also set DialogResult to Abort.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "部品変数"
#End Region

    'Windows フォーム デザイナーで必要です。

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on an explicit Dispose(True); the base class is disposed in
        ' both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "共通パートオーバーライド定型処理"

    ''' <summary>
    ''' Both radio buttons share this handler. Checking one unchecks the other, so the handler is
    ''' raised twice; the call for the button that just turned off exits here, so the rebuild below
    ''' runs once.
    ''' </summary>
    Private Sub radSimeTuki_CheckedChanged(sender As Object, e As EventArgs) Handles radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged
        If CType(sender, RadioButton).Checked = False Then
            Exit Sub
        End If

        ' Monthly closing: the per-occasion code is cleared and locked, and cboSimeYmd1 is
        ' refilled with days 1 to 27 plus "99".
        If radSimeTuki.Checked Then
            With txtKaisyuCdTudo
                .ReadOnly = True
                .Text = ""
                .TabStop = False
            End With
            cboSimeYmd1.Items.Clear()
            For intCnt As Integer = 1 To 27
                cboSimeYmd1.Items.Add(CStr(intCnt))
            Next
            cboSimeYmd1.Items.Add("99")
            With cboSimeYmd1
                ' The combo and txtKaisyuCd1 are unlocked only when chkOyaFl is checked; otherwise
                ' they keep the read-only state they already had.
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
                ' The list holds 28 entries, so index 27 selects "99" as the default.
                .SelectedIndex = .Items.Count - 1
            End With

            With txtKaisyuCd1
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
                .Text = ""
                ' m_Rm is cleared together with Text so the code and its stored name cannot
                ' disagree.
                .m_Rm = ""
            End With

        Else
            ' Per-occasion closing: the per-occasion code opens only in parent mode, and the day
            ' combo is locked to its single item "0".
            With txtKaisyuCdTudo
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
            End With
            cboSimeYmd1.Items.Clear()
            cboSimeYmd1.Items.Add("0")
            With cboSimeYmd1
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd1
                .ReadOnly = True
                .TabStop = False
                .Text = ""
                .m_Rm = ""
            End With
        End If
    End Sub

#Region "Validatedイベント"

    Private Sub txtSihskCd_Validated(sender As Object, e As EventArgs) Handles txtSihskCd.Validated
        Dim strErrMsg As String = ""

        Try
            '--------------------------------------------------------------------------
            '   画面モード
            '      1) 子モード：親の情報から編集不可能項目に転記
            '      2) 親モード
            '--------------------------------------------------------------------------
            If chkOyaFl.Checked = True Then
                '親モード：転記項目は空っぽなので何もしない
            Else
                '子モード
                txtSihskCd.CdCheck()
                ' A blank code, after CdCheck, leaves nothing to copy, so the lookup is skipped.
                If txtSihskCd.Text = "" Then
                    Exit Try
                End If
                ' Row -1 sends the values to the form controls rather than the grid. The return
                ' code is not checked; a failure shows up only through strErrMsg, which the
                ' Finally block reports.
                Call ReadOyaIzonKoumoku(txtSihskCd.Text, -1, strErrMsg)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' This shows both a caught exception and a lookup error passed back by
            ' ReadOyaIzonKoumoku.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns 0 on success, or -255 when the lookup fails or throws; in either failure case
    ''' PO_ErrMsg holds the reason. A PI_SpdRowNo of -1 writes to the form controls, and any other
    ''' value is a row of the active sheet.
    ''' </summary>
    Private Function ReadOyaIzonKoumoku(ByVal PI_OyaCd As String,
                                        ByVal PI_SpdRowNo As Integer,
                                        ByRef PO_ErrMsg As String) As Integer
        '概要      親取引先から親管理時の転記データを取り出す

        Dim IntRtn As Integer = -255

        ' The form is disabled with a wait cursor during the lookup; the Finally block restores
        ' both whether or not the lookup succeeds.
        Try
            '画面Disable
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim clsSirsk As New CLS_M42_Sirsk(FK01.gcnnMain)
            ' A non-zero result leaves IntRtn at -255 and keeps the message GetOneSirsk wrote into
            ' PO_ErrMsg.
            If clsSirsk.GetOneSirsk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then
                Exit Try
            End If
            If PI_SpdRowNo = -1 Then
                With clsSirsk.OyaData
                    ' Setting Checked raises radSimeTuki_CheckedChanged, which refills cboSimeYmd1
                    ' and clears the code boxes, so the text assignments must come after this.
                    If .SIME_TYPE = genmSimeType.Tuki Then
                        radSimeTuki.Checked = True
                    Else
                        radSimeTudo.Checked = True
                        txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                        txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO
                    End If
                    cboSimeYmd1.Text = CStr(.SIME_YMD1)
                    txtKaisyuCd1.Text = .KAISYU_CD1
                    txtKaisyuCd1.m_Rm = .KAISYU_NM1
                    ' SIRSK_SYUBETU is used directly as the list position, so stored values must
                    ' match the combo's item order.
                    cboSirskSyubetu.SelectedIndex = .SIRSK_SYUBETU
                End With
            Else
                ' In the grid, both the stored values and their display names are written; the
                ' names come from MstDef.GetValListNm using the form's value lists.
                Dim shtMaster As SheetView = spdMaster.ActiveSheet
                With clsSirsk.OyaData
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.SimeType)).Value = .SIME_TYPE
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.KaisyuCdTudo)).Value = .KAISYU_CD_TUDO
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.KaisyuNmTudo)).Text = .KAISYU_NM_TUDO
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.SimeYmd1)).Value = .SIME_YMD1
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.KaisyuCd1)).Text = .KAISYU_CD1
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.KaisyuNm1)).Text = .KAISYU_NM1
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.SirskSyubetu)).Value = .SIRSK_SYUBETU
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.SirskSyubetuNm)).Text = MstDef.GetValListNm(m_listSirskSyubetu, .SIRSK_SYUBETU)

                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.FbKozaSyu)).Value = .FB_KOZA_SYU
                    shtMaster.Cells(PI_SpdRowNo, CInt(enmCol.FbKozaSyuNm)).Text = MstDef.GetValListNm(m_listFbKozaSyu, .FB_KOZA_SYU)
                End With

            End If

            ' This is reached only when the lookup succeeded and no exception occurred.
            IntRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            '画面Enable
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

        Return IntRtn
    End Function

    ''' <summary>
    ''' True unlocks the parent-dependent fields. False locks them and resets the FB bank data and
    ''' combos to their defaults. blnReadOnly and blnTabStop carry that choice to the shared section
    ''' after the If.
    ''' </summary>
    Private Sub SetStatusOyaIzonKoumoku(ByVal PI_IsOya As Boolean)
        '概要      親依存項目の状態セット

        Dim blnReadOnly As Boolean
        Dim blnTabStop As Boolean
        blnReadOnly = Not PI_IsOya
        blnTabStop = PI_IsOya
        ' In parent mode the parent-code box is locked and mirrors this record's own code from
        ' txtCd.
        If PI_IsOya = True Then
            With txtSihskCd
                .ReadOnly = True
                .Text = txtCd.Text
                .TabStop = False
            End With
            '月/都度締
            radSimeTuki.Enabled = True
            radSimeTudo.Enabled = True
            pnlSime.BackColor = Color.Transparent

            chkFbFl.Enabled = True

        Else
            ' In child mode, the parent code is opened for input and the values that belong only
            ' to a parent are blanked.
            With txtSihskCd
                .ReadOnly = False
                .Text = ""
                .TabStop = True
            End With
            lblSihskRm.Text = ""
            '月/都度締
            radSimeTuki.Enabled = False
            radSimeTudo.Enabled = False
            pnlSime.BackColor = CtlDef.lockedBackColor

            txtSousaiTokskCd.Text = ""
            lblSousaiTokskRm.Text = ""

            chkFbFl.Enabled = False
            chkFbFl.Checked = False
            txtFbBankCd.Text = ""
            txtFbBankNm.Text = ""
            txtFbBankkn.Text = ""
            txtFbSitenCd.Text = ""
            txtFbSitenNm.Text = ""
            txtFbSitenKn.Text = ""
            txtFbKozaNo.Text = ""
            ' 口座種別
            FK04_GetComboSelectIndex(cboFbKozaSyu, genmFbKozaSyu.Atukari, True, 0, 0)
            txtFbKozaKn.Text = ""
            ' 諸口先
            FK04_GetComboSelectIndex(cboFbTakoFl, genmTakoFl.Atukari, True, 0, 0)
            ' 手数料請求
            FK04_GetComboSelectIndex(cboFbTesuryoFl, genmTesuryoFl.Mi, True, 0, 0)
            txtFbTesuryo.Value = 0
            ' 振込手数料負担区分
            FK04_GetComboSelectIndex(cboFbFuriHouFl, genmFuriHouFl.Fs, True, 0, 0)
        End If

        ' The per-occasion code follows the mode whichever radio button is checked.
        With txtKaisyuCdTudo
            .ReadOnly = blnReadOnly
            .TabStop = blnTabStop
        End With
        'cboSimeYmd1は親子両方
        If radSimeTuki.Checked Then
            With cboSimeYmd1
                .ReadOnly = blnReadOnly
                .TabStop = blnTabStop
            End With
            With txtKaisyuCd1
                .ReadOnly = blnReadOnly
                .TabStop = blnTabStop
            End With
        End If

        'txtYayoiHjo        	弥生補助科目
        With txtYayoiHjo
            .ReadOnly = blnReadOnly
        End With

        'txtBugyoTorisk	    部課取引先
        With txtBugyoTorisk
            .ReadOnly = blnReadOnly
        End With

        'txtDaijinHjo	代銀仮受金補助
        With txtDaijinHjo
            .ReadOnly = blnReadOnly
        End With

        'txtSousaiTokskCd      相殺得意先コード
        With txtSousaiTokskCd
            .ReadOnly = blnReadOnly
        End With

        'cboSirskSyubetu    仕入先種別
        With cboSirskSyubetu
            .ReadOnly = blnReadOnly
            .TabStop = blnTabStop
        End With

        ' FBデータ作成する
        With txtFbBankCd
            .ReadOnly = blnReadOnly
        End With
        With txtFbBankNm
            .ReadOnly = blnReadOnly
        End With
        With txtFbBankkn
            .ReadOnly = blnReadOnly
        End With
        With txtFbSitenCd
            .ReadOnly = blnReadOnly
        End With
        With txtFbSitenNm
            .ReadOnly = blnReadOnly
        End With
        With txtFbSitenKn
            .ReadOnly = blnReadOnly
        End With
        With txtFbKozaNo
            .ReadOnly = blnReadOnly
        End With
        With cboFbKozaSyu
            .ReadOnly = blnReadOnly
        End With
        With txtFbKozaKn
            .ReadOnly = blnReadOnly
        End With
        With cboFbTakoFl
            .ReadOnly = blnReadOnly
        End With
        With cboFbTesuryoFl
            .ReadOnly = blnReadOnly
        End With
        With txtFbTesuryo
            .ReadOnly = blnReadOnly
        End With
        With cboFbFuriHouFl
            .ReadOnly = blnReadOnly
        End With


    End Sub

#End Region

#Region "部品メソッド"

    ''' <summary>
    '''   コントローにModified プロパティない場合
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitKobetuModified()
        ' Resets the change flags of every supported editor under pnlKobetuBody.
        InitContainerModified(pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' Select Case True takes the first matching TypeOf test, so each control is handled once.
    ''' Control types not listed are ignored.
    ''' </summary>
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        '概要      コンテナ内の全ての管理対象コントロールの更新プロパティを初期化する
        Dim strErrMsg As String = ""
        Dim ctl As Control

        Try
            For Each ctl In PI_Container.Controls
                Select Case True
                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcTextBox
                        CType(ctl, GrapeCity.Win.Editors.GcTextBox).Modified = False
                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcNumber
                        CType(ctl, GrapeCity.Win.Editors.GcNumber).Modified = False
                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcDateTime
                        CType(ctl, GrapeCity.Win.Editors.GcDateTime).Modified = False
                    Case TypeOf ctl Is GrapeCity.Win.Editors.GcComboBox
                        CType(ctl, GrapeCity.Win.Editors.GcComboBox).Modified = False
                    ' Panels and group boxes are searched recursively, so editors nested at any
                    ' depth are reset.
                    Case TypeOf ctl Is Panel OrElse TypeOf ctl Is GroupBox
                        InitContainerModified(ctl)
                End Select
            Next

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Expects the last closing date as eight digits: characters 1–4 are the year, 5–6 the month
    ''' and 7–8 the day, joined with slashes. A blank or space-only value gives the "not yet closed"
    ''' text.
    ''' </summary>
    Private Function CreateSeiqSimString(ByVal PI_ShaSimYmd As String) As String
        Dim rtn As String
        If Trim(PI_ShaSimYmd) = "" Then
            'まだ請求締処理していない管理開始時に締めて無し
            rtn = "最終締切　未締処理"
        Else
            rtn = "最終締切　" & Strings.Left(PI_ShaSimYmd, 4) & "/" & Mid(PI_ShaSimYmd, 5, 2) & "/" & Mid(PI_ShaSimYmd, 7, 2)
        End If

        Return rtn
    End Function

    ''' <summary>
    ''' Builds the summary shown for a grid row from its closing type. "{0, 2}" pads the day to
    ''' width 2, so "5" becomes "月締  5日締め 支払方法:" followed by the payment code. Per-occasion rows
    ''' show only the per-occasion code.
    ''' </summary>
    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String
        Dim rtn As String
        With spdMaster.ActiveSheet
            If CInt(.Cells(PI_Row, CInt(enmCol.SimeType)).Value) = genmSimeType.Tuki Then
                rtn = "月締 "
                rtn = rtn & String.Format("{0, 2}", .Cells(PI_Row, CInt(enmCol.SimeYmd1)).Text) & _
                                    "日締め" & _
                                    " 支払方法:" & .Cells(PI_Row, CInt(enmCol.KaisyuCd1)).Text
            Else
                rtn = "都度支払" & _
                                    " 支払方法:" & .Cells(PI_Row, CInt(enmCol.KaisyuCdTudo)).Text
            End If
        End With
        Return rtn
    End Function
    ''' <summary>
    ''' Opens the closing-type dialog on row m_curRow, seeded with that row's cells. OK writes the
    ''' results back and marks the row as changed; Cancel resets the in-cell combo. The dialog is
    ''' disposed in every case.
    ''' </summary>
    Private Sub ShowSimeTypeSubGamen()
        Dim objGamen As New FRM_M42_003

        Dim strErrMsg As String = ""

        Try
            With spdMaster.ActiveSheet
                objGamen.m_SIME_TYPE = CType(CInt(.Cells(m_curRow, CInt(enmCol.SimeType)).Value), genmSimeType)
                objGamen.m_KAISYU_CD_TUDO = .Cells(m_curRow, CInt(enmCol.KaisyuCdTudo)).Text
                objGamen.m_KAISYU_NM_TUDO = .Cells(m_curRow, CInt(enmCol.KaisyuNmTudo)).Text
                objGamen.m_SIME_YMD1 = CInt(.Cells(m_curRow, CInt(enmCol.SimeYmd1)).Value)
                objGamen.m_KAISYU_CD1 = .Cells(m_curRow, CInt(enmCol.KaisyuCd1)).Text
                objGamen.m_KAISYU_NM1 = .Cells(m_curRow, CInt(enmCol.KaisyuNm1)).Text
            End With
            If objGamen.ShowDialog = Windows.Forms.DialogResult.OK Then

                With spdMaster.ActiveSheet
                    .Cells(m_curRow, CInt(enmCol.SimeType)).Value = objGamen.m_SIME_TYPE
                    .Cells(m_curRow, CInt(enmCol.KaisyuCdTudo)).Text = objGamen.m_KAISYU_CD_TUDO
                    .Cells(m_curRow, CInt(enmCol.KaisyuNmTudo)).Text = objGamen.m_KAISYU_NM_TUDO
                    .Cells(m_curRow, CInt(enmCol.SimeYmd1)).Text = CStr(objGamen.m_SIME_YMD1)
                    .Cells(m_curRow, CInt(enmCol.KaisyuCd1)).Text = objGamen.m_KAISYU_CD1
                    .Cells(m_curRow, CInt(enmCol.KaisyuNm1)).Text = objGamen.m_KAISYU_NM1
                    ' Item 0 of cboItiranCombo is the summary entry. It is rebuilt because its
                    ' text depends on the new values, and it is selected so the SimeTypeNm cell
                    ' can copy its text.
                    cboItiranCombo.Items.RemoveAt(0)
                    cboItiranCombo.Items.Insert(0,
                                                New ListItem(New SubItem(CreateSimeTypeString(m_curRow),
                                                                         "",
                                                                         ContentAlignment.MiddleLeft,
                                                                         False,
                                                                         True)))
                    cboItiranCombo.Items(0).Tag = "0"
                    cboItiranCombo.SelectedIndex = 0
                    .Cells(m_curRow, CInt(enmCol.SimeTypeNm)).Text = cboItiranCombo.Text
                    ' "1" in the m_chgCol column, together with the row-header colour, flags the
                    ' row as edited.
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow '変更行色
                    '変更行あり
                    Call SubChangeMode(MyMode.ItiranChanged)

                End With
            Else
                ' Cancel puts the current cell editor back on item 0, the summary entry.
                CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            objGamen.Dispose()
            objGamen = Nothing
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Shows code, name and the Km column of the row, separated by single spaces.
    ''' </summary>
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, CInt(enmCol.Cd)).Text &
                            " " & spdMaster.ActiveSheet.Cells(PI_Row, CInt(enmCol.Nm1)).Text &
                            " " & spdMaster.ActiveSheet.Cells(PI_Row, CInt(enmCol.Km)).Text
    End Sub



    ''' <summary>
    ''' Both combos share this handler. The trimmed text goes to txtKeisyoNm and is written back, so
    ''' the combo and the text box hold the same value.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(sender As Object, e As EventArgs) Handles cboItiranKeisyoNm.Validated, cboKeisyoNm.Validated
        Dim pobj As Ctl_GcColorCombo
        pobj = CType(sender, Ctl_GcColorCombo)
        txtKeisyoNm.Text = Trim(pobj.Text)
        pobj.Text = txtKeisyoNm.Text
    End Sub

    Private Sub cboKeisyoNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboItiranKeisyoNm.KeyPress, cboKeisyoNm.KeyPress
        Dim pobj As Ctl_GcColorCombo
        pobj = CType(sender, Ctl_GcColorCombo)
        ' A full-width space toggles the drop-down instead of being typed; setting Handled stops
        ' it from entering the text.
        If e.KeyChar = "　" Then
            Dim obj As Ctl_GcColorCombo
            e.Handled = True
            obj = CType(sender, Ctl_GcColorCombo)
            obj.DroppedDown = Not obj.DroppedDown
        End If
    End Sub

#End Region


    ''' <summary>
    ''' 親仕入先☑イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub chkOyaFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkOyaFl.CheckedChanged
        ''----------------------------------------
        '00 項目定義
        Dim strErrMsg As String = ""                                '例外メッセージ
        ''----------------------------------------
        Try

            ' The mode is applied first, so fields are locked and cleared before the row is marked
            ' as changed.
            Call SetStatusOyaIzonKoumoku(chkOyaFl.Checked)

            '現在選択されている行を赤色にする
            Call txtCd_ModifiedChanged(sender, Nothing)


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' FB作成☑イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub chkFbFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkFbFl.CheckedChanged
        '00 項目定義
        Dim strErrMsg As String = ""                                '例外メッセージ

        ' Only marks the current row as changed; the FB fields are not locked or unlocked here.
        Try

            '現在選択されている行を赤色にする
            Call txtCd_ModifiedChanged(sender, Nothing)


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#Region "    基本機能ボタンをオーバーライドする"

    ''' <summary> 手数料区分 </summary>
    Private Sub cboTesuuryoFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTesuuryoFl.SelectedIndexChanged
        ' The selected position is mapped through m_listTesuuryoFl. Only Haishin unlocks the FB
        ' fee combo, and the amount opens only when the FB fee kind is Syuugaku.
        If CInt(m_listTesuuryoFl.Item(cboTesuuryoFl.SelectedIndex).value) = genmTesuryoFl.Haishin Then
            '「先方」の場合、「手数料」は入力可能　※OBCでは「手数料」は常に入力可能
            cboFbTesuryoFl.ReadOnly = False
            cboFbTesuryoFl.TabStop = True

            If CInt(m_listFbTesuryoFl.Item(cboFbTesuryoFl.SelectedIndex).value) = genmFbTesuryoFl.Syuugaku Then
                txtFbTesuryo.ReadOnly = False
                txtFbTesuryo.TabStop = True
            Else
                txtFbTesuryo.ReadOnly = True
                txtFbTesuryo.TabStop = False
                txtFbTesuryo.Value = 0
            End If
        Else
            '「その他」の場合、手数料区分「なし」
            cboFbTesuryoFl.ReadOnly = True
            cboFbTesuryoFl.TabStop = False
            ' Forcing index 0 can also raise cboFbTesuryoFl_SelectedIndexChanged, which locks and
            ' zeroes the amount as well.
            cboFbTesuryoFl.SelectedIndex = 0

            '上記判断に付き、「なし」なので手数料の入力も不可にする
            txtFbTesuryo.ReadOnly = True
            txtFbTesuryo.TabStop = False
            txtFbTesuryo.Value = 0
        End If
    End Sub

    ''' <summary> ＦＢ手数料区分 </summary>
    Private Sub cboFbTesuryoFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFbTesuryoFl.SelectedIndexChanged
        ' Only positions 1 and 0 are handled: 1 opens the amount, and 0 locks it and zeroes it.
        ' Any other position leaves txtFbTesuryo unchanged.
        If CStr(cboFbTesuryoFl.SelectedIndex) = "1" Then
            txtFbTesuryo.ReadOnly = False
            txtFbTesuryo.TabStop = True

        ElseIf CStr(cboFbTesuryoFl.SelectedIndex) = "0" Then
            txtFbTesuryo.ReadOnly = True
            txtFbTesuryo.TabStop = False
            txtFbTesuryo.Value = 0
        End If
    End Sub

#End Region

End Class

' Supports the product registration screen's detail and list editing. It fills the product-type
' combo from m_dtHinSyu and hides types that are out of use, except the one currently selected. It
' clears the Modified flags on the detail panels and sets the numeric limits and digit settings on
' the input boxes. It also handles the unit combo, the product image picker and viewer, and the
' show/hide toggle for the search-condition group. The expense flag (SyokeihiFl) drives which
' account fields are editable, both in a spreadsheet row and in the detail controls. A query
' counts open rental shipments for a product code. SetCombo_HinSyuAll must run before
' SetItemHyoji_HinSyu, because the latter looks up each combo item's Tag in m_dtHinSyu.
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports System.Drawing.Printing
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.MultiRow
Imports VBReport.Viewer
Imports VBReport.Document

Partial Public Class FRM_M52_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Rebuilds the combo with one entry per m_dtHinSyu row: trimmed HIN_SYU_RM as the text and
    ''' trimmed HIN_SYU_CD as the value. SetItemHyoji_HinSyu later reads each item's Tag as a code
    ''' and looks it up in m_dtHinSyu, so every item added here must carry a code that exists in
    ''' that table.
    ''' </summary>
    Private Sub SetCombo_HinSyuAll(ByRef PO_cbo As Ctl_GcColorCombo)
        PO_cbo.Items.Clear()
        For i As Integer = 0 To m_dtHinSyu.Rows.Count - 1
            PO_cbo.AddList(m_dtHinSyu.Rows(i).Item("HIN_SYU_RM").ToString.Trim, m_dtHinSyu.Rows(i).Item("HIN_SYU_CD").ToString.Trim)
        Next
    End Sub

    ''' <summary>
    ''' 商品種別によるコンボボックスの表示制御
    ''' </summary>
    ''' <param name="PI_HinSyuCd">商品種別コード</param>
    ''' <param name="PO_cbo">コンボボックス</param>
    Private Sub SetItemHyoji_HinSyu(ByVal PI_HinSyuCd As String, ByRef PO_cbo As Ctl_GcColorCombo)
        Dim strMsg As String = ""
        Try
            ' A blank or whitespace-only code is reported and nothing is changed. A Nothing
            ' argument throws on Trim; the Catch block turns that into a message.
            If PI_HinSyuCd.Trim = "" Then
                strMsg = "システムエラー：商品種別コードが指定されていません"
                Exit Try
            End If
            ' The code must exist in the type master; otherwise a message is shown and every item
            ' keeps its current visibility.
            If m_dtHinSyu.Select("HIN_SYU_CD = '" & PI_HinSyuCd & "'").Length = 0 Then
                strMsg = "商品種別コード : " & PI_HinSyuCd & "が商品種別マスタに登録されていません"
                Exit Try
            End If

            For i As Integer = 0 To PO_cbo.Items.Count - 1
                ' Reads SIYO_KBN from the first master row that matches each item's Tag. A value
                ' of 0 means out of use, and such items are hidden unless they are the current
                ' code, so a record that already holds a discontinued type can still show it.
                ' Example: items A(1), B(0), C(0) with PI_HinSyuCd = B leaves A and B visible and
                ' hides C. A Tag missing from the master makes (0) throw, and the Catch block
                ' reports it.
                If CInt(m_dtHinSyu.Select("HIN_SYU_CD = '" + CStr(PO_cbo.Items(i).Tag).Trim + "'")(0)("SIYO_KBN")) = 0 Then
                    '使用不可の時
                    If CStr(PO_cbo.Items(i).Tag).Trim = PI_HinSyuCd Then
                        '自身である時
                        PO_cbo.Items(i).Visible = True
                    Else
                        PO_cbo.Items(i).Visible = False
                    End If
                Else
                    '使用可能の時は対象
                    PO_cbo.Items(i).Visible = True
                End If
            Next
            ' Leaves through Finally with strMsg still empty, so no message appears on success.
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' class name and method name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & st.GetMethod().Name
        Finally
            ' Every validation or exception message is shown once, here. The method returns
            ' nothing, so callers cannot tell that it failed.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 個別更新フラグのクリア
    ''' </summary>
    Private Sub InitKobetuModified()
        ' Only direct children of each panel are visited, because Controls does not recurse.
        ' Inputs nested inside a child container keep their Modified flag. Call this after loading
        ' a record so that Modified reflects only later user edits.
        For Each ctlTextBox As Control In pnlKobetuBody.Controls
            If TypeOf (ctlTextBox) Is GcTextBox Then
                CType(ctlTextBox, GcTextBox).Modified = False
            ElseIf TypeOf (ctlTextBox) Is GcNumber Then
                CType(ctlTextBox, GcNumber).Modified = False
            ElseIf TypeOf (ctlTextBox) Is GcDateTime Then
                CType(ctlTextBox, GcDateTime).Modified = False
            ElseIf TypeOf (ctlTextBox) Is GcComboBox Then
                CType(ctlTextBox, GcComboBox).Modified = False
            End If
        Next

        For Each ctlTextBox As Control In pnlKobetu4_Kamoku.Controls
            If TypeOf (ctlTextBox) Is GcTextBox Then
                CType(ctlTextBox, GcTextBox).Modified = False
            ElseIf TypeOf (ctlTextBox) Is GcNumber Then
                CType(ctlTextBox, GcNumber).Modified = False
            ElseIf TypeOf (ctlTextBox) Is GcDateTime Then
                CType(ctlTextBox, GcDateTime).Modified = False
            ElseIf TypeOf (ctlTextBox) Is GcComboBox Then
                CType(ctlTextBox, GcComboBox).Modified = False
            End If
        Next

        ' Indexes 0 to 2 pick the three tab panels in turn, and they are treated like the panels
        ' above.
        For i As Integer = 0 To 2
            Dim pnlTemp As Panel
            If i = 0 Then
                pnlTemp = pnlTab1
            ElseIf i = 1 Then
                pnlTemp = pnlTab2
            Else
                pnlTemp = pnlTab3
            End If

            For Each ctlTextBox As Control In pnlTemp.Controls
                If TypeOf (ctlTextBox) Is GcTextBox Then
                    CType(ctlTextBox, GcTextBox).Modified = False
                ElseIf TypeOf (ctlTextBox) Is GcDateTime Then
                    CType(ctlTextBox, GcDateTime).Modified = False
                ElseIf TypeOf (ctlTextBox) Is GcNumber Then
                    CType(ctlTextBox, GcNumber).Modified = False
                ElseIf TypeOf (ctlTextBox) Is GcComboBox AndAlso CType(ctlTextBox, GcComboBox).Items.Count > 0 Then
                    CType(ctlTextBox, GcComboBox).Modified = False
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets the value ranges and digit settings for the detail number boxes. The ranges are applied
    ''' to the custom orgMaxValue and orgMinValue properties, and the decimal places come from the
    ''' global gKeta* settings.
    ''' </summary>
    Private Sub SetMaxMinValueKeta()
        With Me.txtTaniJur
            ' The unit amount allows 0 to 9999999, and the 7 passed to SetInputFields matches that
            ' seven-digit maximum.
            .orgMaxValue = 9999999
            .orgMinValue = 0
            .SetDisplayFields(gKetaJUR_SYOSU_DISP, ",")
            .SetInputFields(7, gKetaJUR_SYOSU_DISP, "")
        End With

        With Me.txtHosyoNissu
            ' Guarantee days and service days both allow 0 to 99, with no decimals.
            .orgMaxValue = 99
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(2, 0, "")
        End With

        With Me.txtSeibiNissu
            .orgMaxValue = 99
            .orgMinValue = 0
            .SetDisplayFields(0, ",")
            .SetInputFields(2, 0, "")
        End With

        ' All of these price boxes (base, standard, rental, daily, monthly and loss variants)
        ' share one range, 0 to 999999999, and the price decimal setting.
        Dim listKetaTnk As New List(Of Ctl_GcColorNum)
        listKetaTnk.Add(Me.txtHgenTnkNuki)
        listKetaTnk.Add(Me.txtHuriTnkNuki)
        listKetaTnk.Add(Me.txtUriTnk1_Nuki)
        listKetaTnk.Add(Me.txtUriTnk2_Nuki)
        listKetaTnk.Add(Me.txtUriTnk3_Nuki)
        listKetaTnk.Add(Me.txtUriTnk4_Nuki)
        listKetaTnk.Add(Me.txtHsirTnkNuki)
        listKetaTnk.Add(Me.txtHGenTnkNukiKihon)
        listKetaTnk.Add(Me.txtHuriTnkNukiKihon)
        listKetaTnk.Add(Me.txtUriTnk1_NukiKihon)
        listKetaTnk.Add(Me.txtUriTnk2_NukiKihon)
        listKetaTnk.Add(Me.txtUriTnk3_NukiKihon)
        listKetaTnk.Add(Me.txtUriTnk4_NukiKihon)
        listKetaTnk.Add(Me.txtHgenTnkNukiRent)
        listKetaTnk.Add(Me.txtHuriTnkNukiRent)
        listKetaTnk.Add(Me.txtUriTnk1_NukiRent)
        listKetaTnk.Add(Me.txtUriTnk2_NukiRent)
        listKetaTnk.Add(Me.txtUriTnk3_NukiRent)
        listKetaTnk.Add(Me.txtUriTnk4_NukiRent)
        listKetaTnk.Add(Me.txtHgenTnkNukiHi)
        listKetaTnk.Add(Me.txtHuriTnkNukiHi)
        listKetaTnk.Add(Me.txtUriTnk1_NukiHi)
        listKetaTnk.Add(Me.txtUriTnk2_NukiHi)
        listKetaTnk.Add(Me.txtUriTnk3_NukiHi)
        listKetaTnk.Add(Me.txtUriTnk4_NukiHi)
        listKetaTnk.Add(Me.txtHgenTnkNukiTuki)
        listKetaTnk.Add(Me.txtHuriTnkNukiTuki)
        listKetaTnk.Add(Me.txtUriTnk1_NukiTuki)
        listKetaTnk.Add(Me.txtUriTnk2_NukiTuki)
        listKetaTnk.Add(Me.txtUriTnk3_NukiTuki)
        listKetaTnk.Add(Me.txtUriTnk4_NukiTuki)
        listKetaTnk.Add(Me.txtMessonTnkNuki)
        listKetaTnk.Add(Me.txtMessonGenTnkNuki)
        listKetaTnk.Add(Me.txtZaikoTnkNuki)
        For i As Integer = 0 To listKetaTnk.Count - 1
            With listKetaTnk(i)
                .orgMaxValue = 999999999
                .orgMinValue = 0
                .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
            End With
        Next

        ' The ten accessory quantity boxes set MaxValue and MinValue directly, unlike the org*
        ' properties used above.
        Dim lstSuryo As New List(Of Ctl_GcColorNum)
        lstSuryo.Add(Me.txtSur_Accessory_1)
        lstSuryo.Add(Me.txtSur_Accessory_2)
        lstSuryo.Add(Me.txtSur_Accessory_3)
        lstSuryo.Add(Me.txtSur_Accessory_4)
        lstSuryo.Add(Me.txtSur_Accessory_5)
        lstSuryo.Add(Me.txtSur_Accessory_6)
        lstSuryo.Add(Me.txtSur_Accessory_7)
        lstSuryo.Add(Me.txtSur_Accessory_8)
        lstSuryo.Add(Me.txtSur_Accessory_9)
        lstSuryo.Add(Me.txtSur_Accessory_10)
        For i As Integer = 0 To lstSuryo.Count - 1
            With lstSuryo(i)
                .MaxValue = 999999999
                .MinValue = 0
                .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
            End With
        Next
    End Sub

    ''' <summary>
    ''' Shows the code and first-name cells of the given sheet row, joined by one space. PI_Row must
    ''' be a valid row of the active sheet.
    ''' </summary>
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, enmCol.Cd).Text + " " + spdMaster.ActiveSheet.Cells(PI_Row, enmCol.Nm1).Text
    End Sub

    ''' <summary>
    ''' 単位コンボボックス_Validated
    ''' </summary>
    Private Sub cboTaniNm_Validated(sender As Object, e As EventArgs) Handles cboTaniNm.Validated, cboItiranTaniNm.Validated
        ' Both unit combos share this handler. Whichever one was validated last writes its trimmed
        ' text into txtTaniNm, and the trimmed value is then written back to the combo.
        Dim cbo As GcComboBox
        cbo = CType(sender, GcComboBox)
        txtTaniNm.Text = Trim(cbo.Text)
        cbo.Text = txtTaniNm.Text
    End Sub

    ''' <summary>
    ''' 単位コンボボックス_KeyPress
    ''' </summary>
    Private Sub cboTaniNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboTaniNm.KeyPress, cboItiranTaniNm.KeyPress
        Dim cbo As GcComboBox
        cbo = CType(sender, GcComboBox)

        ' A full-width space toggles the drop-down list instead of being typed, because e.Handled
        ' suppresses the character. The sender must be a Ctl_GcColorCombo, or the cast throws.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim _control As Ctl_GcColorCombo
            _control = CType(sender, Ctl_GcColorCombo)
            _control.DroppedDown = Not _control.DroppedDown
        End If
    End Sub


    Private Sub picHinGazo_Click(sender As Object, e As EventArgs) Handles picHinGazo.Click
        Dim strMsg As String = ""

        Try
            ' The stored image name is relative to gstrHIN_GAZO_DIR. Process.Start opens it with
            ' the program associated with the file type. A missing file or missing association
            ' raises an exception, which is shown as a message.
            If Trim(txtGazoPath.Text) <> "" Then
                System.Diagnostics.Process.Start(ConvertFilePath(gstrHIN_GAZO_DIR) & Trim(txtGazoPath.Text))
            End If

            Exit Try

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtGazoSansyo_Click(sender As Object, e As EventArgs) Handles btnGazoSansyo.Click
        Dim strMsg As String = ""

        Try
            ' The dialog opens in the configured image folder with the current name preselected,
            ' and any file type is accepted.
            Dim ofd As New OpenFileDialog()
            ofd.Filter = "すべてのファイル(*.*)|*.*"
            ofd.Title = "商品の画像ファイルを指定してください"
            ofd.FileName = txtGazoPath.Text
            ofd.InitialDirectory = gstrHIN_GAZO_DIR
            If ofd.ShowDialog() = DialogResult.OK Then
                Dim strDir As String = ""
                Dim strNm As String = ""
                Com05_PathSeparate(ofd.FileName, strDir, strNm)
                ' The chosen folder must equal the configured folder, compared case-insensitively
                ' after ConvertFilePath on both sides. Otherwise the message is shown and Exit Try
                ' skips the path update, the edit-mode change and the focus move.
                If ConvertFilePath(strDir).ToLower <> ConvertFilePath(gstrHIN_GAZO_DIR).ToLower Then
                    strMsg = "商品の画像フォルダは変更できません。フォルダの変更は運用設定で行ってください"
                    Exit Try
                End If

                ' Only the file name is stored, matching how picHinGazo_Click rebuilds the full
                ' path from the configured folder.
                txtGazoPath.Text = strNm
                ' The preview loads from a file URI, built by turning the full path's backslashes
                ' into forward slashes.
                picHinGazo.ImageLocation = "file:///" + ofd.FileName.Replace("\", "/")

                Call SubChangeMode(MyMode.KobetuEditChanged)
            End If

            ' Focus goes to the comment box whether the dialog was accepted or cancelled.
            Me.ActiveControl = txtComment

            Exit Try

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK,
                        MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnGazoPathClear_Click(sender As Object, e As EventArgs) Handles btnGazoPathClear.Click
        ' Clears only the stored name. The preview in picHinGazo is not reset here, but the record
        ' is still marked as edited.
        txtGazoPath.Text = ""
        Call SubChangeMode(MyMode.KobetuEditChanged)
        Me.ActiveControl = txtComment
    End Sub

    Private Sub btnJokenSyosai_Click(sender As Object, e As EventArgs) Handles btnJokenSyosai.Click
        Dim newpanel As Panel

        ' A height of exactly 20 means collapsed. Any other height is treated as expanded and
        ' collapses. Both panels grow or shrink by the same delta so the layout below shifts with
        ' the group. Example: with m_grpSyosaiHeight = 120, expanding adds 100 to pnlItiranHead
        ' and to pnlItiranJoken, and collapsing subtracts 100.
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            newpanel = pnlItiranHead
            newpanel.Height = newpanel.Height + (m_grpSyosaiHeight - 20)
            newpanel = pnlItiranJoken
            newpanel.Height = newpanel.Height + (m_grpSyosaiHeight - 20)
        Else
            grpJokenSyosai.Height = 20
            newpanel = pnlItiranHead
            newpanel.Height = newpanel.Height - (m_grpSyosaiHeight - 20)
            newpanel = pnlItiranJoken
            newpanel.Height = newpanel.Height - (m_grpSyosaiHeight - 20)
        End If
    End Sub

    ''' <summary>
    ''' 諸経費扱いチェック値によるセルロックの制御
    ''' </summary>
    Private Sub SetLockCell_Syokeihi(ByVal PI_spdRow As Integer)
        ' Applies only when the unpaid option is enabled; otherwise the row's cell states are left
        ' untouched.
        If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then

            '２重計上の場合は、操作不可
            If CInt(spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.denCount).Value) > 0 Then
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.SyokeihiFl, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.SyokeihiFl).Locked = True
            End If

            ' Expense flag on: the three account cells and the sub-account flag become editable.
            ' Stock requirement is forced to NotNeed, and the single-item flag to "0". Both
            ' visible name cells are refilled from their value lists and locked, so the hidden
            ' code and the shown name stay in step.
            If CBool(spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.SyokeihiFl).Value) = True Then
                '諸経費扱い＝１：ON
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.BugyoKariKmk, SpdComm.genmCellState.Editable_NoSkip)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.DaijinKariKmk, SpdComm.genmCellState.Editable_NoSkip)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.YayoiKariKmk, SpdComm.genmCellState.Editable_NoSkip)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.KariHjoFl, SpdComm.genmCellState.Editable_NoSkip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.KariHjoFl).Locked = False
                Dim strValue As String = CStr(FKDef.genmZaikoYouhi.NotNeed)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.ZaikoYouhi).Text = strValue
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.ZaikoYouhiNm).Text = MstDef.GetValListNm(m_listZaikoYouhi, strValue)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.ZaikoYouhiNm, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.ZaikoYouhiNm).Locked = True
                strValue = "0"
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.TanpinFl).Text = strValue
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.TanpinFlNm).Text = MstDef.GetValListNm(m_listTanpinFl, strValue)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.TanpinFlNm, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.TanpinFlNm).Locked = True
            Else
                ' Expense flag off: the account cells and the three sub-account texts are cleared,
                ' and the sub-account flag is locked. Its value is not cleared here. The stock
                ' requirement and single-item name cells become editable again.
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.BugyoKariKmk, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.BugyoKariKmk).Text = ""
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.DaijinKariKmk, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.DaijinKariKmk).Text = ""
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.YayoiKariKmk, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.YayoiKariKmk).Text = ""
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.KariHjoFl, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.KariHjoFl).Locked = True
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.BugyoKariHjo).Text = ""
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.DaijinKariHjo).Text = ""
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.YayoiKariHjo).Text = ""
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.ZaikoYouhiNm, SpdComm.genmCellState.Editable_NoSkip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.ZaikoYouhiNm).Locked = False
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.TanpinFlNm, SpdComm.genmCellState.Editable_NoSkip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.TanpinFlNm).Locked = False
            End If

            ' Runs after the block above so it sees the current sub-account flag. Checked opens
            ' the three sub-account cells for editing; unchecked clears them and makes them
            ' non-editable.
            If CBool(spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.KariHjoFl).Value) = True Then
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.BugyoKariHjo, SpdComm.genmCellState.Editable_NoSkip)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.DaijinKariHjo, SpdComm.genmCellState.Editable_NoSkip)
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.YayoiKariHjo, SpdComm.genmCellState.Editable_NoSkip)
            Else
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.BugyoKariHjo, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.BugyoKariHjo).Text = ""
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.DaijinKariHjo, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.DaijinKariHjo).Text = ""
                SetCellState(spdMaster.ActiveSheet, PI_spdRow, enmCol.YayoiKariHjo, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_spdRow, enmCol.YayoiKariHjo).Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SetLockCell_Syokeihi for the detail panel. Checking opens the account boxes, forces
    ''' stock requirement to NotNeed as read-only, and selects index 1 of cboTanpinFl. Unchecking
    ''' clears and locks the account boxes, then unchecks and disables the sub-account flag.
    ''' </summary>
    Private Sub chkSyokeihiFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyokeihiFl.CheckedChanged
        If chkSyokeihiFl.Checked = True Then
            Me.txtYayoiKariKmk.ReadOnly = False
            Me.txtYayoiKariKmk.TabStop = True
            Me.txtBugyoKariKmk.ReadOnly = False
            Me.txtBugyoKariKmk.TabStop = True
            Me.txtDaijinKariKmk.ReadOnly = False
            Me.txtDaijinKariKmk.TabStop = True
            Me.chkKariHjoFl.Enabled = True
            chkKariHjoFl.BackColor = Color.Transparent
            cboZaikoYouhi.SelectedIndex = MstDef.GetValListIdx(m_listZaikoYouhi, CStr(FKDef.genmZaikoYouhi.NotNeed))
            Me.cboZaikoYouhi.ReadOnly = True
            Me.cboZaikoYouhi.TabStop = False
            Me.cboTanpinFl.SelectedIndex = 1
        Else
            Me.txtYayoiKariKmk.Text = ""
            Me.txtYayoiKariKmk.ReadOnly = True
            Me.txtYayoiKariKmk.TabStop = False
            Me.txtBugyoKariKmk.Text = ""
            Me.txtBugyoKariKmk.ReadOnly = True
            Me.txtBugyoKariKmk.TabStop = False
            Me.txtDaijinKariKmk.Text = ""
            Me.txtDaijinKariKmk.ReadOnly = True
            Me.txtDaijinKariKmk.TabStop = False
            Me.chkKariHjoFl.Enabled = False
            Me.chkKariHjoFl.Checked = False
            chkKariHjoFl.BackColor = CtlDef.lockedBackColor
            Me.cboZaikoYouhi.ReadOnly = False
            Me.cboZaikoYouhi.TabStop = True
        End If
        ' Calls the sub-account handler directly, so the sub-account boxes follow even when
        ' Checked did not change. SubChangeMode can therefore run more than once for one click.
        chkKariHjoFl_CheckedChanged(chkKariHjoFl, Nothing)
        Call SubChangeMode(MyMode.KobetuEditChanged)
    End Sub

    ''' <summary>
    ''' The three sub-account boxes are editable only while the flag is checked. Unchecking empties
    ''' them, takes them out of the tab order and marks the record as edited.
    ''' </summary>
    Private Sub chkKariHjoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKariHjoFl.CheckedChanged
        If chkKariHjoFl.Checked = True Then
            Me.txtYayoiKariHjo.ReadOnly = False
            Me.txtYayoiKariHjo.TabStop = True
            Me.txtBugyoKariHjo.ReadOnly = False
            Me.txtBugyoKariHjo.TabStop = True
            Me.txtDaijinKariHjo.ReadOnly = False
            Me.txtDaijinKariHjo.TabStop = True
        Else
            Me.txtYayoiKariHjo.Text = ""
            Me.txtYayoiKariHjo.ReadOnly = True
            Me.txtYayoiKariHjo.TabStop = False
            Me.txtBugyoKariHjo.Text = ""
            Me.txtBugyoKariHjo.ReadOnly = True
            Me.txtBugyoKariHjo.TabStop = False
            Me.txtDaijinKariHjo.Text = ""
            Me.txtDaijinKariHjo.ReadOnly = True
            Me.txtDaijinKariHjo.TabStop = False
        End If
        Call SubChangeMode(MyMode.KobetuEditChanged)
    End Sub

    ''' <summary>
    ''' 出荷データ存在チェック
    ''' </summary>
    ''' <param name="PI_ChkCd">チェック対象の商品コード</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ格納バッファ</param>
    ''' <returns>エラー=-255,出荷データ件数=0以上</returns>
    Public Function FncKasiCheck(ByVal PI_ChkCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Counts shipment rows for the product code in the current company that are not yet
        ' returned (HEN_SUMI_FL = 0) and whose type classification is at least Rental. A result of
        ' 0 or more is the count. -255 means failure, with the reason in PO_ErrMsg.
        Dim strSQL As String
        Dim ds As DataSet = Nothing
        Dim nRtn As Integer = -255
        Try

            PO_ErrMsg = ""
            strSQL = ""
            ''SELECT句
            strSQL = "SELECT * "
            ''FROM
            strSQL = strSQL + "FROM "
            strSQL = strSQL + " D08_SYUKKA AS D08 "
            ' Single quotes in the company code and product code are doubled before being placed
            ' in SQL string literals.
            strSQL = strSQL + " LEFT JOIN M62_HIN_SYU AS M62 ON M62.HIN_SYU_CD = D08.HIN_SYU_CD AND M62.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ''WHERE
            strSQL = strSQL + "WHERE "
            strSQL = strSQL + " D08.HIN_CD = '" & Replace(PI_ChkCd, "'", "''") & "' "
            strSQL = strSQL + " AND D08.HEN_SUMI_FL = 0 "
            ' Because this WHERE condition is on the left-joined type table, shipment rows with no
            ' matching type have a NULL classification and are excluded.
            strSQL = strSQL + " AND M62.HIN_SYU_BNR >= " & CInt(FKDef.genmHinSyuBnr.Rental)
            strSQL = strSQL + " AND D08.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' A negative return from ExecuteAdapter means the read failed. nRtn stays -255 and the
            ' message is returned to the caller rather than shown.
            If gcnnMain.ExecuteAdapter(strSQL, ds, "Mihen") < 0 Then
                PO_ErrMsg = "受注出荷データの読み込みに失敗しました"
                Exit Try
            End If

            nRtn = ds.Tables("Mihen").Rows.Count

            Exit Try

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Exceptions also leave nRtn at -255; only PO_ErrMsg carries the detail, built with
            ' the same current-method trace as the other handlers.
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & st.GetMethod().ReflectedType.ToString & Chr(13) & Chr(10) & st.GetMethod().Name
        Finally

        End Try
        Return nRtn

    End Function

End Class

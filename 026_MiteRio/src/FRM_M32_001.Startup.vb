' Sets up the form whose messages are titled 得意先登録 and controls how it opens, closes and handles
' keys. The constructor reads permissions and the accounting-software setting, hides the inline
' grid editors, sets input limits, fills combos and applies search defaults, then builds the title
' menu. SetMyTitleMenu attaches TitleMenuItem_Click to the menu items, which either open another
' program or a local dialog. Load restores window geometry from the INI file and shows the list or
' detail panel. FormClosing writes the panel choice and geometry back to the same INI keys, so
' each close decides the next open.
Imports GrapeCity.Win.Editors

Imports FKCom.Com01
Imports FKCom.FK01
Imports FKCom.ST03
Imports fkdef = FKCom.FKDef
Imports FKCom.FK04
Imports FKCom.MST

Imports CtlDef = FKCom.Controls.CtlDef

Partial Public Class FRM_M32_001
    Inherits MiteRio.FRM_COM01_001

    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Each step's failure is caught and its message is shown in Finally, which also sets
    ''' DialogResult to Abort so a caller can tell setup did not finish.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            m_curEditor = Nothing

            ' Both work panels start hidden; Load later reveals exactly one of them through
            ' ShowItiranPanel or ShowKobetuPanel.
            pnl1.Visible = False
            pnlKobetu.Visible = False

            ' Permission flags are read once here with the argument -1 and kept in fields for the
            ' rest of the form's life.
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)
            ' At most one of the three accounting-software flags becomes True, matching
            ' gunyKAIKEI_SOFT; these flags later decide which external code fields are visible.
            m_canUseYayoi = False
            m_canUseBugyo_i = False
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                '弥生連携の場合
                m_canUseYayoi = True
            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                m_canUseBugyo_i = True
            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                '大臣連携の場合
                m_canUseDaijin = True
            End If

            ' Each SendToBack puts its panel at the bottom of the z-order, so pnlTitle ends up
            ' lowest; WinForms docks the back-most controls first, so this order fixes how the
            ' title, footer, description and other panels stack around the filled list area.
            Call pnlKobetu.SendToBack()
            Call pnl1.SendToBack()
            Call pnlSetumei.SendToBack()
            Call pnlFoot.SendToBack()
            Call pnlTitle.SendToBack()

            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' If the grid definition fails, setup stops here, so the data classes and combos below
            ' are never created; strMsg stays empty, so no message or Abort follows.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' All three data-access objects share the main connection gcnnMain.
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            m_clsTokskBnr = New CLS_M31_TokskBnr(gcnnMain)
            m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)
            m_tokskData = New List(Of CLS_M32_Toksk.gtypToksk)

            'コンボボックス初期化
            MakeSentakuList()

            ' The inline grid editors start hidden; Load registers them for shortcuts.
            cboItiranCombo.Visible = False
            cboItiranKeisyoNm.Visible = False
            cboItiranNyukinGrpKbn.Visible = False

            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            ' Length limits for the detail fields, e.g. the honorific box accepts at most 4
            ' characters and the postal code 8.
            txtNm1.MaxLength = 100
            txtNm2.MaxLength = 100
            txtRm.MaxLength = 20
            txtKeisyoNm.MaxLength = 4
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 100
            txtAdr2.MaxLength = 100
            txtTelno.MaxLength = 15
            txtFaxno.MaxLength = 15
            txtMail.MaxLength = 50
            txtUrl.MaxLength = 50
            txtKm.MaxLength = 100
            txtBikou.MaxLength = 40
            txtBikou2.MaxLength = 40
            txtBikou3.MaxLength = 40
            txtGotantou.MaxLength = 20
            cboNyukinGrpKbn.MaxLength = 10
            txtIraininNm.MaxLength = 48

            txtJidoBankCd.MaxLength = 4
            txtJidoBankNm.MaxLength = 15
            txtJidoSitenCd.MaxLength = 3
            txtJidoSitenNm.MaxLength = 15
            txtJidoKozaNo.MaxLength = 7
            txtJidoMeigi.MaxLength = 30
            ' Each grid editor gets the same limit as its detail counterpart (24, 13 and 4), so a
            ' value typed in either view fits the same field.
            txtYayoiHjo.MaxLength = 24
            txtItiranYayoiHjo.MaxLength = 24
            txtBugyoTorisk.MaxLength = 13
            txtItiranBugyoTorisk.MaxLength = 13
            txtDaijinHjo.MaxLength = 4
            txtItiranDaijinHjo.MaxLength = 4

            ' The same format is applied to both Yayoi editors so grid and detail input accept the
            ' same characters.
            txtYayoiHjo.Format = "Ｍ"
            txtItiranYayoiHjo.Format = "Ｍ"

            'エラーは起動時に検知済み
            FK04_SetCombo_Jigyou(True, strMsg, cboItiranJigyou)
            FK04_SetCombo_Jigyou(False, strMsg, cboJigyou)
            ' One call fills both the list and the detail honorific combos.
            FK04_SetCombo_Keisyo(True, strMsg, cboItiranKeisyoNm, cboKeisyoNm)

            ' Each detail combo is filled from the matching m_list collection; MakeSentakuList
            ' above must run first or these lists would be empty.
            SetComboItem(m_listSekPrnFl, cboSekPrnFl)
            SetComboItem(m_listKngHsuFl, cboKngHsuFl)
            SetComboItem(m_listTaxProcFl, cboTaxProcFl)
            SetComboItem(m_listTaxHsuFl, cboTaxHsuFl)
            SetComboItem(m_listGenkakeFl, cboGenkakeFl)
            SetComboItem(m_listTokskSyubetu, cboTokskSyubetu)
            SetComboItem(m_listTesuuryoFl, cboTesuuryoFl)

            SetComboItem(m_listTkaSyurui, cboTkaSyurui)
            SetComboItem(m_listTkaSyuruiRent, cboTkaSyuruiRent)
            SetComboItem(m_listTkaSyuruiKihon, cboTkaSyuruiKihon)
            SetComboItem(m_listNhnPrnFl, cboNhnPrnFl)
            SetComboItem(m_listNhnSeqPrnFl, cboNhnSeqPrnFl)
            SetComboItem(m_listHikitoriPrnFl, cboHikitoriPrnFl)
            SetComboItem(m_listKensyuPrnFl, cboKensyuPrnFl)
            SetComboItem(m_listHosyoSeqFl, cboHosyoSeq)
            SetComboItem(m_listSiyoKbn, cboSiyoKbn)

            pnlKobetuBody.Dock = DockStyle.Fill

            ' The grid code editor copies length, IME mode and format from the detail code box so
            ' both accept the same codes.
            With txtItiranCd
                .MaxLength = txtCd.MaxLength
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            ' The group's full height is saved before the click handler is run once with Nothing
            ' arguments, as if the button had been pressed, so the handler already has the
            ' recorded height.
            m_grpSyosaiHeight = grpJokenSyosai.Height
            btnJokenSyosai_Click(Nothing, Nothing)

            ' Search defaults: search by name, every closing-type and tax-processing checkbox on,
            ' and all text filters empty.
            radSearchNm.Checked = True
            txtJoken.Text = ""
            chkFindSimeTuki.Checked = True
            chkFindSimeTudo.Checked = True
            chkFindTaxProcDenSoto.Checked = True
            chkFindTaxProcIkkatu.Checked = True
            chkFindTaxProcNasi.Checked = True
            txtFindSeqskCd.Text = ""
            txtFindSimebi.Text = ""
            txtFindAdr.Text = ""
            txtFindTokskBnrCd.Text = ""
            txtFindEigTntCd.Text = ""
            chkTaxGenbaBetu.Checked = False

            lblTokskKbn1.Text = FK01.gstrTOKSK_KBN1
            lblTokskKbn2.Text = FK01.gstrTOKSK_KBN2
            lblTokskKbn3.Text = FK01.gstrTOKSK_KBN3
            lblTokskKbn4.Text = FK01.gstrTOKSK_KBN4
            lblTokskKbn5.Text = FK01.gstrTOKSK_KBN5

            ' A blank or whitespace-only category name falls back to a fixed placeholder label.
            If Trim(lblTokskKbn1.Text) = "" Then lblTokskKbn1.Text = "名称未設定"
            If Trim(lblTokskKbn2.Text) = "" Then lblTokskKbn2.Text = "名称未設定"
            If Trim(lblTokskKbn3.Text) = "" Then lblTokskKbn3.Text = "名称未設定"
            If Trim(lblTokskKbn4.Text) = "" Then lblTokskKbn4.Text = "名称未設定"
            If Trim(lblTokskKbn5.Text) = "" Then lblTokskKbn5.Text = "名称未設定"

            ' When the startup setting is the login office, the list's office combo is preselected
            ' with the current office.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                Call FK04_GetComboSelectIndex(cboItiranJigyou, gstrInpJigyou, True, 0, 0)
            End If
            txtSousaiSirskCd.m_SeqSansyoGamen = True

            lblYayoiHjo.Visible = m_canUseYayoi
            txtYayoiHjo.Visible = m_canUseYayoi

            lblBugyoTorisk.Visible = m_canUseBugyo_i
            txtBugyoTorisk.Visible = m_canUseBugyo_i

            lblDaijinHjo.Visible = m_canUseDaijin
            ' The Daijin label and box take the Bugyo fields' position; at most one of the two
            ' pairs is visible, so they share one slot.
            lblDaijinHjo.Location = lblBugyoTorisk.Location
            txtDaijinHjo.Visible = m_canUseDaijin
            txtDaijinHjo.Location = txtBugyoTorisk.Location

            lblSetumei.Dock = DockStyle.Fill

            ' The title menu is built last, after every control has been configured.
            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            '内部エラー
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackFrame(0).GetMethod.Name
        Finally
            'エラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The shared menu is built first, then an extra "その他" entry with one child is appended so the
    ''' handler loop below also covers it.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim strMsg As String = ""
        Try
            Call FK01.FK01_SetTitleMenu(titleMenu)
            Dim sub1 As New ToolStripMenuItem
            sub1.Text = "その他(&O)"
            titleMenu.Items.Add(sub1)
            Dim subB1 As New ToolStripMenuItem
            subB1.Text = "初期値設定(&D)"
            sub1.DropDownItems.Add(subB1)
            Dim i1 As Integer
            ' Only top-level items and their direct drop-down children get the handler; items
            ' nested deeper receive no click handling from here.
            For i1 = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items.Item(i1) Is System.Windows.Forms.ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items.Item(i1), System.Windows.Forms.ToolStripMenuItem).Click, AddressOf Me.TitleMenuItem_Click
                    With CType(titleMenu.Items.Item(i1), System.Windows.Forms.ToolStripMenuItem)
                        Dim i2 As Integer
                        For i2 = 0 To .DropDownItems.Count - 1
                            AddHandler .DropDownItems.Item(i2).Click, AddressOf Me.TitleMenuItem_Click
                        Next
                    End With
                End If
            Next

        Catch ex As Exception
            '内部エラー
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackFrame(0).GetMethod.Name
        Finally
            'エラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An item with a Tag is treated as a program ID to launch; an untagged item is matched by its
    ''' exact text, including the "&amp;D" mnemonic.
    ''' </summary>
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Dim strMsg As String = ""
        Try
            Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            If menuItem.Tag IsNot Nothing Then
                ' The wait cursor stays for a fixed second after the launch call, then reverts,
                ' whether or not the launched program has appeared.
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                FK01.FK01_OpenPg(CType(menuItem.Tag, String))
                System.Threading.Thread.Sleep(1000) '1秒待ってからカーソル戻し
                Me.Cursor = System.Windows.Forms.Cursors.Default
            Else
                '固有処理
                Select Case menuItem.Text
                    ' The initial-value dialog opens modally and is disposed by Using when it
                    ' closes; untagged items with any other text, including the top-level "その他",
                    ' do nothing.
                    Case "初期値設定(&D)"
                        Using frmSyoki As New FRM_M32_005()
                            frmSyoki.ShowDialog(Me)
                        End Using
                End Select
            End If
        Catch ex As Exception
            '内部エラー
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackFrame(0).GetMethod.Name
        Finally
            'エラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M32_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim sIniVal As String = ""
        Try
            ' A negative result stops loading before any panel is shown; any message placed in
            ' strMsg is displayed by Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, New String() { _
                                                   txtItiranBugyoTorisk.Name, _
                                                   txtItiranDaijinHjo.Name, _
                                                   txtItiranCd.Name, _
                                                   txtItiranDate.Name, _
                                                   txtItiranKm.Name, _
                                                   txtItiranMstCd.Name, _
                                                   txtItiranNum.Name, _
                                                   txtItiranStr.Name, _
                                                   txtItiranYayoiHjo.Name, _
                                                   cboItiranCombo.Name, _
                                                   cboItiranKeisyoNm.Name, _
                                                   cboItiranNyukinGrpKbn.Name, _
                                                   txtCd.Name, _
                                                   txtEigTntCd.Name, _
                                                    txtSeqskCd.Name, _
                                                   txtKaisyuCdTudo.Name, _
                                                   txtKaisyuCd1.Name, _
                                                   txtChuketKaisyuCd.Name, _
                                                    txtHonketKaisyuCd.Name}, True)

            '起動時の画面位置をINIファイルから設定
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sIniVal) = 0 And sIniVal <> "" Then
                ' WindowState is stored as the enum's integer (Normal 0, Minimized 1, Maximized
                ' 2). Maximized skips the size keys; Minimized applies nothing; Normal applies
                ' each of the four keys independently, so e.g. a saved GamenWidth of "800" with no
                ' GamenHeight changes only the width.
                If sIniVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf sIniVal <> CStr(FormWindowState.Minimized) Then '標準
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sIniVal) = 0 And sIniVal <> "" Then
                        Me.Width = CInt(sIniVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sIniVal) = 0 And sIniVal <> "" Then
                        Me.Height = CInt(sIniVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sIniVal) = 0 And sIniVal <> "" Then
                        Me.Top = CInt(sIniVal)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sIniVal) = 0 And sIniVal <> "" Then
                        Me.Left = CInt(sIniVal)
                    End If
                End If
            End If

            ' The guarantee-days box is limited to values 0 through 99.
            With txtHosyoNissu
                .orgMaxValue = 99
                .orgMinValue = 0
                .SetDisplayFields(0, ",")
                .SetInputFields(2, 0, "")
            End With

            ' A third startup parameter (index 2) opens the detail panel for that value directly;
            ' otherwise the SyokiGamen value saved at the last close picks the list panel, and
            ' anything else, including a missing key, opens an empty detail panel.
            If FK01.gstrAddParam.Length > 2 Then
                '個別登録処理
                If ShowKobetuPanel(FK01.gstrAddParam(2)) < 0 Then
                    Exit Sub
                End If
            Else
                If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", sIniVal) = 0 And sIniVal <> "" Then
                    If sIniVal = CStr(enmTaisyo.Itiran) Then
                        If ShowItiranPanel(True) < 0 Then
                            Exit Sub
                        End If
                    Else
                        Call ShowKobetuPanel("")
                    End If
                Else
                    Call ShowKobetuPanel("")
                End If
            End If

        Catch ex As Exception
            '内部エラー
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     New StackFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                     New StackFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Confirmation is asked only while btnF5 is enabled; otherwise the form closes without
        ' asking.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "得意先登録",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                ' On "No" the close is cancelled and focus goes back: in list mode to the last
                ' edited cell, or row 0 of the code column when no row is current; in detail mode
                ' to the first name box.
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        If m_curRow < 0 Then
                            ShowEditor(0, enmCol.Cd)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.Kobetu
                        Me.ActiveControl = txtNm1
                End Select
                Exit Sub
            End If
        End If

        FK01.FK01_WriteOpeLog("終了", "")

        ' The current panel is saved so the next Load reopens the same view.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", m_curTaisyo)

        'ウィンドウサイズをINIファイルに保存
        '*********************************
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The state is written as its integer value, which Load compares against CStr of the enum
        ' members.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        ' When minimized or maximized, the normal size and position are saved. Load applies them
        ' only when the saved state is neither maximized nor minimized.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)
    End Sub

    ''' <summary>
    ''' Keys are ignored while a custom control's drop-down is open or the form is disabled, so
    ''' Enter and F1 keep their normal meaning inside an open list.
    ''' </summary>
    Private Sub FRM_M32_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Dim ctl As Windows.Forms.Control = Me.ActiveControl

        If Not CtlDef.GetCustomControlIsDroppedDown(ctl) AndAlso Me.Enabled Then
            Select Case e.KeyCode
                Case Keys.Enter
                    '個別画面TAB設定
                    Select Case ActiveControl.Name

                        ' Enter on the last category box sends focus back to the first name box.
                        Case "txtTokskKbn5"
                            ActiveControl = txtNm1
                            e.Handled = True

                    End Select

                ' F1 refreshes the list only in list mode; in detail mode it is left unhandled.
                Case Keys.F1
                    If m_curTaisyo = enmTaisyo.Itiran Then
                        e.Handled = True
                        Call btnHyoji_Click(Nothing, Nothing)
                    End If

            End Select
        End If

    End Sub

End Class

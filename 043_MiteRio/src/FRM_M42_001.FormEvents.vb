' Partial form class that opens a master-maintenance screen with a list panel (a spreadsheet) and
' a detail panel, and saves its layout between sessions. The constructor sets up permissions, the
' code fields shown for the configured accounting software, input limits, combo contents and the
' title menu. Load registers the running program, restores window geometry from the program's ini
' file, and picks the first panel from a startup parameter or the saved setting. FormClosing may
' ask for confirmation, then writes back the same ini keys that Load reads. Most methods put an
' error message in strErrMsg inside Try/Catch and show it in Finally.
Imports System.Windows.Forms
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "変数定義"
    Dim m_SpdMouseDownFlg As Boolean = False
#End Region

#Region "コントロール定義"
#End Region

#Region "フォーム開催イベント"
    ''' <summary>
    ''' Order matters here: SetSpdDefine runs before anything else uses the spreadsheet, and
    ''' MakeSentakuList runs before the SetComboItem calls that read the lists it builds.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim intRtn As Integer
        ' Every error path ends in Finally. A non-empty strErrMsg, whether set by the Catch or
        ' left by an FK04 or GetSirskBnr call that was given it, is shown and the dialog result is
        ' set to Abort.
        Dim strErrMsg As String = ""
        Try

            Me.Text = lblFrmTitle.Text

            lblSetumei.Text = ""

            m_curEditor = Nothing

            'アクセス権限を取得
            m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)

            ' All three flags are cleared before one is set. If the accounting setting matches
            ' none of the three cases, every software-specific code field stays hidden further
            ' down.
            m_canUseYayoi = False
            m_canUseBugyo_i = False
            m_canUseDaijin = False
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                m_canUseYayoi = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                m_canUseBugyo_i = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                m_canUseDaijin = True
            End If

            ' Sending these panels to the back changes their z-order, which WinForms uses to
            ' decide docking order relative to the Fill-docked list panel and spreadsheet set
            ' below.
            pnlKobetu.SendToBack()
            pnl1.SendToBack()

            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            'スプレッド初期設定
            intRtn = SetSpdDefine()
            ' A spreadsheet setup failure skips all remaining setup. SetSpdDefine is not passed
            ' strErrMsg, so Finally shows nothing on this path.
            If intRtn <> 0 Then
                Exit Sub
            End If

            ' Both data classes are built on the same global main connection.
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
            m_clsSirskBnr = New CLS_M41_SirskBnr(FK01.gcnnMain)

            m_sirskData = New List(Of CLS_M42_Sirsk.gtypSirsk)

            'リスト変換作成
            MakeSentakuList()
            cboItiranCombo.Visible = False
            cboItiranKeisyoNm.Visible = False

            '一覧の表示項目以外を隠す
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            ''コントロールの最大桁数設定
            txtNm1.MaxLength = 100
            txtNm2.MaxLength = 100
            txtRm.MaxLength = 20
            txtKm.MaxLength = 100
            txtKeisyoNm.MaxLength = 4
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 100
            txtAdr2.MaxLength = 100
            txtTelno.MaxLength = 15
            txtFaxno.MaxLength = 15
            txtMail.MaxLength = 50

            txtUrl.MaxLength = 50
            txtBikou.MaxLength = 40
            txtBikou2.MaxLength = 40
            txtBikou3.MaxLength = 40
            txtGotantou.MaxLength = 20

            txtYayoiHjo.MaxLength = 24
            txtItiranYayoiHjo.MaxLength = 24

            txtBugyoTorisk.MaxLength = 13
            txtItiranBugyoTorisk.MaxLength = 13

            txtDaijinHjo.MaxLength = 4
            txtItiranDaijinHjo.MaxLength = 4

            txtFbBankCd.MaxLength = 4
            txtFbBankNm.MaxLength = 30
            txtFbBankkn.MaxLength = 15
            txtFbSitenCd.MaxLength = 3
            txtFbSitenNm.MaxLength = 30
            txtFbSitenKn.MaxLength = 15
            txtFbKozaNo.MaxLength = 7
            txtFbKozaKn.MaxLength = 30

            txtYayoiHjo.Format = "Ｍ"
            txtItiranYayoiHjo.Format = "Ｍ"

            'コンボボックス設定
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboItiranJigyou)
            FK04.FK04_SetCombo_Jigyou(False, strErrMsg, cboJigyou)
            FK04.FK04_SetCombo_Keisyo(True, strErrMsg, cboItiranKeisyoNm, cboKeisyoNm)

            SetComboItem(m_listTaxProcFl, cboTaxProcFl)
            SetComboItem(m_listGenkakeFl, cboGenkakeFl)
            SetComboItem(m_listTesuuryoFl, cboTesuuryoFl)
            SetComboItem(m_listSirskSyubetu, cboSirskSyubetu)
            SetComboItem(m_listKngHsuFL, cboKngHsuFl)
            SetComboItem(m_listTaxHsuFl, cboTaxHsuFl)
            SetComboItem(m_listTkaSyurui, cboTkaSyurui)
            SetComboItem(m_listChuPrnFl, cboChuPrnFl)
            SetComboItem(m_listSiyoKbn, cboSiyoKbn)
            SetComboItem(m_listFbTakoFl, cboFbTakoFl)
            SetComboItem(m_listFbKozaSyu, cboFbKozaSyu)
            SetComboItem(m_listFbTesuryoFl, cboFbTesuryoFl)
            SetComboItem(m_listFbFuriHouFl, cboFbFuriHouFl)

            pnlKobetuBody.Dock = DockStyle.Fill

            'txtItiranCdにtxtCdの設定をコピー
            With txtItiranCd
                .MaxLength = txtCd.MaxLength
                .ImeMode = CType(txtCd, GrapeCity.Win.Editors.EditBase).ImeMode
                .Format = txtCd.Format
            End With

            lblSirskKbn1.Text = FK01.gstrSIRSK_KBN1
            lblSirskKbn2.Text = FK01.gstrSIRSK_KBN2
            lblSirskKbn3.Text = FK01.gstrSIRSK_KBN3
            lblSirskKbn4.Text = FK01.gstrSIRSK_KBN4
            lblSirskKbn5.Text = FK01.gstrSIRSK_KBN5

            ' Trim makes a blank or whitespace-only category name fall back to the placeholder
            ' label.
            If Trim(lblSirskKbn1.Text) = "" Then
                lblSirskKbn1.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn2.Text) = "" Then
                lblSirskKbn2.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn3.Text) = "" Then
                lblSirskKbn3.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn4.Text) = "" Then
                lblSirskKbn4.Text = "名称未設定"
            End If
            If Trim(lblSirskKbn5.Text) = "" Then
                lblSirskKbn5.Text = "名称未設定"
            End If

            ' The list's business combo is preselected with the login value only when the
            ' initial-business setting asks for it.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(cboItiranJigyou, gstrInpJigyou, True, 0, 0)
            End If


            Dim dttBnr As New List(Of MstDef.gtypBnr)
            m_DefaultSirskBnrCd = ""

            ' A return of 0 takes the first returned category code as the default. A positive
            ' return leaves the default empty. A negative return stops setup, and any message
            ' written to strErrMsg is shown.
            intRtn = m_clsSirskBnr.GetSirskBnr(dttBnr, strErrMsg)
            If intRtn = 0 Then
                m_DefaultSirskBnrCd = dttBnr(0).CD
            ElseIf intRtn < 0 Then
                'エラー
                Exit Sub
            End If

            txtSousaiTokskCd.m_SeqSansyoGamen = True

            lblYayoiHjo.Visible = m_canUseYayoi
            txtYayoiHjo.Visible = m_canUseYayoi
            lblBugyoTorisk.Visible = m_canUseBugyo_i
            txtBugyoTorisk.Visible = m_canUseBugyo_i

            lblDaijinHjo.Visible = m_canUseDaijin
            ' Daijin fields take the Bugyo fields' screen position. The flags are exclusive, so
            ' the two never appear together.
            lblDaijinHjo.Location = lblBugyoTorisk.Location
            txtDaijinHjo.Visible = m_canUseDaijin
            txtDaijinHjo.Location = txtBugyoTorisk.Location


            lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True
            SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and the constructor.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    'タイトルメニューの設定
    Private Sub SetMyTitleMenu()

        Dim strErrMsg As String = ""

        Try

            ' Shared title-menu items are added first. The "other" menu with its single child is
            ' appended after them, so the loop below wires both.
            FK01.FK01_SetTitleMenu(titleMenu)

            'その他メニューを追加する
            Dim mnus As New ToolStripMenuItem
            'とりあえず初期値設定メニューのみ
            mnus.Text = "その他(&O)"
            titleMenu.Items.Add(mnus)


            Dim mnu As New ToolStripMenuItem
            mnu.Text = "初期値設定(&D)"
            mnus.DropDownItems.Add(mnu)

            Dim i As Integer
            'titleMenu にクリックイベントを追加する
            For i = 0 To titleMenu.Items.Count - 1

                If TypeOf titleMenu.Items(i) Is ToolStripMenuItem Then
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, _
                        AddressOf TitleMenuItem_Click

                    Dim subMenu As ToolStripMenuItem = _
                            CType(titleMenu.Items(i), ToolStripMenuItem)

                    Dim ii As Integer
                    'ドロップダウンアイテムにもクリックイベントを追加する
                    For ii = 0 To subMenu.DropDownItems.Count - 1
                        AddHandler subMenu.DropDownItems(ii).Click, _
                            AddressOf TitleMenuItem_Click
                    Next
                End If

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'タイトルメニュークリックイベント
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strErrMsg As String = ""

        Try
            Dim mnuSender As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            ' A Tag holds a program identifier to launch, with the wait cursor kept for one
            ' second. Items without a Tag are matched by text. A top-level item whose text has no
            ' Case, for example "その他(&O)", does nothing.
            If mnuSender.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CStr(mnuSender.Tag))
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case mnuSender.Text
                    ' This text must match the caption set in SetMyTitleMenu exactly, or the
                    ' settings dialog can no longer be opened.
                    Case "初期値設定(&D)"
                        Dim frm As New FRM_M42_005
                        frm.ShowDialog(Me)
                End Select
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                    & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    Private Sub FRM_M42_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strwk As String = ""

        Try
            Dim intRet As Integer


            '起動中プログラムの更新
            intRet = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            If intRet < 0 Then
                Exit Sub
            End If

            'ショートカットを設定
            SetShortcuts(Me, GcShortcut1, New String() {txtItiranBugyoTorisk.Name, txtItiranCd.Name, txtItiranDate.Name, txtItiranKm.Name, txtItiranKm.Name, txtItiranMstCd.Name, txtItiranNum.Name, txtItiranStr.Name, txtItiranYayoiHjo.Name, txtItiranDaijinHjo.Name, cboItiranCombo.Name, cboItiranKeisyoNm.Name, txtCd.Name, txtEigTntCd.Name, txtSihskCd.Name, txtKaisyuCdTudo.Name, txtKaisyuCd1.Name, txtSirskBnrCd.Name}, True)

            '画面位置を復元
            Dim intRtn As Integer

            ' WindowState is stored as the enum's integer text, as saved at closing. "2"
            ' (Maximized) maximizes and skips geometry. "1" (Minimized) restores nothing. Any
            ' other value applies each saved size and position key that reads back non-empty.
            ' Non-numeric text makes CInt throw, which lands in the Catch.
            intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strwk)
            If intRtn = 0 And strwk <> "" Then
                If strwk = CStr(CInt(FormWindowState.Maximized)) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strwk <> CStr(CInt(FormWindowState.Minimized)) Then
                    '位置の復元
                    intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strwk)
                    If intRtn = 0 And strwk <> "" Then Me.Width = CInt(strwk)

                    intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strwk)
                    If intRtn = 0 And strwk <> "" Then Me.Height = CInt(strwk)

                    intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strwk)
                    If intRtn = 0 And strwk <> "" Then Me.Top = CInt(strwk)

                    intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strwk)
                    If intRtn = 0 And strwk <> "" Then Me.Left = CInt(strwk)
                End If
            End If

            ' With more than two startup parameters, the third one goes straight to the detail
            ' panel and the saved initial-panel setting is ignored.
            If FK01.gstrAddParam.Length > 2 Then
                '仕入先マスタ画面呼出パラメータ
                If ShowKobetuPanel(FK01.gstrAddParam(2)) < 0 Then
                    Exit Sub
                End If

            Else

                'ini読込
                intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strwk)
                ' Only a saved value equal to the list enum opens the list with focus on
                ' radSearchKm. A missing or other value opens an empty detail panel, and its
                ' return value is not checked.
                If intRtn = 0 And strwk <> "" Then
                    '初期画面（一覧or個別）による表示設定
                    If strwk = CStr(CInt(enmTaisyo.Itiran)) Then

                        '一覧を表示
                        If ShowItiranPanel() < 0 Then
                            Exit Sub
                        End If

                        Me.ActiveControl = radSearchKm

                    Else
                        '個別を表示
                        ShowKobetuPanel("")


                    End If

                Else

                    '個別を表示

                    ShowKobetuPanel("")

                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message _
                & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString _
                & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M42_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Confirmation is asked only while btnF5 is enabled. Answering No cancels the close and
        ' returns focus to the last input position.
        If btnF5.Enabled Then
            If MessageBox.Show("終了してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                e.Cancel = True

                '入力位置へ戻す
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        ' A negative current row means no list cell has been edited yet, so the
                        ' editor opens on row 0 in the code column.
                        If m_curRow < 0 Then
                            ShowEditor(0, enmCol.Cd)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If

                    Case enmTaisyo.Kobetu
                        Me.ActiveControl = txtNm1

                End Select

                ' Leaving here on a cancelled close skips the log entry and keeps the ini settings
                ' from being rewritten.
                Exit Sub
            End If
        End If

        'ログを出力
        FK01.FK01_WriteOpeLog("終了", "")

        '初期表示画面（一覧or個別）選択中を保存する
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CInt(m_curTaisyo))
        '画面位置を保存

        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

    End Sub
#End Region


    '一覧・個別共通---------------------------------

#Region "イベント制御"

    'キー操作のキャンセル
    Private Sub FRM_M42_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored while a custom control's dropdown is open, so Enter or F1 used inside
        ' the dropdown does not also move focus or refresh the list.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode

            Case Keys.Enter
                ' Enter on the category code moves straight to the first name field and marks the
                ' key handled so it is not processed further.
                If Me.ActiveControl.Name = txtSirskBnrCd.Name Then
                    '仕入先分類コードでEnterの場合は名称へ移動する
                    Me.ActiveControl = txtNm1
                    e.Handled = True
                End If

            Case Keys.F1
                ' F1 acts as the display button only in list mode. The click handler is called
                ' with no sender or event arguments.
                If m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    btnHyoji_Click(Nothing, Nothing)

                End If

        End Select

    End Sub

#End Region

End Class

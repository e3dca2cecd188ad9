' Sets up a single lookup dialog that serves many master types, such as customers, billing, sites,
' suppliers, payees, delivery points, products, remarks and accounts, selected by the shared mode
' value FK02.genmFK02_Mode at construction time. The constructor saves that mode and the shared
' SQL, fills the sort and match combos, and restores the user's last search options from an INI
' file. It then defines the grid and switches labels, filters, preset text and grid columns for
' the chosen mode. When the form closes, the same INI keys are written back from the current
' control states, so the keys read in the constructor and those written in FormClosing must stay
' in step. A failure during construction shows a message box and sets DialogResult to Abort.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "変数"

    ''' <summary>
    ''' Declared with upper bound -1, so the array starts with zero elements rather than Nothing.
    ''' </summary>
    Private m_kensakuKana(-1) As String
    ''' <summary>
    ''' Created with the form and disposed in FormClosing; any errors from that dispose are ignored.
    ''' </summary>
    Private m_ds As New DataSet

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' Builds the whole screen before it is shown. Any exception sets strRtnMsg, and Finally turns
    ''' a non-empty message into a message box plus Abort. An early Exit Sub after a failed helper
    ''' also passes through Finally, but the constructor aborts only if strRtnMsg was filled here or
    ''' by SetSyosai_Hin. The grid helpers report their own errors and leave strRtnMsg empty.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' intRtn is reused for every helper return code, and strIniVal is reused for every INI
        ' read.
        Dim intRtn As Integer
        Dim strRtnMsg As String = ""
        Dim strIniVal As String = ""

        Try
            '初期指定を退避
            m_iniFK02Mode = FK02.genmFK02_Mode
            m_iniSql = FK02.gstrFK02_Sql
            ' Design-time heights of the form and the product detail group, saved before any
            ' resizing so later layout code can return to them.
            m_formHight = Me.Height
            m_syosaiHight = grpHinSyosai.Height

            ' Starts the main grid with no rows, so nothing from the designer is shown before a
            ' search.
            spdMain.ActiveSheet.RowCount = 0

            'ソート（キー）
            With cboSortKey
                .Items.Clear()
                ' The position of each item matters: only SelectedIndex is saved to and loaded
                ' from the INI file, so reordering these items would change what a stored index
                ' means.
                .AddList("コード順", enmSort.Cd)
                .AddList("カナ順", enmSort.Km)
                .SelectedIndex = 0
            End With

            'ソート（昇・降）
            With cboSortType
                .Items.Clear()
                .AddList("昇順", enmSortType.Asc)
                .AddList("降順", enmSortType.Desc)
                .SelectedIndex = 0
            End With

            '位置
            With cboBasyo
                .Items.Clear()
                ' Index 1, "starts with", is the index the per-mode prefix presets below select
                ' directly.
                .AddList("含む", enmBasyo.Fukumu)
                .AddList("始まる", enmBasyo.Hajimaru)
                .SelectedIndex = 0
            End With

            '条件をINIから取得

            '部分一致
            radBassuiNm.Checked = True
            ' The key is the setting name plus the mode's number, for example "Bassui_3" when the
            ' mode's value is 3, so each mode remembers its own options. A value counts only when
            ' the call returns 0 and the value is non-empty; otherwise the name option checked
            ' just above stays in effect.
            intRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), strIniVal)
            If intRtn = 0 And strIniVal <> "" Then
                ' The stored value is compared with CStr of the enmAimai members, which is the
                ' form FormClosing writes, and any unknown value falls back to the name option.
                Select Case strIniVal
                    Case CStr(enmAimai.Cd)
                        radBassuiCd.Checked = True
                    Case CStr(enmAimai.Km)
                        radBassuiKm.Checked = True
                    Case Else
                        radBassuiNm.Checked = True
                End Select
            End If

            'ソート（キー）
            intRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Sort_" & CStr(m_iniFK02Mode), strIniVal)
            If intRtn = 0 And strIniVal <> "" Then
                ' CInt on a non-numeric value, or an index outside the item range, throws into the
                ' Catch block and aborts the form.
                cboSortKey.SelectedIndex = CInt(strIniVal)
            End If

            'ソート（昇・降）
            intRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortType_" & CStr(m_iniFK02Mode), strIniVal)
            If intRtn = 0 And strIniVal <> "" Then
                cboSortType.SelectedIndex = CInt(strIniVal)
            End If

            '位置
            intRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Basyo_" & CStr(m_iniFK02Mode), strIniVal)
            If intRtn = 0 And strIniVal <> "" Then
                cboBasyo.SelectedIndex = CInt(strIniVal)
            End If

            '詳細表示
            chkShowSyosai.Visible = False
            chkShowSyosai.Checked = False
            If FK02.genmFK02_Mode = FK02.FK02Mode.Hin Then
                chkShowSyosai.Visible = True
                intRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowSyosai_" & CStr(m_iniFK02Mode), strIniVal)
                If intRtn = 0 And strIniVal = "1" Then
                    chkShowSyosai.Checked = True
                End If
            ElseIf FK02.genmFK02_Mode = FK02.FK02Mode.Hin_Multi Then
                grpHinSyosai.Visible = True
                Splitter1.Visible = True
                intRtn = SetSyosai_Hin(strRtnMsg)
                ' A negative return leaves the constructor. Finally shows strRtnMsg if
                ' SetSyosai_Hin filled it.
                If intRtn < 0 Then
                    Exit Sub
                End If
            End If

            lblSrsrchTop.Text = ""
            lblTaisyoTanpin.Visible = False

            'グリッド定義
            intRtn = SetSpdDefine()
            If intRtn <> 0 Then
                Exit Sub
            End If
            intRtn = SetSpdDefine_Sub()
            If intRtn <> 0 Then
                Exit Sub
            End If

            '画面初期化
            cboJigyou.Items.Clear()
            ' A single empty entry gives the combo an index 0 in modes that never load business
            ' units. The loading modes pick index 0 when no code is preset.
            cboJigyou.Items.Add("")

            lblBassui1.Text = ""
            txtBassui1_Cd.orgNeedKeyDownSansyo = False
            txtBassui1_Cd.Text = ""
            lblBassui1_Rm.Text = ""
            ' The code box starts with no side buttons, and its reference target is set only in
            ' the modes that show it.
            txtBassui1_Cd.SideButtons.Clear()

            lblHinBnr.Visible = False
            ' The first classification caption comes from FK01.gstrHIN_BNR1. The three
            ' classification boxes stay hidden unless a product mode shows them.
            lblHinBnr.Text = FK01.gstrHIN_BNR1
            txtHinBnrCd1.Visible = False
            lblHinBnrNm1.Visible = False
            txtHinBnrCd1.Text = ""
            lblHinBnrNm1.Text = ""
            txtHinBnrCd2.Visible = False
            lblHinBnrNm2.Visible = False
            txtHinBnrCd2.Text = ""
            lblHinBnrNm2.Text = ""
            txtHinBnrCd3.Visible = False
            lblHinBnrNm3.Visible = False
            txtHinBnrCd3.Text = ""
            lblHinBnrNm3.Text = ""

            lblHinTaisyo.Visible = False
            pnlHinTaisyo.Visible = False
            lblZaikoYou.Visible = False

            lblTel.Visible = False
            txtTel.Visible = False
            txtTel.Text = ""

            ' All character-set switch buttons start hidden, and the mode block below re-shows
            ' only the btnAa group where it applies.
            btnKanaHenko.Visible = False
            ChangeVisible_btnAa(False)
            ChangeVisible_btnAlpha(False)
            ChangeVisible_btnNum(False)

            '初期指定を戻す
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql

            'モード別設定
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    Me.Text = "得意先参照"
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    If FK02.gusrFK02_Toksk.JIGYOU_CD <> "" Then
                        ' Preselects the business unit carried in the caller's customer record; an
                        ' empty code selects the blank first entry.
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Toksk.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    ' When the KNSK flag is on and a code prefix is preset, the search starts as
                    ' code match, "starts with" (index 1), with the prefix in the text box. For
                    ' example, prefix "12" gives a code search for codes beginning with "12".
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_TokskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_TokskCdTop
                    End If
                    lblTel.Visible = True
                    txtTel.Visible = True
                    ChangeVisible_btnAa(True)
                    SetColToksk()

                Case FK02.FK02Mode.Toksk_2

                Case FK02.FK02Mode.Seqsk
                    Me.Text = "請求先参照"
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    If FK02.gusrFK02_Seqsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Seqsk.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_TokskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_TokskCdTop
                    End If
                    lblTel.Visible = True
                    txtTel.Visible = True
                    ChangeVisible_btnAa(True)
                    SetColSeqsk()

                Case FK02.FK02Mode.Genba
                    Me.Text = "現場参照"
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False
                    lblBassui1.Visible = True
                    txtBassui1_Cd.Visible = True
                    lblBassui1_Rm.Visible = True
                    ' In site mode the parent customer is a fixed, read-only filter taken from the
                    ' caller's site record.
                    txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    lblBassui1.Text = "得意先"
                    txtBassui1_Cd.Text = FK02.gusrFK02_Genba.TOKSK_CD
                    txtBassui1_Cd.CdCheck()
                    txtBassui1_Cd.ReadOnly = True
                    ' If CdCheck leaves the box empty, the preset customer code is written back so
                    ' the filter value is kept.
                    If txtBassui1_Cd.Text = "" Then
                        txtBassui1_Cd.Text = FK02.gusrFK02_Genba.TOKSK_CD
                    End If
                    lblTel.Visible = True
                    txtTel.Visible = True
                    ChangeVisible_btnAa(True)
                    SetColGenba()

                Case FK02.FK02Mode.Sirsk
                    Me.Text = "仕入先参照"
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    ' Unlike the customer, billing and delivery modes, there is no Else here. With
                    ' no preset code, the combo keeps whatever index FK04_SetCombo_Jigyou left.
                    If FK02.gusrFK02_Sirsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Sirsk.JIGYOU_CD, True, -1, 0)
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_SirskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_SirskCdTop
                    End If
                    ChangeVisible_btnAa(True)
                    SetColSirsk()

                Case FK02.FK02Mode.Sihsk
                    Me.Text = "支払先参照"
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    If FK02.gusrFK02_Sirsk.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Sirsk.JIGYOU_CD, True, -1, 0)
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_SirskCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_SirskCdTop
                    End If
                    ChangeVisible_btnAa(True)
                    SetColSihsk()

                Case FK02.FK02Mode.Nounyu
                    Me.Text = "納入先参照"
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    If FK02.gusrFK02_Nounyu.JIGYOU_CD <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_Nounyu.JIGYOU_CD, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_NounyuCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_NounyuCdTop
                    End If
                    ChangeVisible_btnAa(True)
                    SetColNounyu()

                Case FK02.FK02Mode.Hin
                    Me.Text = "商品参照"
                    ' Single-product mode hides the decide button and the sub grid. Hin_Multi
                    ' instead hides btnOk and keeps them.
                    btnKettei.Visible = False
                    spdSub.Visible = False
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    If FK02.gusrFK02_SearchCondHin.JigyouCd <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_SearchCondHin.JigyouCd, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    ' A preset customer code takes precedence over a supplier code; with neither,
                    ' the partner filter is hidden.
                    If FK02.gusrFK02_SearchCondHin.TokskCd <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_SearchCondHin.TokskCd
                        txtBassui1_Cd.CdCheck()
                    ElseIf FK02.gusrFK02_SearchCondHin.SirskCd <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_SearchCondHin.SirskCd
                        txtBassui1_Cd.CdCheck()
                    Else
                        lblBassui1.Visible = False
                        txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False
                    End If
                    lblHinBnr.Visible = True
                    txtHinBnrCd1.Visible = True
                    lblHinBnrNm1.Visible = True
                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    txtHinBnrCd3.Visible = True
                    lblHinBnrNm3.Visible = True
                    ' The stock label appears only when the caller's condition asks for
                    ' stock-managed items.
                    If FK02.gusrFK02_SearchCondHin.ZaikoYou = FKDef.genmFindZaikoYouhi.Need Then
                        lblZaikoYou.Visible = True
                    End If
                    ' Shows which single-item management condition the caller applied; any other
                    ' flag value hides the label.
                    Select Case FK02.gusrFK02_SearchCondHin.TanpinFl
                        Case FKDef.genmFindTapinFl.NotNeed
                            lblTaisyoTanpin.Visible = True
                            lblTaisyoTanpin.Text = "単品管理外商品"
                        Case FKDef.genmFindTapinFl.Need
                            lblTaisyoTanpin.Visible = True
                            lblTaisyoTanpin.Text = "単品管理商品"
                        Case Else
                            lblTaisyoTanpin.Visible = False
                    End Select
                    ' Same prefix preset as the other modes, using the product code prefix.
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_HinCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_HinCdTop
                    End If
                    ChangeVisible_btnAa(True)
                    SetColHin()

                Case FK02.FK02Mode.Tekiyou
                    Me.Text = "摘要参照"
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    SetColTekiyou()

                Case FK02.FK02Mode.Koza
                    Me.Text = "口座参照"
                    lblJigyou.Visible = False
                    cboJigyou.Visible = False
                    lblBassui1.Visible = False
                    txtBassui1_Cd.Visible = False
                    lblBassui1_Rm.Visible = False
                    SetColKoza()

                ' Mirrors the Hin branch for its filters, but this mode keeps the decide button
                ' and sub grid and hides btnOk.
                Case FK02.FK02Mode.Hin_Multi
                    Me.Text = "商品参照(複数選択)"
                    btnOk.Visible = False
                    FK04_SetCombo_Jigyou(True, strRtnMsg, cboJigyou)
                    If FK02.gusrFK02_SearchCondHin.JigyouCd <> "" Then
                        FK04_GetComboSelectIndex(cboJigyou, FK02.gusrFK02_SearchCondHin.JigyouCd, True, -1, 0)
                    Else
                        cboJigyou.SelectedIndex = 0
                    End If
                    If FK02.gusrFK02_SearchCondHin.TokskCd <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "得意先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_SearchCondHin.TokskCd
                        txtBassui1_Cd.CdCheck()
                    ElseIf FK02.gusrFK02_SearchCondHin.SirskCd <> "" Then
                        txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                        lblBassui1.Visible = True
                        txtBassui1_Cd.Visible = True
                        lblBassui1_Rm.Visible = True
                        lblBassui1.Text = "仕入先"
                        txtBassui1_Cd.Text = FK02.gusrFK02_SearchCondHin.SirskCd
                        txtBassui1_Cd.CdCheck()
                    Else
                        lblBassui1.Visible = False
                        txtBassui1_Cd.Visible = False
                        lblBassui1_Rm.Visible = False
                    End If
                    lblHinBnr.Visible = True
                    txtHinBnrCd1.Visible = True
                    lblHinBnrNm1.Visible = True
                    txtHinBnrCd2.Visible = True
                    lblHinBnrNm2.Visible = True
                    txtHinBnrCd3.Visible = True
                    lblHinBnrNm3.Visible = True
                    If FK02.gusrFK02_SearchCondHin.ZaikoYou = FKDef.genmFindZaikoYouhi.Need Then
                        lblZaikoYou.Visible = True
                    End If
                    Select Case FK02.gusrFK02_SearchCondHin.TanpinFl
                        Case FKDef.genmFindTapinFl.NotNeed
                            lblTaisyoTanpin.Visible = True
                            lblTaisyoTanpin.Text = "単品管理外商品"
                        Case FKDef.genmFindTapinFl.Need
                            lblTaisyoTanpin.Visible = True
                            lblTaisyoTanpin.Text = "単品管理商品"
                        Case Else
                            lblTaisyoTanpin.Visible = False
                    End Select
                    If FK01.gunyKNSK_SIYO_HAJIMARU AndAlso FK02.gusrFK02_HinCdTop <> "" Then
                        radBassuiCd.Checked = True
                        cboBasyo.SelectedIndex = 1
                        txtAimai.Text = FK02.gusrFK02_HinCdTop
                    End If
                    ChangeVisible_btnAa(True)
                    SetColHin()
            End Select

            '画面位置
            COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

            'フォーカス
            If m_iniFK02Mode = FK02.FK02Mode.Hin Then
                Me.ActiveControl = txtHinBnrCd1
            Else
                Me.ActiveControl = txtAimai
            End If

            ' Both confirm buttons start disabled, and nothing in this constructor enables them.
            btnOk.Enabled = False
            btnKettei.Enabled = False

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created here is this constructor's own frame, so the
            ' message names this class and method rather than the method where the exception was
            ' thrown.
            strRtnMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set before the form is shown, which tells the caller that setup failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#End Region

#Region "挙動"

    Private Sub FRM_FK02_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Hides the product detail group and splitter for every mode except Hin and Hin_Multi,
        ' matching the visibility Hin_Multi sets in the constructor.
        If m_iniFK02Mode <> FK02.FK02Mode.Hin And m_iniFK02Mode <> FK02.FK02Mode.Hin_Multi Then
            Me.grpHinSyosai.Visible = False
            Me.Splitter1.Visible = False
        End If
    End Sub

    Private Sub FRM_FK02_001_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' Runs on every close, including cancel. It disposes the dataset first, then saves the current
    ''' search options under the same mode-specific keys the constructor reads.
    ''' </summary>
    Private Sub FRM_FK02_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '終了処理

        'データセットの破棄
        Try
            ' A failure while disposing is swallowed, so saving the options below always runs.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
            End If
        Catch ex As Exception
            '無視
        End Try

        '条件をINIに保存

        '部分一致
        If radBassuiCd.Checked Then
            ' Writes CStr of the enmAimai member, which is exactly the string the constructor
            ' compares against when loading.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), CStr(enmAimai.Cd))
        ElseIf radBassuiKm.Checked Then
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), CStr(enmAimai.Km))
        Else
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Bassui_" & CStr(m_iniFK02Mode), CStr(enmAimai.Nm))
        End If

        'ソート（キー）
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Sort_" & CStr(m_iniFK02Mode), CStr(cboSortKey.SelectedIndex))

        'ソート（昇・降）
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortType_" & CStr(m_iniFK02Mode), CStr(cboSortType.SelectedIndex))

        '位置
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Basyo_" & CStr(m_iniFK02Mode), CStr(cboBasyo.SelectedIndex))

        '商品ならば詳細表示の有無
        If m_iniFK02Mode = FK02.FK02Mode.Hin Or m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
            If Me.chkShowSyosai.Checked Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowSyosai_" & CStr(m_iniFK02Mode), "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ShowSyosai_" & CStr(m_iniFK02Mode), "0")
            End If
        End If

    End Sub

#End Region

#Region "グリッド定義"

    'SetSpdDefine =======================================================================
    '
    '   処理概要: スプレッド画面セット　定義（詳細以外）
    '
    '   返り値:   0–正常終了 / else–エラー
    '
    '===================================================================================

    Private Function SetSpdDefine() As Integer

        Dim intRtn As Integer
        Dim strStyleNm As String
        Dim strRtnMsg As String = ""

        ' Starts as the error value so any early Exit Function, including a failed style
        ' registration, returns non-zero. Only reaching the end of the Try block sets 0.
        SetSpdDefine = -255

        Try

            '各種設定
            spdMain.TabStripPolicy = TabStripPolicy.Always                  'タブ表示
            ' The focus indicator and input map helpers are applied to spdMain before the sheet
            ' options. With ChangeInputmap, Enter is disabled in the grid.
            SetFocusIndicator(spdMain)                                      'フォーカスインジケータ
            ChangeInputmap(spdMain)                                         'Enter無効
            ' Rows are selected as whole blocks, and the sheet works in row mode, so a selection
            ' always means a complete record.
            spdMain.SelectionBlockOptions = SelectionBlockOptions.Rows      '行選択
            ' R1C1 reference style applies to the active sheet only.
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1    'スタイルはR1C1表示
            spdMain.ActiveSheet.OperationMode = OperationMode.RowMode       '選択モード

            '各種スタイル
            strStyleNm = C_STYLENAME_TEXT : intRtn = AddNamedStyle_Text(spdMain, strStyleNm, strRtnMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") : If intRtn <> 0 Then Exit Function

            ' Clears any rows again after styling, so the grid starts empty whatever the helpers
            ' did.
            spdMain.ActiveSheet.RowCount = 0

            SetSpdDefine = 0

        Catch ex As Exception
            ' As in the constructor, the frame is this function's own, so the message names
            ' SetSpdDefine.
            strRtnMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' The error is reported here, so callers only test the return value and show nothing
            ' themselves.
            If strRtnMsg <> "" Then
                MessageBox.Show(strRtnMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

End Class

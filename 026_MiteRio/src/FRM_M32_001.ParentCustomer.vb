' Partial form code for customer records: it copies the record found for a given code into either
' the detail editors or one row of spdMaster, and locks or unlocks the dependent editors depending
' on whether chkOyaFl is checked. It also clears edit flags, builds status and closing-condition
' display text, and runs the closing-condition dialog for the current spread row. Spread work goes
' through spdMaster.ActiveSheet, addressed by row and enmCol columns, with m_curRow, m_chgCol,
' m_curEditor and cboItiranCombo as the shared state for list editing. Checking or unchecking
' chkOyaFl first applies the lock state and then reruns txtCd_ModifiedChanged.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------------
    '機能：親指定がある得意先の指定時に、
    '      親得意先で設定されている入力値セットをする
    '      -----------------------------------------------------------------------
    '引数：入力
    '     （I) PI_OyaCd       ：親得意先コード
    '     （I) PI_SpdRowNo    ： -1 の時  画面の値に上書き
    '                           Else スプレッドの行へ値を書く
    '     （O) PO_ErrMsg      : エラーメッセージ（エラー発生時）
    '----------------------------------------------------------------------------
    Private Function ReadOyaIzonKoumoku(ByVal PI_OyaCd As String, ByVal PI_SpdRowNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer
        ' Holds the record read for PI_OyaCd; it is filled from objToksk.OyaData once GetOneToksk
        ' has loaded it.
        Dim i_typToksk As CLS_M32_Toksk.gtypToksk

        ' The return value starts at -255 and becomes 0 only after every field is copied, so an
        ' early exit or an exception both return -255 to the caller.
        ReadOyaIzonKoumoku = -255
        Try

            ' The form is disabled with a wait cursor while the record loads; the Finally block
            ' restores both even after the Exit Function below or an exception.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim objToksk As New CLS_M32_Toksk(FK01.gcnnMain)
            ' A True result from GetOneToksk is treated as failure: the function leaves with -255,
            ' and PO_ErrMsg keeps whatever that call wrote into it.
            If objToksk.GetOneToksk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) Then Exit Function
            ' -1 selects the detail editors; any other value is used directly as a spread row
            ' index and is not range-checked here.
            If PI_SpdRowNo = -1 Then
                i_typToksk = objToksk.OyaData
                Dim O_CtlCombo As Object
                O_CtlCombo = Me.cboNyukinGrpKbn
                ' Combo editors are set by passing the stored code to FK04_GetComboSelectIndex
                ' rather than assigning text, so the combo shows whichever item matches the code.
                FK04_GetComboSelectIndex(O_CtlCombo, i_typToksk.NYUKIN_GRP_KBN, True, 0, 1)
                txtKaisyuCdTudo.Text = i_typToksk.KAISYU_CD_TUDO
                txtKaisyuCdTudo.m_Rm = i_typToksk.KAISYU_NM_TUDO
                txtKaisyuCd1.Text = i_typToksk.KAISYU_CD1
                txtKaisyuCd1.m_Rm = i_typToksk.KAISYU_NM1
                txtChuketKaisyuCd.Text = i_typToksk.CHUKET_KAISYU_CD
                txtChuketKaisyuCd.m_Rm = i_typToksk.CHUKET_KAISYU_NM
                txtHonketKaisyuCd.Text = i_typToksk.HONKET_KAISYU_CD
                txtHonketKaisyuCd.m_Rm = i_typToksk.HONKET_KAISYU_NM
                ' Only genmSimeTuki selects radSimeTuki; any other stored type selects
                ' radSimeTudo.
                If i_typToksk.SIME_TYPE = FKDef.genmSimeType.genmSimeTuki Then
                    radSimeTuki.Checked = True
                Else
                    radSimeTudo.Checked = True
                End If
                O_CtlCombo = cboSimeYmd1
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.SIME_YMD1), True, 0, 1)
                O_CtlCombo = cboChuketM
                ' The stored month-day value is split by position: the first two characters go to
                ' the month combo and the last two to the day combo, so "0325" gives "03" and
                ' "25". The same split is used for HONKET_MD below.
                FK04_GetComboSelectIndex(O_CtlCombo, Microsoft.VisualBasic.Left(i_typToksk.CHUKET_MD, 2), True, 0, 1)
                O_CtlCombo = cboChuketD
                FK04_GetComboSelectIndex(O_CtlCombo, Microsoft.VisualBasic.Right(i_typToksk.CHUKET_MD, 2), True, 0, 1)
                O_CtlCombo = cboHonketM
                FK04_GetComboSelectIndex(O_CtlCombo, Microsoft.VisualBasic.Left(i_typToksk.HONKET_MD, 2), True, 0, 1)
                O_CtlCombo = cboHonketD
                FK04_GetComboSelectIndex(O_CtlCombo, Microsoft.VisualBasic.Right(i_typToksk.HONKET_MD, 2), True, 0, 1)
                O_CtlCombo = cboJigyou
                FK04_GetComboSelectIndex(O_CtlCombo, i_typToksk.JIGYOU_CD, True, 0, 0)
                O_CtlCombo = cboSekPrnFl
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.SEK_PRN_FL), True, 0, 0)
                O_CtlCombo = cboKngHsuFl
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.KNG_HSU_FL), True, 0, 0)
                ' cboTaxProcFl is set before chkTaxGenbaBetu. If selecting the combo raises
                ' SelectedIndexChanged, that handler may clear the checkbox, and the next line
                ' then sets it back from the record.
                O_CtlCombo = cboTaxProcFl
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.TAX_PROC_FL), True, 0, 0)
                ' The checkbox is checked only when the stored value equals chkOn.
                chkTaxGenbaBetu.Checked = (i_typToksk.TAX_GENBA_BETU = FKDef.genmTaxGenbaBetu.chkOn)
                O_CtlCombo = cboTaxHsuFl
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.TAX_HSU_FL), True, 0, 0)
                O_CtlCombo = cboGenkakeFl
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.GENKAKE_FL), True, 0, 0)
                O_CtlCombo = cboTokskSyubetu
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.TOKSK_SYUBETU), True, 0, 0)
                O_CtlCombo = cboTesuuryoFl
                FK04_GetComboSelectIndex(O_CtlCombo, CStr(i_typToksk.TESUURYO_FL), True, 0, 0)
                txtTegataSite.Value = i_typToksk.TEGATA_SITE
                txtKozaCd.Text = i_typToksk.KOZA_CD
                lblKozaNm.Text = i_typToksk.KOZA_NM
                txtSousaiSirskCd.Text = i_typToksk.SOUSAI_SIRSK_CD
                lblSousaiSirskRm.Text = i_typToksk.SOUSAI_SIRSK_RM
                txtYayoiHjo.Text = i_typToksk.YAYOI_HJO
                txtBugyoTorisk.Text = i_typToksk.BUGYO_TORISK
                ' The Ysn date and amount editors are not copied from the record; they are reset
                ' to empty text and zero.
                txtYsn_t_day.Text = ""
                txtYsn_t_gak.Value = 0
                txtYsn_r_day.Text = ""
                txtYsn_r_gak.Value = 0
                '自動引落し関連
                txtIraininNm.Text = i_typToksk.IRAININ_NM.Trim()
                ' Only the value 1 checks the box; 0 or any other value leaves it unchecked.
                chkJidoHikiYouhi.Checked = i_typToksk.JIDO_HIKI_YOUHI = 1
                ' The two radio buttons are set as a complementary pair: 0 selects the KozaCd
                ' option, and any nonzero value selects the Toksk option.
                radJidoHikiKozaFl_KozaCd.Checked = (i_typToksk.JIDO_HIKI_KOZA_FL = 0)
                radJidoHikiKozaFl_Toksk.Checked = (i_typToksk.JIDO_HIKI_KOZA_FL <> 0)
                txtJidoBankCd.Text = i_typToksk.JIDO_BANK_CD.Trim()
                txtJidoBankNm.Text = i_typToksk.JIDO_BANK_NM.Trim()
                txtJidoSitenCd.Text = i_typToksk.JIDO_SITEN_CD.Trim()
                txtJidoSitenNm.Text = i_typToksk.JIDO_SITEN_NM.Trim()
                ' Futu selects the first radio button, and every other account type selects the
                ' Toza one.
                radJidoKozaSyu_Futu.Checked = (i_typToksk.JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu)
                radJidoKozaSyu_Toza.Checked = (i_typToksk.JIDO_KOZA_SYU <> FKDef.genmKozaSyu.Futu)
                txtJidoKozaNo.Text = i_typToksk.JIDO_KOZA_NO.Trim()
                txtJidoMeigi.Text = i_typToksk.JIDO_MEIGI.Trim()
            Else
                ' The spread branch stores raw codes in the value columns. For coded fields it
                ' also fills the matching *Nm column by looking the code up with
                ' MstDef.GetValListNm in the corresponding m_list* list.
                With spdMaster.ActiveSheet
                    i_typToksk = objToksk.OyaData
                    .Cells(PI_SpdRowNo, enmCol.NyukinGrpKbn).Value = i_typToksk.NYUKIN_GRP_KBN
                    .Cells(PI_SpdRowNo, enmCol.KaisyuCdTudo).Value = i_typToksk.KAISYU_CD_TUDO
                    .Cells(PI_SpdRowNo, enmCol.KaisyuCd1).Text = i_typToksk.KAISYU_CD1
                    .Cells(PI_SpdRowNo, enmCol.ChuketKaisyuCd).Text = i_typToksk.CHUKET_KAISYU_CD
                    .Cells(PI_SpdRowNo, enmCol.HonketKaisyuCd).Text = i_typToksk.HONKET_KAISYU_CD
                    .Cells(PI_SpdRowNo, enmCol.SimeType).Value = i_typToksk.SIME_TYPE
                    .Cells(PI_SpdRowNo, enmCol.SimeYmd1).Value = i_typToksk.SIME_YMD1
                    .Cells(PI_SpdRowNo, enmCol.ChuketMd).Text = i_typToksk.CHUKET_MD
                    .Cells(PI_SpdRowNo, enmCol.HonketMd).Text = i_typToksk.HONKET_MD
                    .Cells(PI_SpdRowNo, enmCol.SekPrnFl).Value = i_typToksk.SEK_PRN_FL
                    .Cells(PI_SpdRowNo, enmCol.SekPrnFlNm).Text = MstDef.GetValListNm(m_listSekPrnFl, i_typToksk.SEK_PRN_FL)
                    .Cells(PI_SpdRowNo, enmCol.KngHsuFl).Value = i_typToksk.KNG_HSU_FL
                    .Cells(PI_SpdRowNo, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(m_listKngHsuFl, i_typToksk.KNG_HSU_FL)
                    .Cells(PI_SpdRowNo, enmCol.TaxProcFl).Value = i_typToksk.TAX_PROC_FL
                    .Cells(PI_SpdRowNo, enmCol.TaxProcFlNm).Text = MstDef.GetValListNm(m_listTaxProcFl, i_typToksk.TAX_PROC_FL)
                    .Cells(PI_SpdRowNo, enmCol.TaxGenbaBetu).Value = i_typToksk.TAX_GENBA_BETU
                    .Cells(PI_SpdRowNo, enmCol.TaxGenbaBetuNm).Text = MstDef.GetValListNm(m_listTaxGenbaBetu, i_typToksk.TAX_GENBA_BETU)
                    .Cells(PI_SpdRowNo, enmCol.TaxHsuFl).Value = i_typToksk.TAX_HSU_FL
                    .Cells(PI_SpdRowNo, enmCol.TaxHsuFlNm).Text = MstDef.GetValListNm(m_listTaxHsuFl, i_typToksk.TAX_HSU_FL)
                    .Cells(PI_SpdRowNo, enmCol.GenkakeFl).Value = i_typToksk.GENKAKE_FL
                    .Cells(PI_SpdRowNo, enmCol.GenkakeFlNm).Text = MstDef.GetValListNm(m_listGenkakeFl, i_typToksk.GENKAKE_FL)
                    .Cells(PI_SpdRowNo, enmCol.TokskSyubetu).Value = i_typToksk.TOKSK_SYUBETU
                    .Cells(PI_SpdRowNo, enmCol.TokskSyubetuNm).Text = MstDef.GetValListNm(m_listTokskSyubetu, i_typToksk.TOKSK_SYUBETU)
                    .Cells(PI_SpdRowNo, enmCol.TesuuryoFl).Text = CStr(i_typToksk.TESUURYO_FL)
                    .Cells(PI_SpdRowNo, enmCol.TesuuryoFlNm).Text = MstDef.GetValListNm(m_listTesuuryoFl, i_typToksk.TESUURYO_FL)
                    .Cells(PI_SpdRowNo, enmCol.TegataSite).Value = i_typToksk.TEGATA_SITE
                    .Cells(PI_SpdRowNo, enmCol.KozaCd).Text = Trim(i_typToksk.KOZA_CD)
                    .Cells(PI_SpdRowNo, enmCol.KozaNm).Text = Trim(i_typToksk.KOZA_NM)
                    .Cells(PI_SpdRowNo, enmCol.SousaiSirskCd).Text = Trim(i_typToksk.SOUSAI_SIRSK_CD)
                    .Cells(PI_SpdRowNo, enmCol.SousaiSirskRm).Text = Trim(i_typToksk.SOUSAI_SIRSK_RM)
                    .Cells(PI_SpdRowNo, enmCol.YayoiHjo).Text = i_typToksk.YAYOI_HJO
                    .Cells(PI_SpdRowNo, enmCol.BugyoTorisk).Text = Trim(i_typToksk.BUGYO_TORISK)
                    .Cells(PI_SpdRowNo, enmCol.Ysn_t_day).Text = ""
                    .Cells(PI_SpdRowNo, enmCol.Ysn_t_gak).Value = 0
                    .Cells(PI_SpdRowNo, enmCol.Ysn_r_day).Text = ""
                    .Cells(PI_SpdRowNo, enmCol.Ysn_r_gak).Value = 0
                    '自動引落し関連
                    .Cells(PI_SpdRowNo, enmCol.IraininNm).Text = i_typToksk.IRAININ_NM.Trim()
                    ' Unlike the stored integer, this cell receives a Boolean: True only when
                    ' JIDO_HIKI_YOUHI is 1.
                    .Cells(PI_SpdRowNo, enmCol.JidoHikiYouhi).Value = (i_typToksk.JIDO_HIKI_YOUHI = 1)
                    .Cells(PI_SpdRowNo, enmCol.JidoHikiKozaFl).Value = i_typToksk.JIDO_HIKI_KOZA_FL
                    .Cells(PI_SpdRowNo, enmCol.JidoBankCd).Text = i_typToksk.JIDO_BANK_CD
                    .Cells(PI_SpdRowNo, enmCol.JidoBankNm).Text = i_typToksk.JIDO_BANK_NM
                    .Cells(PI_SpdRowNo, enmCol.JidoSitenCd).Text = i_typToksk.JIDO_SITEN_CD
                    .Cells(PI_SpdRowNo, enmCol.JidoSitenNm).Text = i_typToksk.JIDO_SITEN_NM
                    .Cells(PI_SpdRowNo, enmCol.JidoKozaSyu).Value = i_typToksk.JIDO_KOZA_SYU
                    .Cells(PI_SpdRowNo, enmCol.JidoKozaSyuNm).Text = MstDef.GetValListNm(m_listJidoKozaSyu, i_typToksk.JIDO_KOZA_SYU)
                    .Cells(PI_SpdRowNo, enmCol.JidoKozaNo).Text = i_typToksk.JIDO_KOZA_NO.Trim()
                    .Cells(PI_SpdRowNo, enmCol.JidoMeigi).Text = i_typToksk.JIDO_MEIGI.Trim()
                End With

            End If

            ' Reached only when every assignment above has succeeded.
            ReadOyaIzonKoumoku = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with the form's type
            ' name and this method's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & st.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Function

    '----------------------------------------------------------------------------
    '機能：得意先処理用
    '      親得意先設定時に使用しない項目を制御する
    '      しない⇒できない：Disabled（背景色）
    '      -----------------------------------------------------------------------
    '引数：入力
    '      PI_IsOya       ：親得意先指定の有無
    '----------------------------------------------------------------------------
    Private Sub SetStatusOyaIzonKoumoku( _
          ByVal PI_IsOya As Boolean _
    )
        ' The flag is inverted: editors are locked when PI_IsOya is False and editable when it is
        ' True. Locked text editors also drop out of the Tab order through i_TabStop.
        Dim i_Lock As Boolean = Not PI_IsOya
        Dim i_TabStop As Boolean = PI_IsOya

        ' When True, txtSeqskCd is made read-only and mirrors the current txtCd value. When False,
        ' it becomes editable and is cleared along with its label, the Ysn fields and the
        ' SousaiSirsk code and label.
        If PI_IsOya Then
            txtSeqskCd.ReadOnly = True
            txtSeqskCd.Text = txtCd.Text
            txtSeqskCd.TabStop = False
            cboNyukinGrpKbn.ReadOnly = False
            cboNyukinGrpKbn.TabStop = True
            radSimeTuki.Enabled = True
            radSimeTudo.Enabled = True
            pnlSime.BackColor = System.Drawing.Color.Transparent
        Else
            txtSeqskCd.ReadOnly = False
            txtSeqskCd.Text = ""
            txtSeqskCd.TabStop = True
            lblSeqskRm.Text = ""
            cboNyukinGrpKbn.ReadOnly = True
            cboNyukinGrpKbn.TabStop = False
            radSimeTuki.Enabled = False
            radSimeTudo.Enabled = False
            pnlSime.BackColor = CtlDef.lockedBackColor
            txtYsn_t_day.Text = ""
            txtYsn_t_gak.Value = 0
            txtYsn_r_day.Text = ""
            txtYsn_r_gak.Value = 0

            txtSousaiSirskCd.Text = ""
            lblSousaiSirskRm.Text = ""
        End If
        ' The closing-date combos are updated only when radSimeTuki is checked; otherwise their
        ' ReadOnly state is left as it was.
        If radSimeTuki.Checked Then
            cboSimeYmd1.ReadOnly = i_Lock
            cboChuketM.ReadOnly = i_Lock
            cboChuketD.ReadOnly = i_Lock
            cboHonketM.ReadOnly = i_Lock
            cboHonketD.ReadOnly = i_Lock
        End If
        txtKaisyuCd1.ReadOnly = i_Lock
        txtKaisyuCdTudo.ReadOnly = i_Lock
        txtChuketKaisyuCd.ReadOnly = i_Lock
        txtHonketKaisyuCd.ReadOnly = i_Lock
        '収入予定登録_20240130
        txtYsn_t_day.ReadOnly = i_Lock
        txtYsn_t_gak.ReadOnly = i_Lock
        txtYsn_r_day.ReadOnly = i_Lock
        txtYsn_r_gak.ReadOnly = i_Lock
        ' The button is enabled exactly when PI_IsOya is True.
        btnYoteiKakunin.Enabled = Not i_Lock
        '収入予定登録__ここまで_20240130
        cboTaxProcFl.ReadOnly = i_Lock
        cboKngHsuFl.ReadOnly = i_Lock
        cboTaxHsuFl.ReadOnly = i_Lock
        cboTokskSyubetu.ReadOnly = i_Lock
        cboSekPrnFl.ReadOnly = i_Lock
        cboGenkakeFl.ReadOnly = i_Lock
        cboTesuuryoFl.ReadOnly = i_Lock
        txtTegataSite.ReadOnly = i_Lock
        txtKozaCd.ReadOnly = i_Lock
        txtSousaiSirskCd.ReadOnly = i_Lock
        txtYayoiHjo.ReadOnly = i_Lock
        txtBugyoTorisk.ReadOnly = i_Lock
        txtDaijinHjo.ReadOnly = i_Lock

        '自動引落し関連
        txtIraininNm.ReadOnly = i_Lock
        ' The automatic-debit editors switch ReadOnly and TabStop together, so locked fields
        ' cannot be reached with Tab.
        txtIraininNm.TabStop = i_TabStop
        chkJidoHikiYouhi.Enabled = Not i_Lock
        ' Checkboxes, radio buttons and their panels are disabled rather than made read-only, so
        ' the locked background colour is painted on them by hand.
        If i_Lock Then
            chkJidoHikiYouhi.BackColor = CtlDef.lockedBackColor
        Else
            chkJidoHikiYouhi.BackColor = Color.Transparent
        End If
        radJidoHikiKozaFl_KozaCd.Enabled = Not i_Lock
        radJidoHikiKozaFl_Toksk.Enabled = Not i_Lock
        If i_Lock Then
            pnlJidoHikiKozaFl.BackColor = CtlDef.lockedBackColor
        Else
            pnlJidoHikiKozaFl.BackColor = Color.Transparent
        End If
        txtJidoBankCd.ReadOnly = i_Lock
        txtJidoBankCd.TabStop = i_TabStop
        txtJidoBankCd.ReadOnly = i_Lock
        txtJidoBankCd.TabStop = i_TabStop
        txtJidoBankNm.ReadOnly = i_Lock
        txtJidoBankNm.TabStop = i_TabStop
        txtJidoSitenCd.ReadOnly = i_Lock
        txtJidoSitenCd.TabStop = i_TabStop
        txtJidoSitenNm.ReadOnly = i_Lock
        txtJidoSitenNm.TabStop = i_TabStop
        radJidoKozaSyu_Toza.Enabled = Not i_Lock
        radJidoKozaSyu_Futu.Enabled = Not i_Lock
        If i_Lock Then
            pnlJidoKozaSyu.BackColor = CtlDef.lockedBackColor
        Else
            pnlJidoKozaSyu.BackColor = Color.Transparent
        End If
        txtJidoKozaNo.ReadOnly = i_Lock
        txtJidoKozaNo.TabStop = i_TabStop
        txtJidoMeigi.ReadOnly = i_Lock
        txtJidoMeigi.TabStop = i_TabStop
    End Sub

    '----------------------------------------------------------------------------
    '機能：得意先処理用
    '      個別得意先設定タブのModifiedの一括クリア
    '      -----------------------------------------------------------------------
    '引数：入力
    '      PI_Container   ：コントロールコンテナ（含操作対象の部品）
    '----------------------------------------------------------------------------
    Private Sub InitKobetuModified()
        ' The recursive clear starts at pnlKobetuBody, so only editors nested inside that panel
        ' are reset.
        Dim wkContainer As Control = Me.pnlKobetuBody
        InitContainerModified(wkContainer)
    End Sub
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        Dim wkCtl As Control
        Dim wkErrMsg As String = ""

        Try

            ' Select Case True runs the first matching branch. The four editor types have Modified
            ' reset; Panel and GroupBox are searched recursively; other controls and other
            ' container types are skipped.
            For Each wkCtl In PI_Container.Controls
                Select Case True
                    Case TypeOf wkCtl Is GrapeCity.Win.Editors.GcTextBox
                        CType(wkCtl, GrapeCity.Win.Editors.GcTextBox).Modified = False
                    Case TypeOf wkCtl Is GrapeCity.Win.Editors.GcNumber
                        CType(wkCtl, GrapeCity.Win.Editors.GcNumber).Modified = False
                    Case TypeOf wkCtl Is GrapeCity.Win.Editors.GcDateTime
                        CType(wkCtl, GrapeCity.Win.Editors.GcDateTime).Modified = False
                    Case TypeOf wkCtl Is GrapeCity.Win.Editors.GcComboBox
                        CType(wkCtl, GrapeCity.Win.Editors.GcComboBox).Modified = False
                    Case TypeOf wkCtl Is Panel OrElse TypeOf wkCtl Is GroupBox
                        ' Each nested call has its own Try block, so an error inside a
                        ' sub-container is shown there, and the outer loop then continues with the
                        ' next control.
                        InitContainerModified(wkCtl)
                End Select
            Next
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & st.GetMethod.Name
        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '機能：得意先処理用
    '      請求締め状況（最終締切日・請求書発行状況）の表示文字列を作成する
    '      -----------------------------------------------------------------------
    '引数：入力
    '      PI_SeiqSimYmd  ：請求確定日（YYYYMMDD）
    '----------------------------------------------------------------------------
    Private Function CreateSeiqSimString( _
        ByVal PI_SeiqSimYmd As String, ByVal PI_SeiqFl As Integer _
    ) As String

        ' A blank or all-space date produces the not-yet-closed text. Otherwise the value is
        ' treated as YYYYMMDD and rebuilt as YYYY/MM/DD from characters 1-4, 5-6 and 7-8.
        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqSimString = "最終締切　未締処理"
        ElseIf PI_SeiqFl = 1 Then
            ' A PI_SeiqFl of exactly 1 adds the issued suffix; any other flag value adds the
            ' not-issued suffix.
            CreateSeiqSimString = "最終締切　" _
                    + Microsoft.VisualBasic.Left(PI_SeiqSimYmd, 4) + "/" _
                    + Mid(PI_SeiqSimYmd, 5, 2) + "/" _
                    + Mid(PI_SeiqSimYmd, 7, 2) + " 請求書発行済み"
        Else
            CreateSeiqSimString = "最終締切　" _
                    + Microsoft.VisualBasic.Left(PI_SeiqSimYmd, 4) + "/" _
                    + Mid(PI_SeiqSimYmd, 5, 2) + "/" _
                    + Mid(PI_SeiqSimYmd, 7, 2) + " 請求書未発行"
        End If

    End Function

    ''' <summary>
    ''' Uses the same blank check and YYYY/MM/DD reformatting as CreateSeiqSimString, with no
    ''' issue-status suffix.
    ''' </summary>
    Private Function CreateSeiqKakuteiString( _
        ByVal PI_SeiqSimYmd As String _
    ) As String

        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqKakuteiString = "最終請求確定　未確定"
        Else
            CreateSeiqKakuteiString = "最終請求確定　" _
                    + Microsoft.VisualBasic.Left(PI_SeiqSimYmd, 4) + "/" _
                    + Mid(PI_SeiqSimYmd, 5, 2) + "/" _
                    + Mid(PI_SeiqSimYmd, 7, 2)
        End If

    End Function

    '----------------------------------------------------------------------------
    '機能：スプレッド・一覧上項目の締条件内容（文字列）にする
    '      -----------------------------------------------------------------------
    '引数：入力
    '      PI_Row            (I) チェック対象行
    '    戻り値
    '        String 整形後
    '----------------------------------------------------------------------------
    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String

        With spdMaster.ActiveSheet

            ' The text is built from the cells of the row as they currently are, so callers must
            ' write the type and day cells before calling this. Only genmSimeTuki adds the day
            ' from SimeYmd1.
            If CInt(.Cells(PI_Row, enmCol.SimeType).Value) = FKDef.genmSimeType.genmSimeTuki Then
                CreateSimeTypeString = "月締 "
                CreateSimeTypeString = CreateSimeTypeString & String.Format(.Cells(PI_Row, enmCol.SimeYmd1).Text) & "日締め"
            Else
                CreateSimeTypeString = "都度請求 "
            End If

        End With

    End Function

    '----------------------------------------------------------------------------
    '機能：請求締条件のサブ画面表示
    '      サブ画面の初期値設定と戻り値の設定を行う（一覧）
    '      -----------------------------------------------------------------------
    '引数：
    '----------------------------------------------------------------------------
    Private Sub ShowSimeTypeSubGamen()

        Dim frm As New FRM_M32_003

        Dim ErrMsg As String = ""

        Try

            With spdMaster.ActiveSheet
                '締　タイプ専用画面 
                frm.m_SIME_TYPE = CInt(.Cells(m_curRow, enmCol.SimeType).Value)
                '締　日(1)
                frm.m_SIME_YMD1 = CInt(.Cells(m_curRow, enmCol.SimeYmd1).Value)
                '　　（2)
                frm.m_CHUKET_MD = .Cells(m_curRow, enmCol.ChuketMd).Text
                '　　（3)
                frm.m_HONKET_MD = .Cells(m_curRow, enmCol.HonketMd).Text
            End With

            ' The cells are written back only when the dialog returns OK.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                With spdMaster.ActiveSheet
                    '締　タイプ専用画面 
                    .Cells(m_curRow, enmCol.SimeType).Value = frm.m_SIME_TYPE
                    '締　日(1)
                    .Cells(m_curRow, enmCol.SimeYmd1).Text = frm.m_SIME_YMD1
                    '　　（2)
                    .Cells(m_curRow, enmCol.ChuketMd).Text = frm.m_CHUKET_MD
                    '　　（3)
                    .Cells(m_curRow, enmCol.HonketMd).Text = frm.m_HONKET_MD

                    'リストの更新のため、一度クリアしてから追加する
                    cboItiranCombo.Items.RemoveAt(0)
                    ' Item 0 of the shared list combo is replaced with text built from the cells
                    ' just written; that is why the cell writes above come first.
                    cboItiranCombo.Items.Insert(0, New ListItem( _
                                New SubItem(CreateSimeTypeString(m_curRow), "")))
                    cboItiranCombo.Items(0).Tag = "0"
                    cboItiranCombo.SelectedIndex = 0

                    ' The display column takes the combo's text. The row is then flagged in
                    ' m_chgCol and its header is coloured so that the change is tracked as
                    ' unsaved.
                    .Cells(m_curRow, enmCol.SimeTypeNm).Text = cboItiranCombo.Text
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    Call SubChangeMode(MyMode.ItiranChanged)

                End With
            Else
                'スプレッドにリストの値が未設定の場合に備えて
                CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & st.GetMethod.Name

        Finally
            ' A form opened with ShowDialog is not disposed when it closes, so it is disposed here
            ' in every case.
            frm.Dispose()
            frm = Nothing
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '↓↓↓2014.09.17 ADD 修正(ID:426)--------------------------
    '----------------------------------------------------------------------------
    '機能：スプレッド行 の見出し列に選択中００：００のラベルを設定
    '      -----------------------------------------------------------------------
    '引数：入力
    '      PI_Row            (I) スプレッドインデックス
    '    戻り値
    '        なし
    '----------------------------------------------------------------------------
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        ' Joins the code and the two name cells of the row with single spaces; empty cells still
        ' leave their separating spaces.
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, enmCol.Cd).Text & " " _
                            & spdMaster.ActiveSheet.Cells(PI_Row, enmCol.Nm1).Text & " " _
                            & spdMaster.ActiveSheet.Cells(PI_Row, enmCol.Nm2).Text
    End Sub
    '↑↑↑2014.09.17 ADD 修正(ID:426)--------------------------


    Private Sub cboKeisyoNm_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cboKeisyoNm.Validated, cboItiranKeisyoNm.Validated
        ' Both combos write into the same txtKeisyoNm. The trimmed text is then written back to
        ' the combo so that it loses its leading and trailing spaces.
        Dim cbo As GrapeCity.Win.Editors.GcComboBox = CType(sender, GrapeCity.Win.Editors.GcComboBox)
        txtKeisyoNm.Text = Trim(cbo.Text)
        cbo.Text = txtKeisyoNm.Text
    End Sub
    Private Sub cboKeisyoNm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles cboKeisyoNm.KeyPress, cboItiranKeisyoNm.KeyPress, cboItiranNyukinGrpKbn.KeyPress
        Dim cbo As GrapeCity.Win.Editors.GcComboBox = CType(sender, GrapeCity.Win.Editors.GcComboBox)

        ' An ideographic (full-width) space toggles the dropdown. The key is marked handled so
        ' that the space is not typed into the text.
        If e.KeyChar = "　" Then
            e.Handled = True
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

    Private Sub chkOya_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOyaFl.CheckedChanged
        Dim wkErrMsg As String = ""

        Try
            ' The lock state is applied first, then txtCd_ModifiedChanged is rerun with Nothing as
            ' its event arguments.
            Call SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
            Call txtCd_ModifiedChanged(sender, Nothing)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString() _
                        & vbCrLf & st.GetMethod.Name
        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After an error the form's DialogResult is set to Abort, which closes it when it
                ' is shown as a modal dialog.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    Private Sub btnJokenSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        ' A height of exactly 20 counts as collapsed; any other height is treated as expanded and
        ' collapses to 20.
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            '2024/09/25 ADD Start システムリニューアル マスタメンテナンス共通化対応
            pnlItiranHead.Height += (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height += (m_grpSyosaiHeight - 20)
            '2024/09/25 ADD End  システムリニューアル マスタメンテナンス共通化対応

        Else
            grpJokenSyosai.Height = 20
            '2024/09/25 ADD Start システムリニューアル マスタメンテナンス共通化対応
            pnlItiranHead.Height -= (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height -= (m_grpSyosaiHeight - 20)
            '2024/09/25 ADD End  システムリニューアル マスタメンテナンス共通化対応

        End If

    End Sub

    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                 Handles cboTaxProcFl.SelectedIndexChanged
        ' A nonzero Tag on the selected tax item disables and unchecks chkTaxGenbaBetu. A zero Tag
        ' re-enables it but leaves its checked state unchanged.
        If CInt(cboTaxProcFl.SelectedItem.Tag) <> 0 Then
            chkTaxGenbaBetu.Enabled = False
            chkTaxGenbaBetu.Checked = False
        Else
            chkTaxGenbaBetu.Enabled = True
        End If
    End Sub

End Class

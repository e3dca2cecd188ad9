' Loads the accounting settings of this form into its controls and later collects the settings the
' user changed. SetCtrlKaikeiBugyo fills the accounting combos and numeric boxes from a DataTable
' keyed by column name. SetCtrlSonota fills the "other" slip-category check boxes and remark
' boxes. Both store each loaded value in the control's Tag as a baseline. SetKousinList_kaisyaAll
' compares each control's current value against that Tag and appends only the differing settings,
' so the loaders must run before the list is built. Accounting entries and option entries share
' one key/value list but are logged to separate lists.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "会計更新リスト取得　※オーバライド関数"

    ''' <summary>
    ''' 会計ソフト　コントロールデータをリストにセットする
    ''' </summary>
    Private Function SetKousinList_kaisyaAll(ByRef PO_KeyList As List(Of String), ByRef PO_ValList As List(Of String), ByRef PO_KaikeiOpeLog As List(Of String), ByRef PO_OptionOpeLog As List(Of String), ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result and survives only when an exception is caught; 0 is returned
        ' once every comparison has run, even when nothing changed and all lists stay empty.
        Dim Ret As Integer = -255
        Try

            ' The caller receives an empty message on success, so any non-empty text signals the
            ' failure path.
            PO_ErrMsg = ""

            '会計ソフト
            If CStr(cboKAIKEI_SOFT.SelectedItem.Tag) <> CStr(cboKAIKEI_SOFT.Tag) Then
                ' The selected item's Tag holds the stored code and the combo's own Tag holds the
                ' loaded baseline, so an unchanged selection adds nothing. Every branch adds one
                ' key and one value together, so index i of PO_KeyList always pairs with index i
                ' of PO_ValList.
                PO_KeyList.Add("KAIKEI_SOFT")
                PO_ValList.Add(CStr(cboKAIKEI_SOFT.SelectedItem.Tag))
                PO_KaikeiOpeLog.Add(lblTitleKAIKEI_SOFT.Text & ": " & cboKAIKEI_SOFT.SelectedItem.Text)
                ' This is the only setting that raises m_chkKaikeiSoft, and it is never cleared
                ' here. A change of software can therefore be detected after this call,
                ' independently of the lists.
                m_chkKaikeiSoft = True
            End If

            '仕訳摘要　分門
            If CStr(cboSIWAKE_BMN.SelectedItem.Tag) <> CStr(cboSIWAKE_BMN.Tag) Then
                ' Same pattern as above; the logged text is the visible item text, not the stored
                ' code.
                PO_KeyList.Add("SIWAKE_BMN")
                PO_ValList.Add(CStr(cboSIWAKE_BMN.SelectedItem.Tag))
                PO_KaikeiOpeLog.Add(lblTitleSIWAKE_BMN.Text & ": " & cboSIWAKE_BMN.SelectedItem.Text)
            End If

            '会計区分　赤黒
            If CStr(cboAKAKUROTENKI_KBN.SelectedItem.Tag) <> CStr(cboAKAKUROTENKI_KBN.Tag) Then
                PO_KeyList.Add("AKAKUROTENKI_KBN")
                PO_ValList.Add(CStr(cboAKAKUROTENKI_KBN.SelectedItem.Tag))
                PO_KaikeiOpeLog.Add(lblTitleAKAKUROTENKI_KBN.Text & ": " & cboAKAKUROTENKI_KBN.SelectedItem.Text)
            End If

            '会計区分　展開
            If CStr(cboTENKIKYOKA_KBN.SelectedItem.Tag) <> CStr(cboTENKIKYOKA_KBN.Tag) Then
                PO_KeyList.Add("TENKIKYOKA_KBN")
                PO_ValList.Add(CStr(cboTENKIKYOKA_KBN.SelectedItem.Tag))
                PO_KaikeiOpeLog.Add(lblTitleTENKIKYOKA_KBN.Text & ": " & cboTENKIKYOKA_KBN.SelectedItem.Text)
            End If

            'コントロールカラム名  SIWAKE_HIN_SYU_KIHON
            If CStr(cboSIWAKE_HIN_SYU_KIHON.SelectedItem.Tag) <> CStr(cboSIWAKE_HIN_SYU_KIHON.Tag) Then
                PO_KeyList.Add("SIWAKE_HIN_SYU_KIHON")
                PO_ValList.Add(CStr(cboSIWAKE_HIN_SYU_KIHON.SelectedItem.Tag))
                PO_KaikeiOpeLog.Add(lblTitleSIWAKE_HIN_SYU_KIHON.Text & ": " & cboSIWAKE_HIN_SYU_KIHON.SelectedItem.Text)
            End If

            '部課遷移抽出キー
            '科目コード
            If Trim(txtBUGYO_I_KETA_KMK_CD.Text) <> CStr(txtBUGYO_I_KETA_KMK_CD.Tag) Then
                ' These boxes are numeric controls whose Tag was set from CInt(UNYO_VAL), so
                ' CStr(Tag) yields the digits as loaded. For example, a loaded 3 gives "3", and
                ' trimmed text "3" counts as unchanged. The stored value is trimmed, but the log
                ' line uses the untrimmed text.
                PO_KeyList.Add("BUGYO_I_KETA_KMK_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_KMK_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_KMK_CD.Text & ": " & txtBUGYO_I_KETA_KMK_CD.Text)
            End If
            '補助コード
            If Trim(txtBUGYO_I_KETA_HJO_CD.Text) <> CStr(txtBUGYO_I_KETA_HJO_CD.Tag) Then
                ' Same trimmed comparison and trimmed value as the account code above.
                PO_KeyList.Add("BUGYO_I_KETA_HJO_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_HJO_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_HJO_CD.Text & ": " & txtBUGYO_I_KETA_HJO_CD.Text)
            End If
            '部門コード
            If Trim(txtBUGYO_I_KETA_BMN_CD.Text) <> CStr(txtBUGYO_I_KETA_BMN_CD.Tag) Then
                ' Same trimmed comparison and trimmed value as the account code above.
                PO_KeyList.Add("BUGYO_I_KETA_BMN_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_BMN_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_BMN_CD.Text & ": " & txtBUGYO_I_KETA_BMN_CD.Text)
            End If
            '取引先コード
            If Trim(txtBUGYO_I_KETA_TORSK_CD.Text) <> CStr(txtBUGYO_I_KETA_TORSK_CD.Tag) Then
                ' Same trimmed comparison and trimmed value as the account code above.
                PO_KeyList.Add("BUGYO_I_KETA_TORSK_CD")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_TORSK_CD.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_TORSK_CD.Text & ": " & txtBUGYO_I_KETA_TORSK_CD.Text)
            End If
            '伝票区分　コントロールカラム名  BUGYO_I_KETA_DENNO
            If Trim(txtBUGYO_I_KETA_DENNO.Text) <> CStr(txtBUGYO_I_KETA_DENNO.Tag) Then
                ' Same trimmed comparison and trimmed value as the account code above; the Tag
                ' comes from case 9 of SetCtrlKaikeiBugyo.
                PO_KeyList.Add("BUGYO_I_KETA_DENNO")
                PO_ValList.Add(Trim(txtBUGYO_I_KETA_DENNO.Text))
                PO_KaikeiOpeLog.Add(lblTitleBUGYO_I_KETA_DENNO.Text & ": " & txtBUGYO_I_KETA_DENNO.Text)
            End If

            'オプション
            '未払オプション　コントロールカラム名  MIHARAI_OPTION
            If CStr(cboMIHARAI_OPTION.SelectedItem.Tag) <> CStr(cboMIHARAI_OPTION.Tag) Then
                ' From here on, changes go to the option log instead of the accounting log, while
                ' keys and values keep sharing the same two lists.
                PO_KeyList.Add("MIHARAI_OPTION")
                PO_ValList.Add(CStr(cboMIHARAI_OPTION.SelectedItem.Tag))
                PO_OptionOpeLog.Add(lblTitleMIHARAI_OPTION.Text & ": " & cboMIHARAI_OPTION.SelectedItem.Text)
            End If
            'SIR管理オプション　コントロールカラム名  OPTION_SIR_KANRI
            If CStr(cboOPTION_SIR_KANRI.SelectedItem.Tag) <> CStr(cboOPTION_SIR_KANRI.Tag) Then
                ' Same option handling as the unpaid option above.
                PO_KeyList.Add("OPTION_SIR_KANRI")
                PO_ValList.Add(CStr(cboOPTION_SIR_KANRI.SelectedItem.Tag))
                PO_OptionOpeLog.Add(lblTitleOPTION_SIR_KANRI.Text & ": " & cboOPTION_SIR_KANRI.SelectedItem.Text)
            End If
            'FB引落入金オプション　コントロールカラム名  FB_HIKI_NYUKIN_OPTION
            If CStr(cboFB_HIKI_NYUKIN_OPTION.SelectedItem.Tag) <> CStr(cboFB_HIKI_NYUKIN_OPTION.Tag) Then
                ' Same option handling as the unpaid option above.
                PO_KeyList.Add("FB_HIKI_NYUKIN_OPTION")
                PO_ValList.Add(CStr(cboFB_HIKI_NYUKIN_OPTION.SelectedItem.Tag))
                PO_OptionOpeLog.Add(lblTitleFB_HIKI_NYUKIN_OPTION.Text & ": " & cboFB_HIKI_NYUKIN_OPTION.SelectedItem.Text)
            End If

            'W_SIR_AUTO_OPTION
            If CStr(cboW_SIR_AUTO_OPTION.SelectedItem.Tag) <> CStr(cboW_SIR_AUTO_OPTION.Tag) Then
                ' Same option handling as the unpaid option above.
                PO_KeyList.Add("W_SIR_AUTO_OPTION")
                PO_ValList.Add(CStr(cboW_SIR_AUTO_OPTION.SelectedItem.Tag))
                PO_OptionOpeLog.Add(lblTitleW_SIR_AUTO_OPTION.Text & ": " & cboW_SIR_AUTO_OPTION.SelectedItem.Text)
            End If


            'FAQバージョン管理(ユーザー) ※オプションログのみ
            'FAQ_User_VerNo
            If Trim(txtFAQ_VerNo.Text).Trim <> CStr(txtFAQ_VerNo.Tag).Trim Then
                ' Both sides are trimmed for the comparison, but the stored value and the log line
                ' keep the raw text, surrounding spaces included.
                PO_KeyList.Add("FAQ_VerNo")
                PO_ValList.Add(txtFAQ_VerNo.Text)
                ' The log line gets a fixed prefix before the label text, because this label alone
                ' does not name the feature.
                PO_OptionOpeLog.Add("FAQバージョン管理用 " & Label1.Text & ": " & txtFAQ_VerNo.Text)
            End If

            'FAQ_UserId
            If Trim(txtFAQ_UserId.Text).Trim <> CStr(txtFAQ_UserId.Tag).Trim Then
                ' Same trimmed comparison with a raw stored value as the version number above.
                PO_KeyList.Add("FAQ_UserId")
                PO_ValList.Add(txtFAQ_UserId.Text)
                PO_OptionOpeLog.Add("FAQバージョン管理用 " & Label2.Text & ": " & txtFAQ_UserId.Text)
            End If

            Ret = 0

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method itself, so the message names this
            ' class and function after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        ' Entries added before the exception remain in the lists, so callers must check Ret before
        ' using them.
        Return Ret

    End Function

#End Region

#Region "各種設定処理"

    ''' <summary>
    ''' 各種入力デフォルトコントロール設定
    ''' </summary>
    Private Sub SetCtrlSonota()
        ' Filled by reference through FK07_SetDenkuLst with the slip-category rows of the
        ' requested kind.
        Dim Denku() As FK07.gtypFK07Denku = Nothing
        ' Kind "6" selects the "other" category, per the inline comment.
        Dim PI_strDenkuShubetsu As String = "6" '分類「その他」
        Dim cboDenku As Ctl_GcColorCombo = Nothing
        Dim curDenkuCd As String = ""

        ' Only the Denku array is used afterwards; cboDenku and curDenkuCd are passed just to
        ' satisfy the call.
        FK07.FK07_SetDenkuLst(PI_strDenkuShubetsu, Denku, cboDenku, curDenkuCd, -1, "", False)

        For i As Integer = 0 To Denku.Length - 1
            ' The code is trimmed before matching, so padded codes still hit the cases below.
            ' Codes other than the four listed are ignored, and their controls keep their previous
            ' state.
            curDenkuCd = Denku(i).DENKU_CD.Trim
            Select Case curDenkuCd
                Case "61W" '振替伝票/出納端数
                    ' Checked only when SIYO_KBN equals SiyoOn. The Tag records the same state as
                    ' "1" or "0" to serve as the change baseline.
                    chkNykFuriDenku_Siyo_1.Checked = (Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykFuriDenku_Siyo_1.Tag = If(Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    ' Both Text and Tag receive the trimmed remark, so an untouched box matches
                    ' its baseline.
                    txtNykFuriDenku_Rm_1.Text = Denku(i).DENKU_RM.Trim
                    txtNykFuriDenku_Rm_1.Tag = Denku(i).DENKU_RM.Trim
                Case "61X" '振替伝票/工事保留
                    ' Same handling as code 61W, for the second transfer-slip pair of controls.
                    chkNykFuriDenku_Siyo_2.Checked = (Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykFuriDenku_Siyo_2.Tag = If(Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykFuriDenku_Rm_2.Text = Denku(i).DENKU_RM.Trim
                    txtNykFuriDenku_Rm_2.Tag = Denku(i).DENKU_RM.Trim
                Case "61Y" '任意伝票/出納端数
                    ' Same handling as code 61W, for the first arbitrary-slip pair of controls.
                    chkNykNebiDenku_Siyo_1.Checked = (Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykNebiDenku_Siyo_1.Tag = If(Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykNebiDenku_Rm_1.Text = Denku(i).DENKU_RM.Trim
                    txtNykNebiDenku_Rm_1.Tag = Denku(i).DENKU_RM.Trim
                Case "61Z" '任意伝票/工事保留
                    ' Same handling as code 61W, for the second arbitrary-slip pair of controls.
                    chkNykNebiDenku_Siyo_2.Checked = (Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn)
                    chkNykNebiDenku_Siyo_2.Tag = If(Denku(i).SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn, "1", "0")
                    txtNykNebiDenku_Rm_2.Text = Denku(i).DENKU_RM.Trim
                    txtNykNebiDenku_Rm_2.Tag = Denku(i).DENKU_RM.Trim
            End Select
        Next

    End Sub

    ''' <summary>
    ''' 各種入力コントロール設定(部課遷移抽出キー、科目補助コード)
    ''' </summary>
    ''' <param name="PO_dt">設定データが格納されたDataTable</param>
    Private Sub SetCtrlKaikeiBugyo(ByRef PO_dt As System.Data.DataTable, PI_kaisiYmd As String)
        Dim Drow As System.Data.DataRow

        Dim lbl As Label = Nothing
        Dim cbo As Ctl_GcColorCombo = Nothing
        Dim txt As Ctl_GcColorText = Nothing
        Dim num As Ctl_GcColorNum = Nothing
        Dim lblName As Label = Nothing

        Dim ColumnName As String
        ' Indexes 0 to 4 map to combos and 5 to 9 to numeric boxes; Case Else covers only index 9.
        For i As Integer = 0 To 9
            ' Resetting these keeps the previous iteration's control from being shown, filled or
            ' locked again. lbl and lblName need no reset because every case assigns them.
            cbo = Nothing : txt = Nothing : num = Nothing
            Select Case i
                Case 0
                    ColumnName = "KAIKEI_SOFT"
                    lbl = lblTitleKAIKEI_SOFT
                    cbo = cboKAIKEI_SOFT
                    lblName = lblKAIKEI_SOFT
                Case 1
                    ColumnName = "SIWAKE_BMN"
                    lbl = lblTitleSIWAKE_BMN
                    cbo = cboSIWAKE_BMN
                    lblName = lblSIWAKE_BMN
                Case 2
                    ColumnName = "AKAKUROTENKI_KBN"
                    lbl = lblTitleAKAKUROTENKI_KBN
                    cbo = cboAKAKUROTENKI_KBN
                    lblName = lblAKAKUROTENKI_KBN
                Case 3
                    ColumnName = "TENKIKYOKA_KBN"
                    lbl = lblTitleTENKIKYOKA_KBN
                    cbo = cboTENKIKYOKA_KBN
                    lblName = lblTENKIKYOKA_KBN
                Case 4
                    ColumnName = "SIWAKE_HIN_SYU_KIHON"
                    lbl = lblTitleSIWAKE_HIN_SYU_KIHON
                    cbo = cboSIWAKE_HIN_SYU_KIHON
                    lblName = lblSIWAKE_HIN_SYU_KIHON
                Case 5
                    ColumnName = "BUGYO_I_KETA_KMK_CD"
                    lbl = lblTitleBUGYO_I_KETA_KMK_CD
                    num = txtBUGYO_I_KETA_KMK_CD
                    lblName = lblBUGYO_I_KETA_KMK_CD
                Case 6
                    ColumnName = "BUGYO_I_KETA_HJO_CD"
                    lbl = lblTitleBUGYO_I_KETA_HJO_CD
                    num = txtBUGYO_I_KETA_HJO_CD
                    lblName = lblBUGYO_I_KETA_HJO_CD
                Case 7
                    ColumnName = "BUGYO_I_KETA_BMN_CD"
                    lbl = lblTitleBUGYO_I_KETA_BMN_CD
                    num = txtBUGYO_I_KETA_BMN_CD
                    lblName = lblBUGYO_I_KETA_BMN_CD
                Case 8
                    ColumnName = "BUGYO_I_KETA_TORSK_CD"
                    lbl = lblTitleBUGYO_I_KETA_TORSK_CD
                    num = txtBUGYO_I_KETA_TORSK_CD
                    lblName = lblBUGYO_I_KETA_TORSK_CD
                Case Else
                    ColumnName = "BUGYO_I_KETA_DENNO"
                    lbl = lblTitleBUGYO_I_KETA_DENNO
                    num = txtBUGYO_I_KETA_DENNO
                    lblName = lblBUGYO_I_KETA_DENNO
            End Select

            ' Rows.Find looks up by primary key, so PO_dt must be keyed on the column name. When
            ' no row exists, that setting's controls are left exactly as they were.
            Drow = PO_dt.Rows.Find(ColumnName)
            If Not Drow Is Nothing Then

                ' A HYOJI_OK of "1" shows and fills the controls; any other value hides them.
                If CStr(Drow("HYOJI_OK")) = "1" Then

                    lbl.Visible = True
                    If Not cbo Is Nothing Then cbo.Visible = True
                    If Not txt Is Nothing Then txt.Visible = True
                    If Not num Is Nothing Then num.Visible = True
                    If Not lblName Is Nothing Then lblName.Visible = True

                    lbl.Text = Trim(CStr(Drow("KEY_NM")))
                    If Not cbo Is Nothing Then
                        ' Passes the stored value to FK04_GetComboSelectIndex to pick the matching
                        ' combo item.
                        FK04.FK04_GetComboSelectIndex(CObj(cbo), CStr(Drow("UNYO_VAL")), True, 0, 0)
                        ' The raw UNYO_VAL becomes the baseline that SetKousinList_kaisyaAll
                        ' compares with the selected item's Tag.
                        cbo.Tag = CStr(Drow("UNYO_VAL"))
                    End If
                    If Not txt Is Nothing Then
                        txt.Text = Trim(CStr(Drow("UNYO_VAL")))
                        txt.Tag = CStr(Drow("UNYO_VAL"))
                    End If
                    If Not num Is Nothing Then
                        ' UNYO_VAL must convert to an integer for these rows, since CInt fails
                        ' otherwise.
                        num.Value = CInt(Drow("UNYO_VAL"))
                        num.Tag = CInt(Drow("UNYO_VAL"))
                    End If
                    lblName.Text = Trim(CStr(Drow("CAPTION")))

                    ' A setting is locked only when the start date is set, the start date is not
                    ' later than today, and HENKO_OK is not "1". Both dates are fixed-width
                    ' yyyyMMdd strings, so the string comparison orders them as dates. An empty
                    ' start date always leaves the control editable.
                    If PI_kaisiYmd <> "" And PI_kaisiYmd <= Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) And CStr(Drow("HENKO_OK")) <> "1" Then
                        If Not cbo Is Nothing Then cbo.ReadOnly = True
                        If Not txt Is Nothing Then txt.ReadOnly = True
                        If Not num Is Nothing Then num.ReadOnly = True
                    Else
                        If Not cbo Is Nothing Then cbo.ReadOnly = False
                        If Not txt Is Nothing Then txt.ReadOnly = False
                        If Not num Is Nothing Then num.ReadOnly = False
                    End If

                Else
                    ' Only visibility is changed here; the values and Tags from any earlier load
                    ' stay on the hidden controls.
                    lbl.Visible = False
                    If Not cbo Is Nothing Then cbo.Visible = False
                    If Not txt Is Nothing Then txt.Visible = False
                    If Not num Is Nothing Then num.Visible = False
                    lblName.Visible = False
                End If
            End If
        Next


    End Sub

#End Region

End Class

''' <summary>
''' Runs a modal dialog where the user picks the new billing customer code for a slip copy. Load
''' fills the old and new codes and names from the shared g_CopySetting, and OK writes the new ones
''' back only after every check passes. Space, F4, a full-width space and opening the drop-down all
''' go through the KeyDown handler, which runs the FK02_Search_Toksk picker and then re-reads the
''' chosen code through m_clsToksk. Typing a code and leaving the box fires Validating, which looks
''' the code up directly. Every lookup reads its result from m_clsToksk.myData, so the constructor
''' must receive that object before any lookup runs, and the caller tells OK from Cancel by
''' DialogResult.
''' </summary>
Public Class FRM_D71_004

#Region "メンバー定数・変数宣言"
    ''' <summary>
    ''' Used as the caption of every message box the form shows, including error and confirmation
    ''' boxes.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "入金入力－伝票複写設定"     '画面名称
#End Region

#Region "支払処理区分コンボボックスリストのインデックス列挙型"
    ''' <summary>
    ''' 支払処理区分コンボボックスリストのインデックス
    ''' </summary>
    Private Enum enmCboTaxProcFlLstIdx As Integer
        SeiqSoto = 0
        DenSoto = 1
        DenMeisaiSoto = 2
        DenUti = 3
        Nasi = 4
    End Enum
#End Region

#Region "現金取引区分コンボボックスリストのインデックス列挙型"
    ''' <summary>
    ''' 現金取引区分コンボボックスリストのインデックス
    ''' </summary>
    Private Enum enmCboGenkakeFlLstIdx As Integer
        Kake = 0
        Cash = 1
        Kari = 2
    End Enum
#End Region

#Region "メンバー定数・変数宣言"
    ''' <summary>
    ''' Supplied by the constructor; each GetOneToksk call refills its myData, which the handlers
    ''' read only after a zero return.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk

    ''' <summary>
    ''' Office code handed to the search picker; it stays empty unless the FK01 setting equals
    ''' LoginJigyou, in which case Load copies FK01.gstrInpJigyou into it.
    ''' </summary>
    Private m_sKnskInitJigyouCd As String = ""          '請求情報初期表示事業所
#End Region

#Region "   公開メソッド"
    ' *************************************************
    ' 機能      コンストラクタ
    ' 返り値    なし
    ' 機能説明  得意先クラスを受け取るコンストラクタ
    ' 備考      なし
    ' *************************************************
    Public Sub New(ByRef PI_clsToksk As CLS_M32_Toksk)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        SetNrmCtlProperty()

        'メンバー変数にセット
        m_clsToksk = PI_clsToksk
    End Sub
#End Region


    Private Sub FRM_D71_004_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim sMode As String = ""
        Dim bShowOK As Boolean = False

        Try
            ' A non-zero return leaves the error text in sMode and skips all field loading, so the
            ' Finally block both disables input and shows the message.
            If SetShortcutsAll(sMode) <> 0 Then
                Exit Try
            End If

            '初期表示事業所コード
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                m_sKnskInitJigyouCd = FK01.gstrInpJigyou
            End If

            With g_CopySetting
                'ヘッダー部
                lblSeqskCd_Old.Text = .Old_SEQSK_CD.Trim
                lblSeqskNm1_Old.Text = .Old_SEQSK_NM1.Trim
                txtSeqskCd_New.Text = .New_SEQSK_CD.Trim
                ' Clearing Modified keeps Validating from looking up the preloaded code again when
                ' focus first leaves the box.
                txtSeqskCd_New.Modified = False
                lblSeqskNm1_New.Text = .New_SEQSK_NM1.Trim
                lblSeqskNm2_New.Text = .New_SEQSK_NM2.Trim

            End With
            bShowOK = True
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message is the exception text, a
            ' blank line, then the form's class name and the method name.
            With (New StackTrace(0)).GetFrame(0)
                sMode = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' If loading did not finish, the new-code panel and OK are disabled so a half-filled
            ' dialog cannot be confirmed; Cancel still works.
            If Not bShowOK Then
                pnlNew.Enabled = False
                btnOk.Enabled = False
            End If
            '終了処理
            If sMode <> "" Then
                ' The form is shown first so the message box appears over it rather than before
                ' the dialog is visible.
                Me.Show()
                MessageBox.Show(sMode, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtSeqskCd_New.DropDownOpening
        ' The control's own drop-down is suppressed and an F4 press is replayed instead, so
        ' opening the drop-down runs the same picker path as F4.
        e.Cancel = True

        Dim kvArg As KeyEventArgs = New KeyEventArgs(Keys.F4)

        If CType(sender, Windows.Forms.Control).Name = Me.txtSeqskCd_New.Name Then
            txtSeqskCd_New_KeyDown(sender, kvArg)
        End If
    End Sub

    ' *************************************************
    ' 機能      入力コントロールのキープレスイベントメソッド
    ' 返り値    なし
    ' 機能説明  日本語スペースを半角スペースへ変更する
    ' 引数      sender   [IN]:イベントを発生させたオブジェクト
    '           e        [IN]:イベント発生時オブジェクト
    ' 備考      なし
    ' *************************************************
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                    Handles txtSeqskCd_New.KeyPress

        ' A full-width space is swallowed and replayed as a Space key, so it opens the picker
        ' exactly like a half-width Space.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim kvArg As System.Windows.Forms.KeyEventArgs = New KeyEventArgs(Keys.Space)
            If CType(sender, Windows.Forms.Control).Name = Me.txtSeqskCd_New.Name Then
                txtSeqskCd_New_KeyDown(sender, kvArg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 請求先コードのKeyDownイベント
    ''' </summary>
    Private Sub txtSeqskCd_New_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSeqskCd_New.KeyDown
        Dim sMsg As String = ""
        Dim iRetCD As Integer
        Dim strWHERE As String
        Dim typToksk As New CLS_M32_Toksk.gtypToksk

        ' Captures the text before any lookup changes it; that value is handed to the picker
        ' through gusrFK02_TokskCdTop.
        strWHERE = txtSeqskCd_New.Text
        typToksk = Nothing

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                e.Handled = True
                gusrFK02_TokskCdTop = strWHERE

                ' A non-zero picker result ends the handler with the box unchanged; on zero the
                ' picked code is re-read with defFindSiyoKbn.All, not the SiyoOnTeisi filter
                ' Validating uses.
                iRetCD = FK02_Search_Toksk(txtSeqskCd_New.Text, True, FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd)
                If iRetCD <> 0 Then
                    Exit Sub
                End If
                iRetCD = m_clsToksk.GetOneToksk(gusrFK02_Toksk.TOKSK_CD, sMsg, MstDef.defFindSiyoKbn.All)
                If iRetCD = 0 Then
                    typToksk = m_clsToksk.myData
                    txtSeqskCd_New.Text = typToksk.CD.Trim
                    txtSeqskCd_New.Modified = False
                    lblSeqskNm1_New.Text = typToksk.NM1.Trim
                    lblSeqskNm2_New.Text = typToksk.NM2.Trim
                ElseIf iRetCD < 0 Then
                    MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Case Keys.Return
                e.Handled = True
                ' Enter first validates the typed code; Validating never reads its event argument,
                ' so passing Nothing is harmless. If the code is unknown, Validating blanks the
                ' box and the picker opens next, so typing a missing code and pressing Enter turns
                ' into a search.
                txtSeqskCd_New_Validating(sender, Nothing)
                If Trim(txtSeqskCd_New.Text) = "" Then
                    gusrFK02_TokskCdTop = strWHERE

                    iRetCD = FK02_Search_Toksk(txtSeqskCd_New.Text, True, FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd)
                    If iRetCD = 0 Then
                        iRetCD = m_clsToksk.GetOneToksk(gusrFK02_Toksk.TOKSK_CD, sMsg, MstDef.defFindSiyoKbn.All)
                        If iRetCD = 0 Then
                            typToksk = m_clsToksk.myData
                            txtSeqskCd_New.Text = typToksk.CD.Trim
                            txtSeqskCd_New.Modified = False
                            lblSeqskNm1_New.Text = typToksk.NM1.Trim
                            lblSeqskNm2_New.Text = typToksk.NM2.Trim
                        ElseIf iRetCD < 0 Then
                            MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
                ' Focus moves on only when a code ends up in the box, so a cancelled or failed
                ' search leaves the cursor in place.
                If Trim(txtSeqskCd_New.Text) <> "" Then
                    SelectNextControl(CType(sender, Windows.Forms.Control), True, (CType(sender, Windows.Forms.Control).TabStop), True, True)
                End If
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' 請求先コードのValidatingイベント
    ''' </summary>
    Private Sub txtSeqskCd_New_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSeqskCd_New.Validating
        ' Works only when the text was edited since the last programmatic set. Any failed lookup
        ' or all-blank entry empties the code and both name labels, so the box never keeps a code
        ' whose names are not shown.
        Dim sMsg As String = ""
        Dim iRetCD As Integer
        Dim typToksk As New CLS_M32_Toksk.gtypToksk
        typToksk = Nothing

        '請求先コード
        If txtSeqskCd_New.Modified Then
            If txtSeqskCd_New.Text.Trim <> "" Then
                ' Unlike the picker path and OK, this lookup uses the SiyoOnTeisi filter.
                iRetCD = m_clsToksk.GetOneToksk(txtSeqskCd_New.Text, sMsg, MstDef.defFindSiyoKbn.SiyoOnTeisi)
                If iRetCD = 0 Then
                    typToksk = m_clsToksk.myData
                    txtSeqskCd_New.Text = typToksk.CD.Trim
                    txtSeqskCd_New.Modified = False

                    lblSeqskNm1_New.Text = typToksk.NM1.Trim
                    lblSeqskNm2_New.Text = typToksk.NM2.Trim
                Else
                    txtSeqskCd_New.Text = ""

                    lblSeqskNm1_New.Text = ""
                    lblSeqskNm2_New.Text = ""
                    ' A positive non-zero result clears the fields silently; only negative results
                    ' show sMsg.
                    If iRetCD < 0 Then
                        MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                txtSeqskCd_New.Text = ""

                lblSeqskNm1_New.Text = ""
                lblSeqskNm2_New.Text = ""
            End If
            ' Cleared on every path, including the blank one, so the next leave does nothing until
            ' the user types again.
            txtSeqskCd_New.Modified = False
        End If
    End Sub

    ' *************************************************
    ' 機能      OKボタン押下処理
    ' 返り値    なし
    ' 機能説明  OKボタン押下時の処理
    ' 引数      sender   [IN]:イベントを発生させたオブジェクト
    '           e        [IN]:イベント発生時オブジェクト
    ' 備考      なし
    ' *************************************************
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim sMsg As String = ""
        Dim iRtn As Integer
        ' Every early Return funnels through Finally, where ctlFocus puts the cursor back in the
        ' code box and a non-empty sMsg is shown; Exit Sub after a No answer sets only ctlFocus.
        Dim ctlFocus As Windows.Forms.Control = Nothing
        Dim typToksk As New CLS_M32_Toksk.gtypToksk
        typToksk = Nothing

        Try
            If txtSeqskCd_New.Text.Trim = "" Then
                ctlFocus = txtSeqskCd_New
                sMsg = "得意先を入力して下さい。"
                Return
            End If

            'マスタ存在確認
            iRtn = m_clsToksk.GetOneToksk(txtSeqskCd_New.Text, sMsg, MstDef.defFindSiyoKbn.All)
            ' Reading with All means a record whose SIYO_KBN is SiyoOff is still found, so it is
            ' rejected with its own message instead of being reported as missing.
            If iRtn = 0 Then
                typToksk = m_clsToksk.myData
                If typToksk.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff Then
                    ctlFocus = txtSeqskCd_New
                    sMsg = "入力された請求先コードは使用区分が「使用しない」に設定されているため、指定できません。"
                    Return
                End If
            Else
                ctlFocus = txtSeqskCd_New
                ' Only return code 15 gets the not-found text; any other non-zero code keeps
                ' whatever GetOneToksk wrote into sMsg.
                If iRtn = 15 Then
                    sMsg = "入力された得意先コードは存在しません。"
                End If
                Return
            End If

            '請求先が同一得意先かどうか
            If typToksk.CD.Trim <> g_CopySetting.Old_SEQSK_CD.Trim Then
                '得意先自身以外の請求先への入金を行う場合の確認メッセージ
                If typToksk.CD.Trim <> typToksk.SEQSK_CD.Trim Then
                    ' Both confirmations run only when the chosen code differs from Old_SEQSK_CD.
                    ' This one asks when the customer's own SEQSK_CD differs from its code; the
                    ' next asks when GENKAKE_FL is Cash. Any answer but Yes to either returns
                    ' focus to the box and leaves g_CopySetting unchanged.
                    If MessageBox.Show("入力された請求先は得意先登録時に請求先として設定されていません。" & vbCrLf & vbCrLf & _
                                       "このまま続行した場合は、これから登録する伝票についてのみ、" & vbCrLf & _
                                       "請求先を得意先自身として扱います。" & vbCrLf & _
                                       "（得意先マスタの請求先は自動的に変更されません。）" & vbCrLf & vbCrLf & _
                                       "このまま伝票の複写登録を続行しますか？", C_GAMEN_NAME, _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then

                        ctlFocus = txtSeqskCd_New
                        Exit Sub
                    End If
                End If

                '現金売上の請求先への掛け入金の場合の確認メッセージ
                If typToksk.GENKAKE_FL = FKDef.genmGenKakeFl.Cash Then
                    If MessageBox.Show("この請求先は得意先登録時に現金売上に設定されているため、" & vbCrLf & _
                                       "基本的には入金入力を行う必要はありません。" & vbCrLf & vbCrLf & _
                                       "このまま伝票の複写登録を続行しますか？", C_GAMEN_NAME, _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then

                        ctlFocus = txtSeqskCd_New
                        Exit Sub
                    End If
                End If
            End If

            ' g_CopySetting is written only here, after every check passes, so Cancel or any
            ' rejected path leaves the caller's earlier new-code values intact.
            With g_CopySetting
                .New_SEQSK_CD = txtSeqskCd_New.Text.Trim
                .New_SEQSK_NM1 = lblSeqskNm1_New.Text.Trim
                .New_SEQSK_NM2 = lblSeqskNm2_New.Text.Trim
            End With

            ' DialogResult is set before Close so the caller sees OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            With (New StackTrace(0)).GetFrame(0)
                sMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            If ctlFocus IsNot Nothing Then
                If ctlFocus.Enabled Then ctlFocus.Focus()
            End If
            '終了処理
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ' *************************************************
    ' 機能      キャンセルボタン押下処理
    ' 返り値    なし
    ' 機能説明  キャンセルボタン押下時の処理
    ' 引数      sender   [IN]:イベントを発生させたオブジェクト
    '           e        [IN]:イベント発生時オブジェクト
    ' 備考      なし
    ' *************************************************
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Returns Cancel without touching g_CopySetting.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' *************************************************
    ' 機能      標準コントロール類のプロパティーセット
    ' 返り値    なし
    ' 機能説明  標準コントロール類のプロパティーセット
    ' 備考      なし
    ' *************************************************
    Private Sub SetNrmCtlProperty()

        '入力サイズ等
        With txtSeqskCd_New
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        ' Must run after InitializeComponent, as the constructor does, because it walks the
        ' controls grpNew already contains.
        InitChildCtrlAllowDrop(grpNew)

    End Sub

    ' *****************************************************************************
    ' 機能        子コントロールをもつコントロールに、ドロップダウン表示「許可」を設定する
    ' 返り値      なし
    ' 機能説明    子コントロールをもつコントロール内のコントロールにドロップダウン表示「許可」を
    '             設定する(開く)
    ' 備考        なし
    ' *****************************************************************************
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Windows.Forms.Control)

        ' Visits each given container's direct children. A Ctl_GcColorText gets AllowDrop only
        ' when it has a side button and the first one is shown. A Panel or GroupBox with children
        ' is recursed into, so nested containers are covered, and any other control is skipped. An
        ' empty ParamArray does nothing.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each Obj As Windows.Forms.Control In PI_Container(i).Controls
                Select Case True
                    Case TypeOf (Obj) Is Ctl_GcColorText
                        'ボタンが１つでも表示されている場合は、ボタンで表示する
                        If CType(Obj, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(Obj, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(Obj, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf (Obj) Is Panel, TypeOf (Obj) Is GroupBox

                        '子コントロールがあればコンテナーの再帰呼び出し
                        If Obj.HasChildren Then
                            InitChildCtrlAllowDrop(Obj)
                        End If
                End Select
            Next
        Next i

    End Sub

    ' *************************************************
    ' 機能      入力コントロールのショートカットキー登録処理
    ' 返り値    00: 正常終了
    '          -255: 異常終了
    ' 機能説明  入力コントロール単位のショートカットキーを登録する
    ' 引数      PO_ErrMsg       [OUT]:エラーメッセージ
    ' 備考      なし
    ' *************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes 0 only after both registrations finish, so any exception
        ' returns -255 with the exception text and method name in PO_ErrMsg.
        Dim iRet As Integer = -255
        Dim arrNamesEntered As New List(Of String)

        Try
            'エラーメッセージを初期化
            PO_ErrMsg = ""

            'ショートカットの設定を行わないコントロール名のリストを作成
            arrNamesEntered.Clear()
            ' The code box gets its own setup through SetShortcuts_Control, and its name goes in
            ' the list handed to the form-wide SetShortcuts call.
            arrNamesEntered.Add(txtSeqskCd_New.Name)

            'グリッドおよびデータコントロール以外のショートカット設定
            CtlDef.SetShortcuts_Control(txtSeqskCd_New, GcShortcut1, Nothing, False)

            'フォーム全体のショートカット登録
            CtlDef.SetShortcuts(Me, GcShortcut1, arrNamesEntered.ToArray, True)
            iRet = 0

        Catch ex As Exception
            '例外エラー
            With (New StackTrace(0)).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

        Return iRet
    End Function
End Class

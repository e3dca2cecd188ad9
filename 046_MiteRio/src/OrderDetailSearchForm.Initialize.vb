' Builds and prepares a search form for order details. The constructor runs the designer setup,
' stores the initial condition and calls MyInitialize, which configures the result spreads, fills
' the combo boxes, computes the default search dates and copies default codes from the initial
' condition into the input boxes. MyInitialize reports failure through its ByRef message string
' rather than by throwing. The constructor shows that message and sets DialogResult to Abort so
' the caller can tell setup failed. The private fields keep search state, such as the selected row
' and the remembered ini section name, across the form's lifetime.
Partial Public Class OrderDetailSearchForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents radSyukkaFl_Mi As Ctl_ColorRadio
    Friend WithEvents cboHaitKbn As Ctl_GcColorCombo

    Friend WithEvents txtJyuNo As Ctl_GcColorText
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents cboHinSyu As Ctl_GcColorCombo

    ''' <summary>検索用日付 初期値</summary>
    Private m_sSearchYmd_1_Def As String = ""

    ''' <summary>検索用日付 初期値</summary>
    Private m_sSearchYmd_2_Def As String = ""

    Private m_nGrpJoken2Height_Disp As Integer = 213
    Private m_nGrpJoken2Height_Hide As Integer = 20
    Private m_IsDispJoken2 As Boolean = True

    '検索結果
    Public m_sSql As String = ""

    '最後に選択していた行
    Private m_nSelectRowIdx As Integer = -1

    '初期表示が行われたかどうかを表すフラグ
    Private m_IsFirstCall As Boolean = True

    '一覧スプレッドを背景で検索するか（共通工程でセットされるOP情報）
    '-> Trueであれば、スプレッドクリック時に明示的にSearchWorkerが呼ばれる
    '-> Falseであれば、SearchWorkerは呼ばれず、検索実行ボタンクリック時に呼ばれる
    Private m_RefreshOnly_On_Knsk As Boolean = False


    '1)『管理情報』iniファイルの[Section]～[次のSectionの直前]までを1レコード分の
    '『管理情報』と定義し、一覧スプレッドにおいて選択された行が有していた
    '『管理情報』の[Section]を覚えておく(m_sIniSectionNm)
    '2)[編集][削除][複写]ボタンクリック時に、m_sIniSectionNmをもとに
    'FK05_JYU_MEI_INPに渡す『管理情報』の項目を作る
    Private m_sIniSectionNm As String = ""

    '一覧スプレッドが背景検索された後で、
    '一覧スプレッドにフォーカス設定が行われる場合、True
    Private m_bIsSetFocusToSpd_After_Search As Boolean = False

    Private m_sBgErrMsg As String = ""

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As OrderDetailSearch.gtypFK03JyuMei2InitialCond)

        Const THIS_METHOD_NAME As String = "New"
        Dim l_sMsg As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try
            '-- 予約項目 --
            m_InitialCond = PI_InitialCond

            ' The integer result is not checked here; failure is detected only by l_sMsg being
            ' non-empty after the call.
            MyInitialize(l_sMsg)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the currently running method, so the text names
            ' this constructor rather than the frame where the exception was thrown.
            Dim oSt As New StackTrace()
            Dim nThisFrameIdx As Integer = 0
            l_sMsg = ex.Message & vbCrLf & vbCrLf & _
                        oSt.GetFrame(nThisFrameIdx).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        oSt.GetFrame(nThisFrameIdx).GetMethod.Name
        Finally
            ' This runs both for a message returned by MyInitialize and for one built from a
            ' caught exception, so either way the user sees it and the form is marked Abort.
            If l_sMsg <> "" Then
                MessageBox.Show(l_sMsg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub


    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <returns>0:正常終了、0以外:異常終了 </returns>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "MyInitialize"
        ' The result stays -255 unless execution reaches the assignment of 0 near the end; any
        ' Exit Try or exception leaves it unchanged.
        Dim l_nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '-- 予約項目 --
            '####################################################################
            '  基本項目設定   -   ■EDIT■   初期処理
            '--------------------------------------------------------------------

            With ResultSpread
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

                .Dock = DockStyle.Fill
                ' Each SpdComm helper receives the spread through a local variable, and the local
                ' is written back to ResultSpread after each call.
                Dim spdCommonSpreadWk As FarPoint.Win.Spread.FpSpread = ResultSpread
                SpdComm.SetFocusIndicator(spdCommonSpreadWk)
                ResultSpread = spdCommonSpreadWk

                spdCommonSpreadWk = ResultSpread
                SpdComm.ChangeInputmap(spdCommonSpreadWk)
                ResultSpread = spdCommonSpreadWk
            End With

            With spd1_Main
                .Columns(-1).Resizable = True 'ColumnsHeaderで列のリサイズを可能にする  
                .RowHeader.Columns(-1).Resizable = False 'Row Headerでの列のリサイズを不可にする
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False 'Row Headerでの行のリサイズを不可にする
                .ColumnHeader.Rows(-1).Resizable = False 'ColumnHeaderで行のリサイズを不可にする
            End With

            ResultSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

            Const C_COL_CNT As Integer = 14
            With spd1_Main
                .OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                ' Column i is bound to the name of the colIdx_FK03JyuMei2 member whose value is i.
                ' For example, column 0 gets member 0's name, through column 13 for the 14
                ' columns.
                .ColumnCount = C_COL_CNT  'この項目を設定しないと無限ループがおこる
                Dim i As Integer
                For i = 0 To C_COL_CNT - 1
                    .Columns(i).DataField = CType(i, OrderDetailSearch.colIdx_FK03JyuMei2).ToString
                Next
                ' Clearing the data source and rows makes the grid start empty.
                .DataSource = Nothing
                .RowCount = 0
            End With

            '各コントロールの初期処理
            SetNrmCtlProperty() '共通項目(背景色・入力チェック等)の設定  

            ' Each setup helper sets PO_ErrMsg on failure. Exit Try skips every later step and
            ' leaves the result at -255.
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then Exit Try

            '配布区分（コンボボックス）
            If FK04.FK04_SetCombo_Haihen(True, FKDef.genmHaihenFl.UriHaitatu, PO_ErrMsg, cboHaitKbn) < 0 Then Exit Try
            '事業（コンボボックス）
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou) < 0 Then Exit Try
            '品種（コンボボックス）
            If FK04.FK04_SetCombo_HinSyu(True, PO_ErrMsg, cboHinSyu) < 0 Then Exit Try

            ' The first seven characters of the server time are taken as year and month, and "/01"
            ' is appended to give the first day of the current month. Going back one month gives
            ' the first day of the previous month, formatted as an eight-digit yyyyMMdd string
            ' with invariant culture.
            m_sSearchYmd_1_Def = Com06.Com06_ToDate(gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(-1).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            m_sSearchYmd_2_Def = ""
            ' InitJoken runs only after both date defaults have been assigned.
            InitJoken()

            With m_InitialCond
                txtSirskCd.Text = .Default_SirskCd
                ' CdCheck runs after the text is set, so it sees the default code; the same order
                ' is used for the other code boxes.
                txtSirskCd.CdCheck()

                txtJyuNo.Text = .Default_JyuNo


                ' Only bit 128 is tested. A value of 129 gives 128 and disables the shipping-flag
                ' controls, while a value of 1 gives 0 and leaves them enabled.
                If (.Default_SyukkaFl And 128) = 128 Then
                    ChangeEnabled_SyukkaFl(False)
                End If

                chkOnlyCar.Visible = False
                chkOnlyCar.Checked = False

                txtTokskCd.Text = .Default_TokskCd
                txtTokskCd.CdCheck()

                txtGenbaCd.Text = .Default_GenbaCd
                txtGenbaCd.CdCheck()
            End With

            ' The select button starts disabled because the grid has no rows yet.
            btnSelect.Enabled = False

            l_nRtn = 0

        Catch ex As Exception
            Dim oSt As New StackTrace()
            Dim nThisFrameIdx As Integer = 0
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        oSt.GetFrame(nThisFrameIdx).GetMethod().ReflectedType.ToString() & vbCrLf & _
                        oSt.GetFrame(nThisFrameIdx).GetMethod.Name
        Finally

        End Try

        Return l_nRtn

    End Function


End Class

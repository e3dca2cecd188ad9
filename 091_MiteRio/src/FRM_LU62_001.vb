''' <summary>
''' Collects matching rows for a period and optional customer, site, product and order-number
''' filters, then shows them in a spreadsheet grouped by customer and site, with a total row after
''' each group; F11 exports the grid. The constructor restores the saved window size and position
''' from the INI file, registers the grid styles, sets the period to the current month and enters
''' Init mode. F1 or the search button runs FncErrCheck, then GetHyojiData, then ShowData behind a
''' two-step progress form, and switches to Hyoji mode, which is the only mode that enables F11.
''' Search conditions live in the shared m_Joken, results in m_dtMatome and the progress form in
''' m_frmSyori. FormClosing writes the window geometry back for the next start.
''' </summary>
Public Class FRM_LU62_001

#Region " 画面定数定義 "

    '------------------------------------------------------------
    '   スタイル名定義
    '------------------------------------------------------------
    Private Const C_STYLENAME_TEXT As String = "styText"                    ' テキスト           (左詰め)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"         ' テキスト           (右詰め)
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"       ' テキスト           (中央)
    ''' <summary>
    ''' SetSpdDefine registers these style names and SetCellStyle_OneLine assigns them per cell. The
    ''' three numeric styles differ in decimal places and value range.
    ''' </summary>
    Private Const C_STYLENAME_TANKA As String = "styTanka"                  ' 単価
    Private Const C_STYLENAME_KIN As String = "styKin"                      ' 金額
    Private Const C_STYLENAME_SUR As String = "stySur"                      ' 数量

#End Region

    '--Enum----------------------------------------------------
    Private Enum MyMode
        ''' <summary>
        ''' SubChangeMode applies these modes. InitErr hides the input panel, Init shows it with
        ''' focus on the customer code, and Hyoji shows the result panel with F11 usable.
        ''' </summary>
        InitErr = 0             '(ｴﾗｰ出力後)
        Init = 1                '(起動後)
        Hyoji = 2               '集計ボタン後
    End Enum
    ''' <summary>
    ''' Grid column indexes are 0 to 15 in declaration order, and ListEnd is 16, one past UriNo.
    ''' Group header rows write columns 0 to 3 by raw index and reuse them for customer code,
    ''' customer name, site code and site name.
    ''' </summary>
    Private Enum enmCol
        HinCd                       '商品コード
        HinNm1                      '品名
        HinSyuRm                    '種別
        Kikan                       '期間
        Nissu                       '日数
        Sur                         '数量
        Tanka                       '単価
        Kin                         '金額
        KihonTanka                  '仕入先単価
        KihonKin                    '仕入基本料
        SirskRm                     '仕入先
        JyuNo                       '受注No
        StartYmd                    '開始日
        KensyuNo                    '検収No
        Aka                         '赤検収
        UriNo                       '売上No
        ListEnd
    End Enum

    ''' <summary>
    ''' Holds the mode last passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' Builds the initial state of the form. Any exception is turned into a message that Finally
    ''' shows, and DialogResult is then set to Abort. An early Exit Sub after a failed grid setup
    ''' skips the input defaults and the mode change.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Dim msg As String = ""
        Dim strBuf As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' Sets AllowDrop on the dropdowns of every text box under Panel1 that shows a side
            ' button, and looks inside nested panels and group boxes.
            InitChildCtrlAllowDrop(Panel1)

            ' パラメータ情報読込み(画面位置・サイズ)
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                ' FormClosing saved the state with CStr of the enum, so "2" means Maximized and
                ' the form opens maximized. A saved Minimized state restores neither size nor
                ' position. A Normal state restores each stored width, height, top and left that
                ' reads back with result 0 and a non-empty string.
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        ' CInt throws on a non-numeric stored value, and that exception stops the
                        ' rest of construction through the Catch below.
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            '検索条件初期化
            m_Joken.Initialize()
            Call ReadIni()

            ' After these three calls pnl1 sits in front of pnlFoot and pnlTitle. WinForms docks
            ' controls from the back of the z-order forward, so the Fill panel pnl1 is laid out
            ' last and takes the space the other two leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'スプレッド初期設定
            If SetSpdDefine() <> 0 Then Exit Sub

            '入力項目初期化
            Me.txtTokskCd.Text = ""
            ' Each code box is cleared first and then given the same CdCheck call that FncErrCheck
            ' makes before a search.
            Call Me.txtTokskCd.CdCheck()
            Me.txtGenbaCd.Text = ""
            Call Me.txtGenbaCd.CdCheck()
            Me.txtGenbaNm.Text = ""
            Me.txtHinCd.Text = ""
            Call Me.txtHinCd.CdCheck()
            Me.txtJyuNo.Text = ""

            ' The period defaults to the current month. For example, on any day of March 2024 the
            ' From box gets 20240301 and the To box gets 20240399 passed through Com06_99toDD.
            ' InvariantInfo keeps yyyyMM on the Gregorian calendar whatever the user's culture is.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            Me.txtKikanTo.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")

            ' In Init mode the input panel is visible, every function button is unusable and focus
            ' is on the customer code.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message holds the
            ' exception text followed by the declaring type and the method name. Every handler in
            ' this class builds its message this way.
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this window through FK01_UpdateActivePG and then installs the shortcut keys. A
    ''' negative result skips the shortcut setup, but a GoTo out of Try still runs Finally, so any
    ''' text left in msg is shown and the form switches to InitErr mode.
    ''' </summary>
    Private Sub FRM_LU62_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim msg As String = ""

        Try
            'マイｳｨﾝﾄﾞｳをﾄｯﾌﾟにする
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, msg) < 0 Then GoTo ExitSub

            ''''ｼｮｰﾄｶｯﾄｷｰ設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

ExitSub:

    End Sub

    Private Sub FRM_LU62_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'ｲﾍﾞﾝﾄ格納
        Call FK01_WriteOpeLog("終了", "")

        ' パラメータ情報書込み
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        ''今回検索項目を保持する
        Call WriteIni()

    End Sub

    Private Sub FRM_LU62_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' When a custom control's dropdown is open, F1 is left to that control. A disabled form
        ' ignores F1, and btnSearch_Click disables the form while it runs, so a repeated F1 cannot
        ' start a second search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub

#Region "Function & Sub"

    ''' <summary>
    ''' Returns 0 once all six named styles are registered. It returns -255 when any registration
    ''' gives a non-zero result or an exception occurs, and the constructor then stops initializing.
    ''' Exit Function inside Try still runs Finally, so any message left in msg is shown.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim msg As String = ""

        Const procName As String = "SetSpdDefine"

        SetSpdDefine = -255

        Try

            '-----------------------------------------------------------------
            ' スプレッド共通設定
            '-----------------------------------------------------------------
            ' スプレッドコントロールの設定をします。
            spd1.SetCursor(FarPoint.Win.Spread.CursorType.LockedCell, Cursors.Default)
            ' Row height 17 is the default for every row that ShowData adds later.
            spd1.ActiveSheet.Rows.Default.Height = 17
            'スプレッドシートタブ
            spd1.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

            'フォーカスセル移動
            SpdComm.SetFocusIndicator(spd1)

            'ENTERキーで右移動をはずす
            SpdComm.ChangeInputmap(spd1)

            '列番号表示を数字にする(A,B,CではなくZZ表示)
            Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '行選択
            Me.spd1_Sheet1.Models.Selection.SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            '更新モード OFF
            Me.spd1_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            ''画面上の行見出し
            Me.spd1_Sheet1.RowHeader.Visible = False

            '-----------------------------------------------------------------
            ' スタイル情報定義
            '-----------------------------------------------------------------
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_CENTER, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            ' Unit price and quantity take their decimal places from the shared FK01 settings, and
            ' amounts use 0 decimals. The bounds passed are ±999,999,999 for unit price,
            ' ±99,999,999,999 for amount and ±9,999,999 for quantity.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, msg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, msg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, msg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function

            SetSpdDefine = 0
        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:

    End Function

    ''' <summary>
    ''' 集計処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' Runs in this order: validate, log the conditions, open the progress form, fetch, stop on
        ' zero rows, fill the grid, scroll to the top-left, then enter Hyoji mode. Every GoTo
        ' ExitSub passes through Finally, which closes the progress form, re-enables the form and
        ' shows msg.
        Dim msg As String = ""

        Const procName As String = "btnSearch_Click"

        Try
            ' Disabling the form also makes the F1 handler ignore key presses until Finally
            ' re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ''ﾎﾞﾀﾝ
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

            ''入力ﾁｪｯｸ
            If FncErrCheck() < 0 Then GoTo ExitSub

            ' Results stay hidden during the search. On any early exit they remain hidden and F11
            ' stays unusable, because Hyoji mode is never reached.
            Me.pnl2.Visible = False
            ''ｲﾍﾞﾝﾄ格納
            Call FK01_WriteOpeLog("集計", _
                                  "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim & _
                                  ", 得意先: " & Me.txtTokskCd.Text.Trim & _
                                  ", 現場ｺｰﾄﾞ: " & Me.txtGenbaCd.Text.Trim & _
                                  ", 現場名: " & Me.txtGenbaNm.Text.Trim)

            ''処理中ﾌｫｰﾑ表示
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            'ﾌﾟﾛｸﾞﾚｽﾊﾞｰ表示
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If GetHyojiData() < 0 Then GoTo ExitSub

            ' With zero rows ShowData is not called. The previous grid contents are kept but
            ' remain hidden.
            If m_dtMatome.Rows.Count < 1 Then
                msg = "集計結果は０件でした。"
                GoTo ExitSub
            End If

            ''表示
            If ShowData() < 0 Then GoTo ExitSub

            Me.pnl2.Visible = False

            ' Progress index 0 is advanced after the fetch and index 1 during display, matching
            ' the order of the two captions given when the progress form was created.
            m_frmSyori.CountUp(1)
            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                msg = "処理を中止しました。"
                GoTo ExitSub
            End If

            'スプレッドを左上へ移動
            spd1.ActiveSheet.SetActiveCell(0, spd1.ActiveSheet.FrozenColumnCount)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spd1.ActiveSheet.SetActiveCell(0, 0)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ''処理中ﾌﾟﾛｸﾞﾚｽﾊﾞｰを閉じる
            Call FK01_FncToTopGamen(Me.Handle, msg)
            Call m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' Cleanup runs in its own Try, so a failure while closing the progress form cannot
            ' stop the form from being re-enabled or msg from being shown.
            Try
                ''処理中ﾌﾟﾛｸﾞﾚｽﾊﾞｰを閉じる
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    Call m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitSub:

    End Sub

    ''' <summary>
    ''' 入力項目のエラーチェック
    ''' </summary>
    ''' <returns>0:入力OK / 0以外:入力NG</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        ' Returns 0 only when both period boxes are non-empty and From is not later than To.
        ' Otherwise focus moves to the offending box, the message is shown here and the result
        ' stays -255.
        Dim msg As String = ""
        Const procName As String = "FncErrCheck"

        FncErrCheck = -255

        Try

            Call Me.txtTokskCd.CdCheck()
            Call Me.txtGenbaCd.CdCheck()
            Call Me.txtHinCd.CdCheck()

            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                msg = "期間を指定してください"
            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                msg = "期間を指定してください"
            ElseIf txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                msg = "期間の範囲指定が不正です"
            Else
                FncErrCheck = 0
                GoTo ExitFunction
            End If

            ' The form is re-enabled before the message box because btnSearch_Click disabled it.
            ' msg is then cleared so that Finally does not show the same text a second time.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            msg = ""

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:

    End Function

    ''' <summary>
    ''' 表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetHyojiData() As Integer

        ' Copies the trimmed inputs into the shared m_Joken conditions and then calls GetData.
        ' Returns 0 unless GetData returns a negative value, the user cancels or an exception
        ' occurs. Messages from GetData come back in msg and are shown in Finally.
        Dim msg As String = ""

        Const procName As String = "GetHyojiData"

        GetHyojiData = -255

        Try

            m_Joken.TokskCd = Trim(Me.txtTokskCd.Text)
            m_Joken.GenbaCd = Trim(Me.txtGenbaCd.Text)
            m_Joken.GenbaNm_Like = Trim(Me.txtGenbaNm.Text)
            m_Joken.HinCd = Trim(Me.txtHinCd.Text)

            Me.txtJyuNo.Text = Trim(Me.txtJyuNo.Text)
            ' Right-aligns the order number to width 9 and writes it back to the box. For example,
            ' "123" becomes six spaces followed by "123", an empty box becomes nine spaces, and
            ' text of nine or more characters is left unchanged.
            Me.txtJyuNo.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNo.Text)
            m_Joken.JyuNo = Me.txtJyuNo.Text

            m_Joken.SetKikanFr(Me.txtKikanFr.Text)
            m_Joken.SetKikanTo(Trim(Me.txtKikanTo.Text))

            m_frmSyori.SetBarValue(1, 0, 0)

            ' m_frmSyori must already exist when this runs, since both the bar update above and
            ' the count below use it.
            If GetData(msg) < 0 Then GoTo ExitFunction
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                msg = "処理を中止しました。"
                GoTo ExitFunction
            End If

            GetHyojiData = 0

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:

    End Function

    ''' <summary>
    ''' Rebuilds the grid from m_dtMatome. Each customer and site group gets a lavender header row,
    ''' its detail rows and a total row. Returns 0, or -255 on cancel or exception.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim gokeiKin As Decimal

        Dim msg As String = ""

        Const procName As String = "ShowData"

        ShowData = -255

        Try
            ' Sets the progress range for the display step to the number of rows to be shown.
            m_frmSyori.SetBarValue(m_dtMatome.Rows.Count, 0, 0)

            ' RowCount 0 removes the previous results before the new rows are appended.
            spd1_Sheet1.RowCount = 0
            Me.spd1_Sheet1.RowHeader.Visible = False

            Dim intDtlRow As Integer
            Dim dtRow() As DataRow
            ' An empty filter returns every row, sorted so that rows of one customer and site are
            ' next to each other. That order is what the group breaks below rely on. With no rows
            ' the loop is skipped and a single total row of 0 is still added.
            dtRow = m_dtMatome.Select("", "TOKSK_CD, GENBA_CD, REN_URI, HIN_CD, HIN_NM1, KIKAN_FROM, KIKAN_TO, JDATA_NO, DATA_NO, LINE_NO")

            For intRow As Integer = 0 To dtRow.Length - 1
                Dim dr1 As DataRow = dtRow(intRow)

                ' dr2 is the previous sorted row. It is used below to leave out a product code and
                ' name that repeat.
                Dim dr2 As DataRow = Nothing
                If intRow <> 0 Then
                    dr2 = dtRow(intRow - 1)
                End If

                ''データ刻み部
                If intRow = 0 OrElse _
                        CStr(dtRow(intRow - 1)("TOKSK_CD")).Trim <> CStr(dtRow(intRow)("TOKSK_CD")).Trim OrElse _
                        CStr(dtRow(intRow - 1)("GENBA_CD")).Trim <> CStr(dtRow(intRow)("GENBA_CD")).Trim Then

                    ''現場までの刻み終了

                    If intRow <> 0 Then

                        ''合計行出力
                        AddSpdRow_Goukei(gokeiKin)

                    End If

                    ' Reached on the first row, or when the trimmed customer or site code changes.
                    ' The previous group's total row has already been appended just above, so each
                    ' total follows its own detail rows.
                    intDtlRow = spd1_Sheet1.RowCount
                    spd1_Sheet1.AddRows(spd1_Sheet1.RowCount, 1)

                    Call SetCellStyle_OneLine(intDtlRow)
                    spd1_Sheet1.Rows(intDtlRow).BackColor = Color.Lavender
                    spd1_Sheet1.Rows(intDtlRow).ForeColor = Color.Blue

                    spd1_Sheet1.Cells(intDtlRow, 0).Text = CStr(dr1("TOKSK_CD")).Trim
                    spd1_Sheet1.Cells(intDtlRow, 1).Text = CStr(dr1("TOKSK_RM")).Trim

                    spd1_Sheet1.Cells(intDtlRow, 2).StyleName = C_STYLENAME_TEXT
                    spd1_Sheet1.Cells(intDtlRow, 2).Text = CStr(dr1("GENBA_CD"))
                    spd1_Sheet1.Cells(intDtlRow, 3).StyleName = C_STYLENAME_TEXT
                    spd1_Sheet1.Cells(intDtlRow, 3).Text = CStr(dr1("GENBA_NM1")) & " " & CStr(dr1("GENBA_NM2"))
                    ' The site name spans from column 3 to column 15 (3 + 13 − 1), which is UriNo,
                    ' the last column.
                    spd1_Sheet1.Cells(intDtlRow, 3).ColumnSpan = 13

                    ' The running total restarts for each customer and site group.
                    gokeiKin = 0

                End If

                intDtlRow = spd1_Sheet1.RowCount
                spd1_Sheet1.AddRows(spd1_Sheet1.RowCount, 1)

                Call SetCellStyle_OneLine(intDtlRow)

                ' Product code and name are printed only when they differ from the previous data
                ' row or a new site starts, so a run of the same product within a site shows them
                ' once. On the first row dr2 is Nothing, but OrElse stops before it is read.
                If intRow = 0 OrElse _
                    CStr(dr2("TOKSK_CD")).Trim <> CStr(dr1("TOKSK_CD")).Trim OrElse _
                    CStr(dr2("GENBA_CD")).Trim <> CStr(dr1("GENBA_CD")).Trim OrElse _
                    CStr(dr2("HIN_CD")).Trim <> CStr(dr1("HIN_CD")).Trim OrElse _
                    CStr(dr2("HIN_NM1")).Trim <> CStr(dr1("HIN_NM1")).Trim Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.HinCd).Text = CStr(dr1("HIN_CD")).Trim
                    spd1_Sheet1.Cells(intDtlRow, enmCol.HinNm1).Text = CStr(dr1("HIN_NM1")).Trim
                End If


                spd1_Sheet1.Cells(intDtlRow, enmCol.HinSyuRm).Text = CStr(dr1("HIN_SYU_RM")).Trim

                ' An empty end date shows only the start date. Otherwise the cell shows both dates
                ' joined by a tilde.
                If CStr(dr1("KIKAN_TO")) = "" Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.Kikan).Text = Com06_DayFmt(CStr(dr1("KIKAN_FROM")))
                Else
                    spd1_Sheet1.Cells(intDtlRow, enmCol.Kikan).Text = Com06_DayFmt(CStr(dr1("KIKAN_FROM"))) & " ～ " & _
                                                            Com06_DayFmt(CStr(dr1("KIKAN_TO")))
                End If

                ' Days appear only for rows whose REN_URI is 0. The start date is shown under the
                ' same condition further down.
                If CInt(dr1("REN_URI")) = 0 Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.Nissu).Value = CDec(dr1("NISSU"))
                End If
                spd1_Sheet1.Cells(intDtlRow, enmCol.Sur).Value = CDec(dr1("SUR"))
                spd1_Sheet1.Cells(intDtlRow, enmCol.Tanka).Value = CDec(dr1("TANKA"))
                spd1_Sheet1.Cells(intDtlRow, enmCol.Kin).Value = CDec(dr1("KIN"))

                ' Supplier price and base fee are shown only when START_YMD is on or after the
                ' search From date, compared as strings. For example, with From 20240301 a start
                ' of 20240310 shows them and 20240215 does not.
                If CStr(dr1("START_YMD")) >= m_Joken.KikanFr Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.KihonTanka).Value = CDec(dr1("KIHON_TANKA"))
                    spd1_Sheet1.Cells(intDtlRow, enmCol.KihonKin).Value = CDec(dr1("KIHON_KIN"))
                End If

                spd1_Sheet1.Cells(intDtlRow, enmCol.SirskRm).Text = CStr(dr1("SIRSK_RM")).Trim
                spd1_Sheet1.Cells(intDtlRow, enmCol.JyuNo).Text = CStr(dr1("JYU_NO")).Trim
                If CInt(dr1("REN_URI")) = 0 Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.StartYmd).Text = Com06_DayFmt(CStr(dr1("START_YMD")))
                End If
                ' A KENSYU_NO of 0 leaves the cell blank. URI_NO is handled the same way below,
                ' and AKA 1 marks the row with 赤.
                If CInt(dr1("KENSYU_NO")) <> 0 Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.KensyuNo).Text = CStr(dr1("KENSYU_NO")).Trim
                End If
                If CInt(dr1("AKA")) = 1 Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.Aka).Text = "赤"
                Else
                    spd1_Sheet1.Cells(intDtlRow, enmCol.Aka).Text = ""
                End If

                If CInt(dr1("URI_NO")) <> 0 Then
                    spd1_Sheet1.Cells(intDtlRow, enmCol.UriNo).Text = CStr(dr1("URI_NO")).Trim
                End If

                ' The group total is the sum of KIN plus KIHON_KIN over the group's rows, whether
                ' or not the base fee was shown. For example, KIN 1000 and 500 with KIHON_KIN 200
                ' and 0 give 1700.
                gokeiKin += CDec(dr1("KIN"))
                gokeiKin += CDec(dr1("KIHON_KIN"))

                ' Cancelling leaves the loop before the last total row is added, so the grid keeps
                ' only the rows built so far.
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    msg = "処理を中止しました。"
                    GoTo ExitFunction
                End If
            Next

            ''合計行出力
            AddSpdRow_Goukei(gokeiKin)

            ShowData = 0

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:

    End Function

    ''' <summary>
    ''' Styles one row: left-aligned text by default, order, inspection and sales numbers
    ''' right-aligned, type and period centered, and prices, amounts and quantity numeric. Days use
    ''' the amount style and so show no decimals.
    ''' </summary>
    Private Sub SetCellStyle_OneLine(ByVal PI_SpdRow As Integer)
        spd1_Sheet1.Cells(PI_SpdRow, 0, PI_SpdRow, 15).StyleName = C_STYLENAME_TEXT

        spd1_Sheet1.Cells(PI_SpdRow, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.KensyuNo).StyleName = C_STYLENAME_TEXT_RIGHT
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.UriNo).StyleName = C_STYLENAME_TEXT_RIGHT

        spd1_Sheet1.Cells(PI_SpdRow, enmCol.HinSyuRm).StyleName = C_STYLENAME_TEXT_CENTER
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.Kikan).StyleName = C_STYLENAME_TEXT_CENTER

        spd1_Sheet1.Cells(PI_SpdRow, enmCol.Tanka).StyleName = C_STYLENAME_TANKA
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.KihonTanka).StyleName = C_STYLENAME_TANKA
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.Kin).StyleName = C_STYLENAME_KIN
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.KihonKin).StyleName = C_STYLENAME_KIN
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.Nissu).StyleName = C_STYLENAME_KIN
        spd1_Sheet1.Cells(PI_SpdRow, enmCol.Sur).StyleName = C_STYLENAME_SUR
    End Sub

    ''' <summary>
    ''' Appends a total row at the end of the sheet. The label goes in column 6 (Tanka), columns 6
    ''' and 7 are shaded, and the sum goes in column 7 (Kin).
    ''' </summary>
    Private Sub AddSpdRow_Goukei(ByVal PI_gokeiKin As Decimal)
        Dim intSpdRow As Integer
        intSpdRow = spd1_Sheet1.RowCount
        spd1_Sheet1.AddRows(spd1_Sheet1.RowCount, 1)

        Call SetCellStyle_OneLine(intSpdRow)

        spd1_Sheet1.Cells(intSpdRow, 6).StyleName = C_STYLENAME_TEXT_CENTER
        spd1_Sheet1.Cells(intSpdRow, 6, intSpdRow, 7).BackColor = gcolorLightBlue
        spd1_Sheet1.Cells(intSpdRow, 6).Value = "合　計"
        spd1_Sheet1.Cells(intSpdRow, enmCol.Kin).Value = PI_gokeiKin

    End Sub

    ''' <summary>
    ''' 画面表示のモードを変更する
    ''' </summary>
    ''' <param name="PI_Mode">変更したいモード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Every mode sets F5 to F10 unusable. Only Hyoji makes F11 usable, so export is possible
        ' only after a search has shown data. An unknown value shows a message, and m_mode is
        ' still updated afterwards.
        Dim msg As String = ""
        Const procName As String = "SubChangeMode"

        Try

            Select Case PI_Mode

                Case MyMode.InitErr
                    '(ｴﾗｰ出力後)
                    pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    '(起動後)
                    pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)

                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Focus starts at the customer code, the first search condition.
                    Me.ActiveControl = Me.txtTokskCd

                    Me.pnl2.Visible = False

                Case MyMode.Hyoji
                    '表示後

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ' The result panel becomes visible and focus moves to the grid, so keyboard
                    ' users can scroll the results straight away.
                    Me.pnl2.Visible = True
                    Me.ActiveControl = Me.spd1

                Case Else
                    msg = "入力パラメータが不正です。" & vbCrLf & _
                        "PI_Mode = " & PI_Mode & "  " & _
                        "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:
    End Sub

    ''' <summary>
    ''' The F5, F6, F8, F9 and F10 handlers do nothing here, and SubChangeMode keeps those buttons
    ''' unusable in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    ''' F11　ｴｸｾﾙ作成
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        ' Exports the grid under a heading line that holds the formatted period. It refuses to run
        ' when the grid has no rows. Any message returned through msg is shown in Finally, which
        ' also re-enables the form.
        Dim msg As String = ""
        Dim taishoKikan As New System.Text.StringBuilder

        Const procName As String = "SubF11Syori"

        Try

            ' Checks the sheet's row count, so a search that was cancelled partway still leaves
            ' its partial rows exportable while F11 is usable.
            If spd1.ActiveSheet.RowCount = 0 Then
                msg = "出力するデータがありません"
                GoTo ExitSub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ''ｲﾍﾞﾝﾄ格納
            Call FK01_WriteOpeLog("エクセル", _
                                  "期間: " & Me.txtKikanFr.Text.Trim & "～" & Me.txtKikanTo.Text.Trim & _
                                  ", 得意先: " & Me.txtTokskCd.Text.Trim & _
                                  ", 現場ｺｰﾄﾞ: " & Me.txtGenbaCd.Text.Trim & _
                                  ", 現場名: " & Me.txtGenbaNm.Text.Trim)


            taishoKikan.Append("期間: " & Com06_DayFmt(Me.txtKikanFr.Text.Trim) & "～" & Com06_DayFmt(Me.txtKikanTo.Text.Trim))

            Call Com08.SetExceDirectOut(Me, "予定金額確認表", spd1, taishoKikan, msg)

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitSub
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitSub:

    End Sub

#Region "パラメータ情報(LUB10001.INI)読込処理"
    Private Function ReadIni() As Integer

        Dim msg As String = ""
        Const procName As String = "ReadIni"

        ReadIni = -255

        Try

            ReadIni = 0

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:

    End Function

#End Region

#Region "パラメータ情報(LUB10001.INI)書込処理"
    Private Function WriteIni() As Integer

        Dim msg As String = ""
        Const procName As String = "WriteIni"

        WriteIni = -255

        Try

            WriteIni = 0

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
            GoTo ExitFunction
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitFunction:

    End Function

    Private Sub txtKikanFr_Validated(sender As Object, e As EventArgs) Handles txtKikanFr.Validated
        ' This is a string comparison of the trimmed values. When To is earlier than From it takes
        ' From's text, for example From 20240415 with To 20240331 sets To to 20240415. An empty To
        ' sorts below any non-empty From, so it gets filled too.
        If Trim(Me.txtKikanTo.Text) < Trim(Me.txtKikanFr.Text) Then
            Me.txtKikanTo.Text = Me.txtKikanFr.Text
        End If
    End Sub

    Private Sub txtJyuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNo.DropDownOpening
        ' Cancels the built-in dropdown and takes the F4 path instead, so the lookup dialog opens.
        e.Cancel = True
        Call txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNo.KeyDown

        Dim msg As String = ""

        Try
            ' A read-only box ignores these keys. Space or F4 opens the order lookup, and a result
            ' of 0 writes the first selected entry's JYU_NO into the box.
            Dim txtTextBox As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            If txtTextBox.ReadOnly = True Then
                Return
            End If
            Dim tyouhyouParam As New List(Of FK03Jyu.gtypFK03Jyu)

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    e.Handled = True               'keydownの時に呼ばれるので必要

                    If FK03Jyu.ShowSansyo(Me, tyouhyouParam, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse) = 0 Then
                        txtTextBox.Text = tyouhyouParam(0).JYU_NO
                    End If

            End Select

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name


        Finally
            If msg <> "" Then MessageBox.Show(msg, "予定金額確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txtJyuNo_Validated(sender As Object, e As EventArgs) Handles txtJyuNo.Validated

        ' Applies the same width-9 right-alignment that GetHyojiData applies, so the box always
        ' shows the value in the form it is searched with.
        Me.txtJyuNo.Text = Trim(Me.txtJyuNo.Text)
        Me.txtJyuNo.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNo.Text)

    End Sub

    ''' <summary>
    ''' Walks the direct children of each container. A Ctl_GcColorText whose first side button is
    ''' not NotShown gets DropDown.AllowDrop set. A Panel or GroupBox with children is walked
    ''' recursively, and other container types are not entered.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        For indexContainer As Integer = 0 To PI_Container.Length - 1
            For Each Ctrl As Control In PI_Container(indexContainer).Controls
                '汎用コントロール（ボタン）
                Select Case True
                    Case TypeOf Ctrl Is Ctl_GcColorText
                        'サイドボタンが使用できる場合
                        If DirectCast(Ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            'サイドボタンが表示する場合
                            If DirectCast(Ctrl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                DirectCast(Ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf Ctrl Is Panel, TypeOf Ctrl Is GroupBox
                        If Ctrl.HasChildren Then InitChildCtrlAllowDrop(Ctrl)

                End Select
            Next
        Next
    End Sub

#End Region

#End Region

End Class

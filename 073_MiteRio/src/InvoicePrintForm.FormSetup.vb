' Builds and restores the invoice print form's screen state. The constructor reads window size,
' position and the preview flag from the program's ini file, resets shared conditions, loads ini
' settings and shared and web report settings, and prepares the spreadsheet styles. It then fills
' the office combo and sets default search values. Any failure is collected in msg, shown, and the
' form's DialogResult is set to Abort. Load switches the form to Init mode, or to InitErr on
' error. FormClosing writes the same ini keys back, so the key names read here and written there
' must stay in step.
Option Strict Off
Option Explicit On
Partial Public Class InvoicePrintForm
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

    ''' <summary>
    ''' Two-element array filled in the constructor: index 0 holds chkInsatuOn_Sei and index 1 holds
    ''' chkInsatuOn_Hikae, so code can loop over both print-target boxes.
    ''' </summary>
    Private m_chkInsatuOn(1) As MiteRio.Ctl_ColorCheck
    ''' <summary>
    ''' Both lists start empty here; nothing in this file adds to them.
    ''' </summary>
    Private m_TotalByZeirit As List(Of typTotalByZeirit) = New List(Of typTotalByZeirit)
    Private m_genbaZeiByZeirit As List(Of typTotalByZeirit) = New List(Of typTotalByZeirit)
    Private m_WRUploadTorihikiskCd As String = ""
    Private m_WRUploadTorihikiskNm1 As String = ""
    Private m_WRUploadTorihikiskNm2 As String = ""

    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '------------------------
        '起動時処理
        '------------------------
        Dim rtn As Integer
        ' msg doubles as the error flag: a non-empty value at the end of Try makes Finally show it
        ' and abort the form. Exit Sub inside Try still runs Finally, so text left in msg by an
        ' early exit is also shown.
        Dim msg As String = ""
        Dim strTemp As String = ""
        Try

            Me.Text = lblFrmTitle.Text

            '初期画面を非表示
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            '-----------------------------------------------------------------
            '画面サイズ
            '-----------------------------------------------------------------
            rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTemp)
            ' The saved WindowState is the integer text written in FormClosing; with Option Strict
            ' Off it is converted when compared against the enum cases below, e.g. "2" matches
            ' Maximized.
            If rtn = 0 And strTemp <> "" Then
                Select Case strTemp
                    Case System.Windows.Forms.FormWindowState.Maximized
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    ' A form saved while minimized restores neither minimized nor with its saved
                    ' bounds; it keeps the designer size.
                    Case System.Windows.Forms.FormWindowState.Minimized
                    Case Else
                        '-----------------------------------------------------------------
                        '画面サイズ
                        '-----------------------------------------------------------------

                        '幅
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTemp)
                        If rtn = 0 And strTemp <> "" Then
                            ' CType throws on non-numeric ini text; the Catch turns that into a
                            ' message and an aborted form.
                            Me.Width = CType(strTemp, Integer)
                        End If

                        '高さ
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTemp)
                        If rtn = 0 And strTemp <> "" Then
                            Me.Height = CType(strTemp, Integer)
                        End If

                        '位置
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTemp)
                        If rtn = 0 And strTemp <> "" Then
                            Me.Top = CType(strTemp, Integer)
                        End If
                        rtn = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTemp)
                        If rtn = 0 And strTemp <> "" Then
                            Me.Left = CType(strTemp, Integer)
                        End If
                End Select
            End If

            ' Preview defaults to checked; only an explicit "0" in the ini turns it off, and the
            ' ini call's return code is ignored.
            Me.chkPreview.Checked = True

            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strTemp)
            If strTemp = "0" Then
                Me.chkPreview.Checked = False
            End If

            ' The Excel template name is composed from the program ID and name, e.g. ID "A" and
            ' name "B" give "FkHb_ListFmtA_B.xlsx".
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            m_chkInsatuOn(0) = Me.chkInsatuOn_Sei
            m_chkInsatuOn(1) = Me.chkInsatuOn_Hikae

            MDL_DL18_Main.m_Joken.Initialize()

            'iniファイル読込
            ReadIni()

            ' A nonzero result stops the constructor before the spreadsheet and defaults are set
            ' up.
            If MDL_FK30_WebReport.GetC12Program("DL18", msg) <> 0 Then
                Exit Sub
            End If

            BillingPrintModule.ReadUnyo_Kyoyu()

            ' Docked controls lay out in reverse z-order, so the last control sent to the back
            ' docks first. pnlTitle and pnlFoot therefore take their edges before the fill-docked
            ' pnl1 takes the remaining space.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden and fill-docked until later code shows it.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            'Spread初期設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '事業所
            FK04_SetCombo_Jigyou(True, msg, Me.OfficeCombo)
            '他事業所照会不可 又は 初期値事業所＝ログイン事業所の場合、常に初期値事業所を設定する
            If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Or gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The login office is forced when other offices may not be viewed or when the
                ' initial-office option says to use the login office. Otherwise the combo keeps
                ' whatever FK04_SetCombo_Jigyou selected.
                FK04_GetComboSelectIndex(CObj(Me.OfficeCombo), gstrInpJigyou, True, -1, 0)
            End If

            ' The closing date is read from the "FRM_LU10_001" section, not this form's own
            ' section, so it shares that stored value.
            rtn = Com05_IniGet(gstrMyPgIniFullPath, "FRM_LU10_001", "SimeYmd", strTemp)
            If rtn = 0 And strTemp <> "" Then
                '締め日付
                Me.txtSimeDate.Text = strTemp
            Else
                ' Without a stored date, the current year-month with "99" appended (yyyyMM99) is
                ' passed to Com06_99toDD. Invariant culture keeps the digits independent of the
                ' user's locale.
                Me.txtSimeDate.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            End If

            '締め済請求書取引先のみ処理対象
            Me.chkOnlyPreSimeToksk.Checked = True

            rdoHakkoYet.Checked = True

            '請求書発行日
            Me.txtHakkoYmd.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '請求先コード（自）
            Me.BillingCodeFromBox.Text = ""
            '請求先コード（至）
            Me.BillingCodeToBox.Text = ""

            '請求先名（自）
            Me.lblSeqskRmFr.Text = ""
            '請求先名（至）
            Me.lblSeqskRmTo.Text = ""

            Me.titleMenu.Visible = True
            SetMyTitleMenu()

            ' The web report option drives both the linkage check box and the F7 upload button.
            ' The check box starts unchecked in either case.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                Me.chkWRRenkei.Visible = True
                Me.chkWRRenkei.Enabled = True
                Me.chkWRRenkei.Checked = False
                Me.btnF7.Text = "ｱｯﾌﾟﾛｰﾄﾞ"
                Me.btnF7.Enabled = True
            Else
                Me.chkWRRenkei.Visible = False
                Me.chkWRRenkei.Enabled = False
                Me.chkWRRenkei.Checked = False
                Me.btnF7.Text = ""
                Me.btnF7.Enabled = False
            End If


        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and the method that failed.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            msg = ex.Message & vbCrLf & vbCrLf & _
               objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
               objStackFrame.GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting DialogResult to Abort lets the caller see that start-up failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub InvoicePrintForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim msg As String = ""

        '------------------------
        '起動時処理
        '------------------------
        Try

            'アップデート処理
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, msg) < 0 Then
                Exit Sub
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception

            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            msg = ex.Message & vbCrLf & vbCrLf & _
               objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
               objStackFrame.GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    Private Sub InvoicePrintForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        '-----------------------------------------------------------------
        'ini出力
        '-----------------------------------------------------------------
        '画面サイズ
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' WindowState is stored as its integer value, which the constructor's Select Case compares
        ' against.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        If Me.chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'iniファイル書き込み
        WriteIni()

    End Sub

    Private Sub InvoicePrintForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Keys are ignored while a custom dropdown is open or the form is disabled, so F1 does not
        ' start a search in those states.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                ' The search handler is called directly with Nothing for sender and event
                ' arguments.
                btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

    Private Function SetSpdDefine() As Integer
        '------------------------
        'スプレッドのシート初期設定
        '------------------------

        '変数
        Dim msg As String = ""
        ' rtn stays -255 unless every style registers; each Exit Try jumps to Finally and skips
        ' the success assignment.
        Dim rtn As Integer = -255

        Try

            'タブの位置
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

            'フォーカス中項目の表示設定
            SpdComm.SetFocusIndicator(spdBody)

            SpdComm.ChangeInputmap(spdBody)

            '列操作可
            spdBody_Sheet1.Columns.Default.Resizable = True

            '行操作不可
            spdBody_Sheet1.Rows.Default.Resizable = False

            '選択モード Ctrl+クリックで複数行選択可能
            spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect

            '行ヘッダ表示
            spdBody_Sheet1.RowHeader.Visible = False

            ' Registration stops at the first style that returns nonzero. Any message it leaves in
            ' msg is shown by Finally.
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, msg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If

            ' The currency style limits values to between -99999999999999 and 99999999999999.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, msg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            rtn = 0

        Catch ex As Exception

            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            msg = ex.Message & vbCrLf & vbCrLf & _
               objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
               objStackFrame.GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The caller treats any nonzero result as failure and abandons the constructor.
        SetSpdDefine = rtn

    End Function

End Class

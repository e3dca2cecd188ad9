' Builds two output documents from a year typed on the screen: a one-page summary of totals per
' vehicle category, and a paged list of counts per office over four periods. Both can be printed,
' with or without preview, or written to an .xlsx file through the XlsxReport1 template engine.
' The constructor and Load restore the window, checkbox, base-date and printer settings from this
' form's INI section, and FormClosing writes them back. SubF10Syori and SubF11Syori copy the
' inputs into MDL_LG06_Main.m_Joken, recreate the shared m_ds, and then handle each selected
' document in index order 0 then 1. For each one they fetch its table through MDL_LG06_001, set
' m_nowDocNm, and render it with PrintDataJissekiHoukoku or PrintDataHaitiItiran. Those render
' functions open the progress form in m_frmSyori and close it on success; SubCloseSyori closes it
' on every other exit path.
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class FRM_LG06_001

    ''' <summary>
    ''' Sheet and document name for the one-page summary, reached through m_nowDocNm. It is passed
    ''' to Report.Start, Page.Start and XlsxReport1.GetDocument, so it has to match the sheet name
    ''' in the template workbook. Every MessageBox in this form also uses it as its caption,
    ''' whichever document is running.
    ''' </summary>
    Const C_XLS_SHEET_JISSKIHOUKOKU As String = "貸渡実績報告書"
    ''' <summary>
    ''' Sheet and document name for the paged per-office list. MakeNewPageHaitiItiran passes this
    ''' constant directly to Page.Start, while PrintDataHaitiItiran passes m_nowDocNm to
    ''' Report.Start. The two agree only because the callers set m_nowDocNm from DocNm(1), which
    ''' holds this same value.
    ''' </summary>
    Const C_XLS_SHEET_HAITIITIRAN As String = "事務所別車種別配置車両一覧表"

    ''' <summary>
    ''' Passed together with 1 to Page.Repeat on every page of the per-office list. The three 11-row
    ''' office slots (offsets 0, 11 and 22) and the grand-total slot all lie within offsets below
    ''' 33, which is under this 40.
    ''' </summary>
    Const C_DSN_PAGEROW_HAITIITIRAN As Integer = 40      '帳票データの行数

    ''' <summary>
    ''' The next slot row is compared with this value before the placement list's grand-total block is placed.
    ''' </summary>
    Const C_DSN_MEISAI_ROW As Integer = 33                      '明細１ページの行数
    ''' <summary>
    ''' Screen states handled by SubChangeMode. InitErr hides the input panel and makes every F5 to
    ''' F11 action unusable; Init shows the panel and enables only F10 and F11.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
    End Enum
    ''' <summary>
    ''' The last mode passed to SubChangeMode. It is assigned even when the value falls into the
    ''' Case Else branch.
    ''' </summary>
    Private m_mode As MyMode                                                '画面モード
    Private m_xlsOutRowCount As Integer                                      '帳票データの行数

    '帳票出力用ワーク
    Private m_nowDocNm As String                                '現在出力中の帳票名(C_XLS_SHEET_XXXXX)
    ''' <summary>
    ''' DataSet shared by both documents of one run. SubF10Syori and SubF11Syori dispose it and
    ''' create a new one before each run. After the MDL_LG06_001.GetData_* calls, the PrintData
    ''' functions read the tables JissekiHoukoku and HaitiItiran from it by name.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Index 0 is chkJissekiHoukoku and index 1 is chkHaitiItiran. The loops in SubF10Syori,
    ''' SubF11Syori and CheckZenkaiPritner use the same index to pick DocNm, PrinterNm and the
    ''' matching GetData/PrintData pair, so this order must stay in step with those arrays.
    ''' </summary>
    Private m_chkInsatuOn(1) As Ctl_ColorCheck
    ''' <summary>
    ''' Era helper created in the constructor with gcnnMain; Load uses it once to fill m_NengoLst.
    ''' </summary>
    Private m_clsNengo As CLS_C21_Nengo
    ''' <summary>
    ''' Filled by GetNengoLst in Load and passed to every Com10_SeirekiToNengo call that turns the
    ''' year into the 年度 and 期間 cells. It stays empty if Load failed before that call.
    ''' </summary>
    Private m_NengoLst As New List(Of CLS_C21_Nengo.gtypNengo)      '年号リスト

    ''' <summary>
    ''' Template file name built in the constructor from gstrPgID and gstrPgNm. Both output actions
    ''' check that it exists under gstrXlsDirNm, and the PrintData functions load it through
    ''' XlsxReport1.FileName.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    Public Sub New()

        '  以下のコードはすべての処理に先だって記述する必要あり
        InitializeComponent()

        ' wkMsg collects any error text for the Finally block. wkIniStr is reused for every INI
        ' read, so each read checks the return code and the value before using it.
        Dim wkMsg As String = ""
        Dim wkIniStr As String = ""

        Try
            '------------------------------------------------------------------
            '初期値復元
            '------------------------------------------------------------------
            '   Textの復元
            Me.Text = Me.lblFrmTitle.Text
            '------------------------------------------------------------------

            pnl1.Visible = False
            ' The input panel starts hidden. SubChangeMode(Init), called at the end of this
            ' constructor and again in Load, makes it visible, while InitErr keeps it hidden.
            pnl1.Dock = DockStyle.Fill
            m_clsNengo = New CLS_C21_Nengo(gcnnMain)

            'チェックボックスの設定
            m_chkInsatuOn(0) = chkJissekiHoukoku
            m_chkInsatuOn(1) = chkHaitiItiran

            '画面の位置とサイズを復元する
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", wkIniStr) = 0 And
                                                          wkIniStr <> "" Then
                '復元　WindowState()
                If wkIniStr = FormWindowState.Maximized Then
                    ' The stored value is the numeric FormWindowState that FormClosing wrote,
                    ' compared with the enum members through implicit conversion. When it is
                    ' Minimized nothing is restored, so the designer size and position stay in
                    ' effect.
                    WindowState = FormWindowState.Maximized
                ElseIf wkIniStr = FormWindowState.Minimized Then
                Else
                    '　最大化でも，最小化でもないとき
                    '   復元　GamenWidth
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkIniStr) = 0 And
                       wkIniStr <> "" Then
                        ' Normal state: each of width, height, top and left is applied on its own,
                        ' only when its key read returned 0 and was non-empty. A missing key
                        ' leaves that one bound at its designer value.
                        Me.Width = wkIniStr
                    End If
                    '   復元　GamenHeight
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkIniStr) = 0 And
                       wkIniStr <> "" Then
                        Me.Height = wkIniStr
                    End If
                    '   復元　GamenTop
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", wkIniStr) = 0 And
                       wkIniStr <> "" Then
                        Me.Top = wkIniStr
                    End If
                    '   復元　GamenLeft
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkIniStr) = 0 And
                       wkIniStr <> "" Then
                        Me.Left = wkIniStr
                    End If
                End If
            End If

            ' Each document checkbox defaults to checked. It is cleared only when the key is read
            ' successfully and holds exactly "0", so a missing file, a missing key or any other
            ' value leaves it checked. FormClosing writes "1" or "0" back.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "JissekiHoukoku", wkIniStr) = 0 And
                                                          wkIniStr = "0" Then
                m_chkInsatuOn(0).Checked = False
            Else
                m_chkInsatuOn(0).Checked = True
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "HaitiItiran", wkIniStr) = 0 And
                                                          wkIniStr = "0" Then
                m_chkInsatuOn(1).Checked = False
            Else
                m_chkInsatuOn(1).Checked = True
            End If

            ' Base-date choice: a stored "0" selects radBaseOutYmd, and anything else, including a
            ' missing key, selects radBaseInYmd. FormClosing stores "0" exactly when radBaseOutYmd
            ' is checked, so the choice survives a restart.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Base", wkIniStr) = 0 And
                                                          wkIniStr = "0" Then
                radBaseOutYmd.Checked = True
            Else
                radBaseInYmd.Checked = True
            End If

            ' Fills cboPrinter before any printing can happen. A negative return comes only from
            ' an exception inside InitPrinter, which has already put its text into wkMsg. The
            ' early exit therefore skips the preview setting, template name, m_Joken reset and
            ' year defaults below, and Finally shows the message and sets Abort.
            If InitPrinter(wkMsg) < 0 Then
                Exit Sub
            End If

            ' Preview defaults to on by the same rule as the checkboxes: only a successfully read
            ' "0" turns it off.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", wkIniStr) = 0 And
                                                          wkIniStr = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If


            'デザインファイル名をテンプレートとする
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '検索条件の初期値を設定する
            MDL_LG06_Main.m_Joken.Initialize()
            'フォームに表示されているコントロールを一番後ろに送る
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' 4月以降は前年度、3月までは前々年度のデータ
            If Now().ToString("MM", System.Globalization.DateTimeFormatInfo.InvariantInfo) >= "04" Then

                ' The default year depends on the current month. The two-digit month strings
                ' compare correctly as text because both are zero-padded. From month 04 onward the
                ' year is the previous calendar year: in month 06 of year Y the field shows Y-1
                ' and the labels span Y-1 0401 to Y 0331.
                Me.txtNendo.Text = Now.AddYears(-1).ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Me.lblKikanYmdFr.Text = Com06.Com06_DayFmt(Now.AddYears(-1).ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "0401")

                Me.lblKikanYmdTo.Text = Com06.Com06_DayFmt(Now.ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "0331")
            Else
                ' In months 01 to 03 the year goes back two calendar years: in month 02 of year Y
                ' the field shows Y-2 and the labels span Y-2 0401 to Y-1 0331. The output actions
                ' later rebuild these same yyyyMMdd strings for m_Joken from the text field.
                Me.txtNendo.Text = Now.AddYears(-2).ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Me.lblKikanYmdFr.Text = Com06.Com06_DayFmt(Now.AddYears(-2).ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "0401")

                Me.lblKikanYmdTo.Text = Com06.Com06_DayFmt(Now.AddYears(-1).ToString("yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "0331")
            End If

            ' Init is applied here and again in Load; Load switches to InitErr if its own steps
            ' fail.
            SubChangeMode(MyMode.Init)

        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is the current method, so the message gets this class
            ' and method name appended. Every handler in this form builds its error text this way.
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                ' Abort marks the form as failed for whoever shows it. It is set only when a
                ' message was produced.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_LG06_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load registers this form as the active program, sets up shortcut keys, applies Init and
        ' reads the era list. The Finally block acts only on a non-empty wkMsg, whether that text
        ' comes from FK01_UpdateActivePG, GetNengoLst or an exception. In that case it shows the
        ' message and switches to InitErr, which hides the panel and disables F10 and F11.
        Dim wkMsg As String = ""

        Try
            'フォームのアクティブ記録(PG名,アクティブcontrolのHandle取得)
            Dim wkHandle As IntPtr = Me.Handle                'アクティブcontrolのhandle
            ' A negative result leaves through Finally. The screen changes to InitErr only if the
            ' call also put text into wkMsg.
            If FK01_UpdateActivePG(gstrPgID, wkHandle, wkMsg) < 0 Then
                Exit Sub
            End If

            'ショートカットキーの使用用意
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)
            '-------------------------------------------
            SubChangeMode(MyMode.Init)

            ' The return code is not checked; failure is detected only through wkMsg in Finally.
            ' m_NengoLst has to be filled before either PrintData function formats its year cells.
            Call m_clsNengo.GetNengoLst(m_NengoLst, wkMsg)

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' FormClosing writes the screen state back under this form's INI section. The constructor
    ''' reads the same keys, so key names and the "0"/"1" values must stay identical on both sides.
    ''' </summary>
    Private Sub FRM_LG06_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim flgReadOnly As Boolean

        flgReadOnly = True

        'ログ書込み
        FK01_WriteOpeLog("終了", "")

        ''●終了時　画面位置とサイズを保存する
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' When the window is maximized or minimized, RestoreBounds supplies the normal-state
        ' rectangle, so the stored size and position describe the window as it would be restored.
        ' WindowState is stored as its numeric enum value, which the constructor compares against
        ' the FormWindowState members.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        'チェックボックスの状態保存
        If m_chkInsatuOn(0).Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "JissekiHoukoku", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "JissekiHoukoku", "0")
        End If

        If m_chkInsatuOn(1).Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "HaitiItiran", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "HaitiItiran", "0")
        End If

        ' flgReadOnly is fixed at True, so this test is simply whether radBaseOutYmd is checked.
        ' Checked stores "0", which the constructor maps back to radBaseOutYmd.
        If flgReadOnly = radBaseOutYmd.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Base", "0")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Base", "1")
        End If

        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'プリンター保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PrinterNm", Me.cboPrinter.SelectedItem.Text)

    End Sub

    ''' <summary>
    ''' Rebuilds the two period labels only when the text was edited since the last rebuild.
    ''' Resetting Modified afterwards means tabbing through without a change does nothing. For text
    ''' Y the labels become Y plus 0401 and Y+1 plus 0331, each formatted by Com06_DayFmt.
    ''' </summary>
    Private Sub txtNendo_Validating(sender As Object, e As CancelEventArgs) Handles txtNendo.Validating

        Dim wkMsg As String = ""

        Try
            '変更があった場合に、日付を生成する
            If txtNendo.Modified = True Then

                Me.lblKikanYmdFr.Text = Com06.Com06_DayFmt(txtNendo.Text & "0401")

                ' CDec makes the +1 numeric before & concatenates, so the year rolls forward
                ' instead of gaining a trailing 1. Non-numeric text throws here, after the From
                ' label was already updated. The message is then shown, Modified stays True, and
                ' because e.Cancel is never set, focus still moves on.
                Me.lblKikanYmdTo.Text = Com06.Com06_DayFmt(CDec(txtNendo.Text) + 1 & "0331")

                txtNendo.Modified = False
            End If

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    '''検索条件のエラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        Dim wkMsg As String = ""
        ' Starts at -255 and is set to 0 as the first step of Try. No input condition is tested,
        ' so the function returns 0 unless that assignment throws.
        Dim rtn As Integer = -255

        Try
            rtn = 0

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn

    End Function

    '''<summary>
    'プリンタ名の設定
    '''</summary>
    '************************************************************************************************
    ' * 機能     : PC情報取得
    ' *
    ' * 返り値   : RTN_OK - 正常終了
    ' *            RTN_NG - エラー終了
    ' *
    ' ************************************************************************************************
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        ' Fills cboPrinter with the names from FK04_GetPrinter and chooses the selection. The name
        ' saved under PrinterNm is passed through Com02_CheckWanPrinter, and a non-empty result is
        ' selected. Otherwise the combo is matched against wkPrinterNm after the FK04_GetPrinter
        ' call, falling back to the first entry. Returns 0, or -255 with PO_ErrMsg set on an
        ' exception.
        Dim wkDefPrinterNm As String
        Dim wkPrinterNm As String
        Dim wkChkPrinterNm As String
        Dim wkErrMsg As String = ""
        Dim IniWkStr As String = ""
        Dim rtn As Integer = -255

        Try
            Dim o As Object
            Dim outList() As String
            Dim defPrinter As String
            Dim wkCboPrinter As Ctl_GcColorCombo

            ' wkCboPrinter and o both refer to cboPrinter; o is typed Object for
            ' FK04_GetComboSelectIndex.
            wkCboPrinter = cboPrinter      'Ctl_GcColorCombo
            defPrinter = ""
            wkPrinterNm = ""
            '   復元　PrinterNm
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "PrinterNm", IniWkStr) = 0 And
            IniWkStr <> "" Then
                ' Surrounding spaces are trimmed from the stored name before it is checked. A
                ' failed or empty read leaves defPrinter as an empty string.
                defPrinter = Trim(IniWkStr)
            End If
            '2014.02.17 s1
            wkDefPrinterNm = defPrinter

            ' An empty result from this call takes the fallback branch below instead of selecting
            ' the saved name.
            wkChkPrinterNm = Com02_CheckWanPrinter(wkDefPrinterNm, wkErrMsg, False)
            outList = FK04_GetPrinter(wkPrinterNm)
            Dim i As Integer
            For i = 0 To outList.Length - 1
                ' Each printer name is added as both value and display text. CheckZenkaiPritner
                ' later reads SelectedItem.Text, so the displayed text is what printing uses.
                wkCboPrinter.AddList(outList(i), outList(i))
            Next

            If wkChkPrinterNm <> "" Then
                o = wkCboPrinter
                FK04_GetComboSelectIndex(o, wkChkPrinterNm, True, 0, 1)
            Else
                o = wkCboPrinter
                FK04_GetComboSelectIndex(o, wkPrinterNm, True, 0, 1)
                ' If the fallback name matched nothing (index -1), the first printer in the list
                ' is selected. With an empty list the index stays -1.
                If (wkCboPrinter.SelectedIndex = -1 And wkCboPrinter.Items.Count > 0) Then
                    wkCboPrinter.SelectedIndex = 0
                End If
            End If
            '2014.02.17 s2

            rtn = 0
        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
        InitPrinter = rtn
    End Function


    ''' <summary>
    '''ボタン、コントロールの使用可否設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)


        ' Sets the F5 to F11 action states and the panel visibility for the given mode. Both modes
        ' make F5 to F9 unusable; they differ only in the panel, F10 and F11, and Init also moves
        ' focus to txtNendo. An unknown value builds a message instead of throwing.
        Dim wkMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    ' Only F10 and F11 become usable. The SubF5Syori, SubF6Syori, SubF8Syori and
                    ' SubF9Syori overrides in this form have empty bodies.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    'フォーカスセット
                    Me.ActiveControl = txtNendo

                Case Else
                    wkMsg = "入力パラメータが不正です。" & vbCrLf &
                            "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode   '処理モード

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empty body, so this action does nothing. SubChangeMode keeps F5 OutOfUse in both modes.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' Empty like SubF5Syori; F6 also stays OutOfUse.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the selected documents in a fixed order of steps. It logs the request, locks the
    ''' form, copies the inputs into m_Joken and verifies the template. Then it resolves a printer
    ''' per checked document, requires at least one checked document, recreates m_ds, and prints
    ''' each document whose printer name is non-empty. Finally always restores gstrDefaultPrinterNm,
    ''' closes any leftover progress form and unlocks the form, whichever path ended the run.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        '印刷

        Dim wkMsg As String = ""
        Dim rtn As Integer
        ' Filled by CheckZenkaiPritner. An empty entry means that document is skipped in the print
        ' loop, so the array also serves as the per-document go flag.
        Dim PrinterNm() As String = {"", ""}    '印刷する帳票に応じたプリンタ名

        ' Same index order as m_chkInsatuOn: 0 is the summary sheet and 1 is the per-office list.
        Dim DocNm() As String = {C_XLS_SHEET_JISSKIHOUKOKU, C_XLS_SHEET_HAITIITIRAN}  '帳票名

        Try
            'ログ書込み
            FK01_WriteOpeLog("印刷", "期間: " & txtNendo.Text.Trim & ", " &
                             "集計: " & If(radBaseOutYmd.Checked, "出庫日ベース", "入庫日ベース") & ", " &
                             "出力: " & If(chkJissekiHoukoku.Checked, chkJissekiHoukoku.Text, "") & " " &
                                        If(chkHaitiItiran.Checked, chkHaitiItiran.Text, ""))

            ' Disabling the form blocks a second F10 or F11 while the run and its DoEvents calls
            ' are in progress; Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' The conditions in MDL_LG06_Main.m_Joken are refreshed from the screen before any
            ' data is read. KikanFr is the year plus 0401 and KikanTo is year+1 plus 0331, so year
            ' Y gives Y0401 and (Y+1)0331. A non-numeric year makes CDec throw, and the run ends
            ' with that message.
            With MDL_LG06_Main.m_Joken
                .Nendo = txtNendo.Text
                .KikanFr = txtNendo.Text & "0401"
                .KikanTo = CDec(txtNendo.Text) + 1 & "0331"

                If radBaseOutYmd.Checked Then .Base = MDL_LG06_001.enmBase.OutYmd Else .Base = MDL_LG06_001.enmBase.InYmd

            End With

            'デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' A missing template stops the run before any printer or data work. The message
                ' shows the full path that was checked.
                wkMsg = "デザインファイルがありません" & vbCrLf &
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            '全会計のプリンタ名をチェック
            rtn = CheckZenkaiPritner(PrinterNm, wkMsg)
            ' A negative result may come with an empty wkMsg. When no usable printer is found,
            ' CheckZenkaiPritner shows its own message box and returns -255 without setting
            ' PO_ErrMsg, so no second box follows.
            If rtn < 0 Then
                Exit Sub
            End If

            'チェックボックスのチェック
            If m_chkInsatuOn(0).Checked = False And m_chkInsatuOn(1).Checked = False Then
                ' This check runs after the printer check. With nothing checked,
                ' CheckZenkaiPritner leaves both names empty and returns 0, so this is the step
                ' that stops the run.
                wkMsg = "出力する帳票が１つも指定されていません。出力する帳票のチェックをONにしてください"
                Exit Sub
            End If

            ' The previous run's DataSet is disposed and replaced, so tables from an earlier run
            ' are never read again.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' m_nowDocNm is set first in each pass because the PrintData functions, the progress
            ' caption and GetDocument for the output form all rely on it.
            For i = 0 To 1
                If PrinterNm(i) <> "" Then
                    m_nowDocNm = DocNm(i)   '現在出力中の帳票名

                    'デフォルトプリンタ設定
                    '   前回使ったプリンタを設定する
                    FK01_SetDefaultPrinter(PrinterNm(i))


                    ' The chosen printer was just made the default for this document; Finally
                    ' resets it to gstrDefaultPrinterNm after the loop.
                    If i = 0 Then
                        rtn = MDL_LG06_001.GetData_JissekiHoukoku(m_ds, wkMsg)
                        If rtn < 0 Then
                            'エラー
                            Exit Sub
                        End If
                        ' A fetch error ends the whole run, including the other document. An empty
                        ' table only skips this document, and the loop continues.
                        If m_ds.Tables("JissekiHoukoku").Rows.Count <= 0 Then
                            'データがないので次のデータへ
                            Continue For
                        End If
                    Else
                        rtn = MDL_LG06_001.GetData_HaitiItiran(m_ds, wkMsg)
                        If rtn < 0 Then
                            'エラー
                            Exit Sub
                        End If
                        If m_ds.Tables("HaitiItiran").Rows.Count <= 0 Then
                            'データがないので次のデータへ
                            Continue For
                        End If
                    End If

                    '印刷処理へ
                    If i = 0 Then
                        rtn = PrintDataJissekiHoukoku(wkMsg)
                    Else
                        rtn = PrintDataHaitiItiran(wkMsg)
                    End If
                    If rtn < 0 Then
                        'エラー
                        Exit Sub
                    End If

                    ' The output form gets the document title, a temp-folder path built from the
                    ' document name, and this document's printer. The rendered sheet is handed
                    ' over by name through XlsxReport1.GetDocument.
                    Dim frm As New FRM_COM01_Preview(m_nowDocNm, gstrMyTmpDirNm & "\" & m_nowDocNm, PrinterNm(i), True)
                    'この帳票が１ページ目から全ページ印刷
                    frm.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                    ' With preview, printing happens from the modal dialog; without it,
                    ' PrintDirect prints at once. The form is disposed either way before the next
                    ' document.
                    If chkPreview.Checked = True Then
                        'プレビューあり
                        frm.ShowDialog(Me)
                    Else
                        'プレビューなし
                        frm.PrintDirect()
                    End If

                    frm.Dispose()
                    frm = Nothing
                End If
            Next

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            ' Runs on every exit path, including the early Exit Sub statements, so the default
            ' printer is put back even when printing stopped halfway.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)    '標準のプリンタに設定しなおし

            ' Closes the progress form if a PrintData function left it open on cancel or error.
            Call SubCloseSyori()

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports each checked document to an .xlsx file and opens it. It follows the same order of
    ''' steps as SubF10Syori but has no printer check, and the selection comes straight from
    ''' m_chkInsatuOn. For each document the user picks a target path before its data is read. A
    ''' document with no rows is skipped after its path was chosen, and no file is written for it.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        'ＥＸＣＥＬ

        Dim wkMsg As String = ""
        Dim rtn As Integer

        Dim DocNm() As String = {C_XLS_SHEET_JISSKIHOUKOKU, C_XLS_SHEET_HAITIITIRAN}  '帳票名
        Dim strFilePath As String
        Dim i As Integer

        Try
            'ログ書込み
            FK01_WriteOpeLog("エクセル", "期間: " & txtNendo.Text.Trim & ", " &
                             "集計: " & If(radBaseOutYmd.Checked, "出庫日ベース", "入庫日ベース") & ", " &
                             "出力: " & If(chkJissekiHoukoku.Checked, chkJissekiHoukoku.Text, "") & " " &
                                        If(chkHaitiItiran.Checked, chkHaitiItiran.Text, ""))


            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            With MDL_LG06_Main.m_Joken
                .Nendo = txtNendo.Text
                .KikanFr = txtNendo.Text & "0401"
                .KikanTo = CDec(txtNendo.Text) + 1 & "0331"

                If radBaseOutYmd.Checked Then .Base = MDL_LG06_001.enmBase.OutYmd Else .Base = MDL_LG06_001.enmBase.InYmd
            End With

            'デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                wkMsg = "デザインファイルがありません" & vbCrLf &
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            'チェックボックスのチェック
            If m_chkInsatuOn(0).Checked = False And m_chkInsatuOn(1).Checked = False Then
                wkMsg = "出力する帳票が１つも指定されていません。出力する帳票のチェックをONにしてください"
                Exit Sub
            End If

            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            For i = 0 To 1
                ' The export loop is driven by the checkboxes directly, since no printer names are
                ' involved.
                If m_chkInsatuOn(i).Checked = True Then
                    m_nowDocNm = DocNm(i)   '現在出力中の帳票名
                    strFilePath = ""

                    ' The suggested file name is the document name plus .xlsx in gstrMyTmpDirNm. A
                    ' negative result ends the whole export, so a later document is not reached.
                    rtn = Com08_ShowOpenFileDialog("保存先のファイルを指定してください",
                                    m_nowDocNm & ".xlsx",
                                    gstrMyTmpDirNm, strFilePath, wkMsg)
                    If rtn < 0 Then
                        Exit Sub
                    End If

                    If i = 0 Then
                        rtn = MDL_LG06_001.GetData_JissekiHoukoku(m_ds, wkMsg)
                        If rtn < 0 Then
                            'エラー
                            Exit Sub
                        End If
                        If m_ds.Tables("JissekiHoukoku").Rows.Count <= 0 Then
                            'データがないので次のデータへ
                            Continue For
                        End If
                    Else
                        rtn = MDL_LG06_001.GetData_HaitiItiran(m_ds, wkMsg)
                        If rtn < 0 Then
                            'エラー
                            Exit Sub
                        End If
                        If m_ds.Tables("HaitiItiran").Rows.Count <= 0 Then
                            'データがないので次のデータへ
                            Continue For
                        End If
                    End If

                    '印刷処理へ
                    If i = 0 Then
                        rtn = PrintDataJissekiHoukoku(wkMsg)
                    Else
                        rtn = PrintDataHaitiItiran(wkMsg)
                    End If

                    If rtn < 0 Then
                        'エラー
                        Exit Sub
                    End If

                    'ＥＸＣＥＬ出力、表示
                    Dim frm As New FRM_COM01_Preview(C_XLS_SHEET_JISSKIHOUKOKU, strFilePath, "", True)
                    ' The output form is given strFilePath and no printer name. ExcelOutDirect
                    ' writes the rendered document to that path.
                    frm.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                    '＊ExcelＯＵＴ
                    frm.ExcelOutDirect()
                    frm.Dispose()
                    '-------------------------------------
                    Dim pnt As IntPtr
                    Dim msg As String = ""
                    ' The main form is brought to the front before Process.Start opens the saved
                    ' file with the program Windows associates with .xlsx.
                    pnt = Me.Handle
                    FK01_FncToTopGamen(pnt, msg)
                    '-------------------------------------
                    Process.Start(strFilePath)
                End If
            Next

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            ' No default-printer reset is needed on this path, because the export never changes
            ' the default printer.
            Call SubCloseSyori()

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes a progress form that a PrintData function leaves open when it exits early on cancel
    ''' or error. Exceptions from this cleanup are ignored.
    ''' </summary>
    Private Sub SubCloseSyori()
        Try
            If m_frmSyori IsNot Nothing Then
                Dim pnt As IntPtr
                Dim msg As String = ""


                ' The owner form is raised before the progress form closes, as the PrintData
                ' functions do on their normal path. m_frmSyori is then cleared, so a second call
                ' does nothing.
                pnt = Me.Handle
                FK01_FncToTopGamen(pnt, msg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    '''帳票別の使用するプリンタ名称チェック
    ''' </summary>
    ''' <param name="PO_PrinterNm">印刷する帳票に応じたプリンタ名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Resolves one printer name per document, checking both documents against the same
        ' cboPrinter selection; unchecked documents keep an empty name. Returns 0 when the loop
        ' completes. It returns -255 after showing its own message when no printer can be used, or
        ' -255 with PO_ErrMsg set on an exception. PO_PrinterNm needs at least two elements.
        Dim rtn As Integer = -255
        Dim i As Integer

        Try

            For i = 0 To 1
                PO_PrinterNm(i) = ""

                Dim DefPrinterNm As String = ""     'インストールされていないプリンタがデフォルトとして保存されていた場合に表示する名称

                '-------------------------------------------------------------------------------
                '１会計の印刷
                '-------------------------------------------------------------------------------
                If m_chkInsatuOn(i).Checked = True Then

                    Dim wkPrinterNm As String = ""

                    '※選択されているプリンタがインストールされているかチェック
                    '※WANプリンタ（ホスト名なし）を指定します。再インストールしても、ホスト名は変わります。
                    wkPrinterNm = Com02_CheckWanPrinter(Me.cboPrinter.SelectedItem.Text, DefPrinterNm, False)

                    ' An empty result switches to DefPrinterNm as it stands after the call. If
                    ' that is empty too, the message box is shown here and Exit Try leaves rtn at
                    ' -255 with PO_ErrMsg untouched, so the caller stops without another message.
                    If wkPrinterNm = "" Then
                        'チェック処理が行われた場合
                        wkPrinterNm = DefPrinterNm
                        If wkPrinterNm = "" Then
                            'インストールされているプリンタがないとき（既定のプリンタが保存されていない）
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                                            "プリンタを設定してください",
                                            Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                            MessageBoxButtons.OK)
                            Exit Try
                        End If
                    End If
                    ' With both documents checked, the same selection is checked on each pass and
                    ' both entries end up with the same name.
                    PO_PrinterNm(i) = wkPrinterNm
                End If
            Next

            rtn = 0

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
        CheckZenkaiPritner = rtn

    End Function
    ''' <summary>
    'データ出力
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintDataJissekiHoukoku(ByRef PO_ErrMsg As String) As Integer

        ' Renders the summary sheet from row 0 of the JissekiHoukoku table; no other row is read.
        ' Each detail cell is written once, and five accumulators collect the category columns for
        ' the 合計 cells. Finally ends the page and the report in separate Try blocks whose
        ' exceptions are ignored, so cleanup cannot replace the result code.
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '-------------------------------
            '出力件数の設定
            '-------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中　　" & m_nowDocNm})
            ' The progress maximum is the table's row count, while this function counts up once,
            ' after the page.
            m_frmSyori.SetBarValue(m_ds.Tables("JissekiHoukoku").Rows.Count, 0, 0)
            '-------------------------------

            With XlsxReport1
                ' The template is loaded again for each render. Report.Start and Page.Start use
                ' m_nowDocNm, which the caller sets to the summary sheet name beforehand.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' レポート設定開始
                .Report.Start(m_nowDocNm)

                ' ファイル開始
                .Report.File()

                'ページ開始
                .Page.Start(m_nowDocNm, "1")

                ' Running totals for the 合計 cells. Each category block adds its SUR, CNT, NISSU,
                ' KYORI and KIN columns here. The *_KEI_* columns are written to their own cells
                ' but not added. Example: NORMAL_SUR 10, BUS_SUR 2, TRUCK_SUR 5, SPECIAL_SUR 1 and
                ' BIKE_SUR 0 give 合計_車両数 18.
                Dim NormalSur As Decimal = 0    '車種別 乗用 車両数
                Dim NormalCnt As Decimal = 0    '車種別 延貸渡回数
                Dim NormalNisu As Decimal = 0    '車種別 延貸渡日車数
                Dim NormalKyori As Decimal = 0    '車種別 延走行キロ
                Dim NormalKin As Decimal = 0    '車種別 総貸渡料金

                ' The era-style year comes from m_NengoLst, using the year plus 0401 as the
                ' reference day.
                .Cell("**年度", 0, 0).Value = Com10_SeirekiToNengo(m_NengoLst, txtNendo.Text & "0401", True) & "年度"

                '期間"：4月1日 ～ 3月31日）"}
                .Cell("**期間", 0, 0).Value = Com10_SeirekiToNengo(m_NengoLst, txtNendo.Text & "0401", True) & "年" & "0401".Substring(0, 2) & "月" & "0401".Substring(2, 2) & "日 ～ " & Com10_SeirekiToNengo(m_NengoLst, CDec(txtNendo.Text) + 1 & "0331", True) & "年" & "0331".Substring(0, 2) & "月" & "0331".Substring(2, 2) & "日"
                ' The period cell above joins the era year for year plus 0401 with month 04 day
                ' 01, and the era year for year+1 plus 0331 with month 03 day 31. The month and
                ' day digits are cut from the literal strings. JIGYOU_SUR goes through CDec, so a
                ' DBNull there throws and ends the render with that message.
                .Cell("**事務所数", 0, 0).Value = CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("JIGYOU_SUR"))

                '_____________________________________________________________________________________________________
                '乗用車
                NormalSur += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_SUR"))
                NormalCnt += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_CNT"))
                NormalNisu += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_NISSU"))
                NormalKyori += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KYORI"))
                NormalKin += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KIN"))

                .Cell("**乗用車_車両数", 0, 0).Attr.Format = "#,##0"
                ' Detail cells receive the raw column value, while CDec is applied only for the
                ' accumulators. The "#,##0" format is set on each cell before its value.
                .Cell("**乗用車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_SUR")

                .Cell("**乗用車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_CNT")

                .Cell("**乗用車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_NISSU")

                .Cell("**乗用車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KYORI")

                .Cell("**乗用車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KIN")

                .Cell("**乗用車_軽自動車_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KEI_SUR")

                .Cell("**乗用車_軽自動車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KEI_CNT")

                .Cell("**乗用車_軽自動車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KEI_NISSU")

                .Cell("**乗用車_軽自動車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KEI_KYORI")

                .Cell("**乗用車_軽自動車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("NORMAL_KEI_KIN")


                '_____________________________________________________________________________________________________
                'マイクロバス
                NormalSur += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_SUR"))
                NormalCnt += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_CNT"))
                NormalNisu += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_NISSU"))
                NormalKyori += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_KYORI"))
                NormalKin += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_KIN"))

                .Cell("**マイクロバス_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**マイクロバス_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_SUR")

                .Cell("**マイクロバス_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**マイクロバス_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_CNT")

                .Cell("**マイクロバス_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**マイクロバス_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_NISSU")

                .Cell("**マイクロバス_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**マイクロバス_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_KYORI")

                .Cell("**マイクロバス_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**マイクロバス_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BUS_KIN")


                '_____________________________________________________________________________________________________
                'トラック
                NormalSur += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_SUR"))
                NormalCnt += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_CNT"))
                NormalNisu += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_NISSU"))
                NormalKyori += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KYORI"))
                NormalKin += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KIN"))

                .Cell("**トラック_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_SUR")

                .Cell("**トラック_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_CNT")

                .Cell("**トラック_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_NISSU")

                .Cell("**トラック_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KYORI")

                .Cell("**トラック_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KIN")

                .Cell("**トラック_軽自動車_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KEI_SUR")

                .Cell("**トラック_軽自動車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KEI_CNT")

                .Cell("**トラック_軽自動車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KEI_NISSU")

                .Cell("**トラック_軽自動車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KEI_KYORI")

                .Cell("**トラック_軽自動車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("TRUCK_KEI_KIN")

                '_____________________________________________________________________________________________________
                '特殊用途車
                NormalSur += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_SUR"))
                NormalCnt += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_CNT"))
                NormalNisu += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_NISSU"))
                NormalKyori += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KYORI"))
                NormalKin += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KIN"))

                .Cell("**特殊用途車_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_SUR")

                .Cell("**特殊用途車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_CNT")

                .Cell("**特殊用途車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_NISSU")

                .Cell("**特殊用途車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KYORI")

                .Cell("**特殊用途車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KIN")

                .Cell("**特殊用途車_軽自動車_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KEI_SUR")

                .Cell("**特殊用途車_軽自動車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KEI_CNT")

                .Cell("**特殊用途車_軽自動車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KEI_NISSU")

                .Cell("**特殊用途車_軽自動車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KEI_KYORI")

                .Cell("**特殊用途車_軽自動車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("SPECIAL_KEI_KIN")

                '_____________________________________________________________________________________________________
                '二輪車
                NormalSur += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_SUR"))
                NormalCnt += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_CNT"))
                NormalNisu += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_NISSU"))
                NormalKyori += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KYORI"))
                NormalKin += CDec(m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KIN"))


                .Cell("**二輪車_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_SUR")

                .Cell("**二輪車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_CNT")

                .Cell("**二輪車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_NISSU")

                .Cell("**二輪車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KYORI")

                .Cell("**二輪車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KIN")

                .Cell("**二輪車_軽自動車_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車_車両数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KEI_SUR")

                .Cell("**二輪車_軽自動車_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車_延貸渡回数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KEI_CNT")

                .Cell("**二輪車_軽自動車_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車_延貸渡日車数", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KEI_NISSU")

                .Cell("**二輪車_軽自動車_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車_延走行キロ", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KEI_KYORI")

                .Cell("**二輪車_軽自動車_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車_総貸渡料金", 0, 0).Value = m_ds.Tables("JissekiHoukoku").Rows(0)("BIKE_KEI_KIN")

                '---------------------------------------------------------------------------------------
                .Cell("**合計_車両数", 0, 0).Attr.Format = "#,##0"
                .Cell("**合計_車両数", 0, 0).Value = NormalSur
                .Cell("**合計_延貸渡回数", 0, 0).Attr.Format = "#,##0"
                .Cell("**合計_延貸渡回数", 0, 0).Value = NormalCnt
                .Cell("**合計_延貸渡日車数", 0, 0).Attr.Format = "#,##0"
                .Cell("**合計_延貸渡日車数", 0, 0).Value = NormalNisu
                .Cell("**合計_延走行キロ", 0, 0).Attr.Format = "#,##0"
                .Cell("**合計_延走行キロ", 0, 0).Value = NormalKyori
                .Cell("**合計_総貸渡料金", 0, 0).Attr.Format = "#,##0"
                .Cell("**合計_総貸渡料金", 0, 0).Value = NormalKin
                '----------------------------------------------------------------------------------------

                .Page.End()

                '中止チェック
                If m_frmSyori IsNot Nothing Then
                    ' One CountUp after the single page, and DoEvents lets the progress form
                    ' handle a cancel click. On cancel, Exit Try skips Report.End and the
                    ' progress-form close, leaving them to Finally and to the caller's
                    ' SubCloseSyori; rtn stays -255.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End If

                .Report.End()
            End With

            '処理終了
            If m_frmSyori IsNot Nothing Then
                '最前面に移動
                Dim pnt As IntPtr
                Dim msg As String = ""
                pnt = Me.Handle

                ' The owner is raised before the progress form closes. m_frmSyori is then cleared,
                ' so SubCloseSyori in the caller finds nothing to close.
                FK01_FncToTopGamen(pnt, PO_ErrMsg)
                m_frmSyori.Close()

                m_frmSyori = Nothing
            End If

            rtn = 0

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            ' Each cleanup call has its own Try, so a failing Page.End cannot prevent Report.End.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
        End Try
        PrintDataJissekiHoukoku = rtn
    End Function

    Private Function PrintDataHaitiItiran(ByRef PO_ErrMsg As String) As Integer

        ' Lays the per-office list into 11-row slots, three to a page. An office goes at wkRow 0,
        ' 11 or 22 of the current page, and an office at 22 means the next one starts a new page
        ' at 0. The grand-total block takes one more slot after the loop. Returns 0 on completion,
        ' or -255 on cancel or exception.
        Dim rtn As Integer = -255
        ' Offset of the current slot within the page: 0, 11 or 22.
        Dim wkRow As Integer = 0
        ' Page number passed to MakeNewPageHaitiItiran; 1 starts the sheet, and higher numbers add
        ' pages.
        Dim wkSheetPage As Integer = 0
        ' True when the previous table row was skipped as empty. The next written row then keeps
        ' wkRow instead of advancing it.
        Dim flgDelData As Boolean = False

        Try
            PO_ErrMsg = ""

            '-------------------------------
            '出力件数の設定
            '-------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中　　" & m_nowDocNm})
            ' The maximum is the row count + 1 because CountUp runs once per table row, skipped
            ' rows included, plus once after the grand-total block.
            m_frmSyori.SetBarValue(m_ds.Tables("HaitiItiran").Rows.Count + 1, 0, 0)
            '-------------------------------

            With XlsxReport1
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' レポート設定開始
                .Report.Start(m_nowDocNm)

                ' ファイル開始
                .Report.File()

                ' NormalSur1 to 4 and NormalKeiSur1 to 4 are per-office sums over the four periods
                ' of the passenger, bus, truck, special and bike columns (and of the KEI columns).
                ' They are reset after that office's 合計 cells are written. The per-category
                ' variables below keep running totals over all offices for the grand-total block.
                Dim NormalSur1 As Decimal = 0    '車種別	乗用１期
                Dim NormalSur2 As Decimal = 0    '車種別	乗用２期
                Dim NormalSur3 As Decimal = 0    '車種別	乗用３期
                Dim NormalSur4 As Decimal = 0    '車種別	乗用４期
                Dim NormalKeiSur1 As Decimal = 0    '車種別	乗用軽１期
                Dim NormalKeiSur2 As Decimal = 0    '車種別	乗用軽２期
                Dim NormalKeiSur3 As Decimal = 0    '車種別	乗用軽３期
                Dim NormalKeiSur4 As Decimal = 0    '車種別	乗用軽４期
                Dim BusSur1 As Decimal = 0    '車種別	マイクロ１期
                Dim BusSur2 As Decimal = 0    '車種別	マイクロ２期
                Dim BusSur3 As Decimal = 0    '車種別	マイクロ３期
                Dim BusSur4 As Decimal = 0    '車種別	マイクロ４期
                Dim TruckSur1 As Decimal = 0    '車種別	トラック１期
                Dim TruckSur2 As Decimal = 0    '車種別	トラック２期
                Dim TruckSur3 As Decimal = 0    '車種別	トラック３期
                Dim TruckSur4 As Decimal = 0    '車種別	トラック４期
                Dim TruckKeiSur1 As Decimal = 0    '車種別	トラック軽１期
                Dim TruckKeiSur2 As Decimal = 0    '車種別	トラック軽２期
                Dim TruckKeiSur3 As Decimal = 0    '車種別	トラック軽３期
                Dim TruckKeiSur4 As Decimal = 0    '車種別	トラック軽４期
                Dim SpecialSur1 As Decimal = 0    '車種別	特殊１期
                Dim SpecialSur2 As Decimal = 0    '車種別	特殊２期
                Dim SpecialSur3 As Decimal = 0    '車種別	特殊３期
                Dim SpecialSur4 As Decimal = 0    '車種別	特殊４期
                Dim SpecialKeiSur1 As Decimal = 0    '車種別	特殊軽１期
                Dim SpecialKeiSur2 As Decimal = 0    '車種別	特殊軽２期
                Dim SpecialKeiSur3 As Decimal = 0    '車種別	特殊軽３期
                Dim SpecialKeiSur4 As Decimal = 0    '車種別	特殊軽４期
                Dim BikeSur1 As Decimal = 0    '車種別	二輪１期
                Dim BikeSur2 As Decimal = 0    '車種別	二輪２期
                Dim BikeSur3 As Decimal = 0    '車種別	二輪３期
                Dim BikeSur4 As Decimal = 0    '車種別	二輪４期
                Dim BikeKeiSur1 As Decimal = 0    '車種別	二輪軽１期
                Dim BikeKeiSur2 As Decimal = 0    '車種別	二輪軽２期
                Dim BikeKeiSur3 As Decimal = 0    '車種別	二輪軽３期
                Dim BikeKeiSur4 As Decimal = 0    '車種別	二輪軽４期

                ' GokeiKeiSur and GokeiSur collect only the NORMAL_KEI and NORMAL period columns
                ' across offices. The other categories' grand totals live in their own variables
                ' and are folded in after the loop.
                Dim GokeiKeiSur1 As Decimal = 0    	'車種別	全合計軽１期
                Dim GokeiKeiSur2 As Decimal = 0    	'車種別	全合計軽２期
                Dim GokeiKeiSur3 As Decimal = 0    	'車種別	全合計軽３期
                Dim GokeiKeiSur4 As Decimal = 0    	'車種別	全合計軽４期

                Dim GokeiSur1 As Decimal = 0        '車種別 全合計１期
                Dim GokeiSur2 As Decimal = 0        '車種別 全合計２期
                Dim GokeiSur3 As Decimal = 0        '車種別 全合計３期
                Dim GokeiSur4 As Decimal = 0        '車種別 全合計４期


                '表の１ページ目を作成
                wkSheetPage = 1
                ' Page 1 has to exist before any cell is written, since cells are addressed by row
                ' offset within the current page.
                Call MakeNewPageHaitiItiran(wkSheetPage)

                ' Rows are processed in table order. A row is skipped when JIGYOU_CD is blank
                ' after Trim and all 36 count columns sum to 0; a blank code with any non-zero
                ' count is still printed. CStr on a DBNull JIGYOU_CD throws and ends the render.
                For i As Integer = 0 To m_ds.Tables("HaitiItiran").Rows.Count - 1

                    If CStr(m_ds.Tables("HaitiItiran").Rows(i)("JIGYOU_CD")).Trim = "" AndAlso
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR4")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR1")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR2")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR3")) +
                       CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR4")) = 0 Then
                        '名称が入っておらず、車両数を足して0のとき（データがない）は、処理をしない
                        flgDelData = True
                    Else
                        '名称が入っている、または車両数を足して０でない

                        '*****追加*****
                        If i <> 0 Then
                            ' For every row after the first: if the previous row was skipped, the
                            ' flag is cleared and this office goes into the current slot;
                            ' otherwise the slot advances. Example: if row 0 is skipped, row 1
                            ' finds the flag set and is written at wkRow 0 of page 1.
                            If flgDelData = True Then
                                flgDelData = False
                            Else
                                ' Slot advance goes from 0 to 11, from 11 to 22, and from 22 to a
                                ' new page at 0. Example: the fourth printed office finds wkRow
                                ' 22, so page 2 is started and that office is written at row 0.
                                If wkRow >= 22 Then
                                    wkSheetPage += 1
                                    Call MakeNewPageHaitiItiran(wkSheetPage)
                                    wkRow = 0
                                Else
                                    wkRow += 11
                                End If
                            End If
                        End If
                        '*****追加*****

                        .Cell("**貸渡事務所", 0, wkRow).Value = CStr(m_ds.Tables("HaitiItiran").Rows(i)("JIGYOU_NM"))

                        '台数
                        NormalSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR1"))
                        ' NORMAL counts feed both the office total and GokeiSur. Each other
                        ' category below feeds the office total and its own category total, so
                        ' every count column reaches the grand-total block exactly once.
                        NormalSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR2"))
                        NormalSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR3"))
                        NormalSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR4"))
                        GokeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR1"))
                        GokeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR2"))
                        GokeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR3"))
                        GokeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR4"))

                        .Cell("**乗用車１期", 0, wkRow).Attr.Format = "#,##0"
                        ' Cells are addressed by name plus the row offset wkRow, so all of this
                        ' office's values land in the same slot. The "#,##0" format is set before
                        ' each raw column value.
                        .Cell("**乗用車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR1")

                        .Cell("**乗用車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR2")

                        .Cell("**乗用車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR3")

                        .Cell("**乗用車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_SUR4")


                        '台数
                        NormalKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR1"))
                        NormalKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR2"))
                        NormalKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR3"))
                        NormalKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR4"))
                        GokeiKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR1"))
                        GokeiKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR2"))
                        GokeiKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR3"))
                        GokeiKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR4"))

                        .Cell("**乗用車_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車_軽自動車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR1")

                        .Cell("**乗用車_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車_軽自動車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR2")

                        .Cell("**乗用車_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車_軽自動車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR3")

                        .Cell("**乗用車_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**乗用車_軽自動車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("NORMAL_KEI_SUR4")

                        '台数
                        NormalSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR1"))
                        NormalSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR2"))
                        NormalSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR3"))
                        NormalSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR4"))
                        BusSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR1"))
                        BusSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR2"))
                        BusSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR3"))
                        BusSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR4"))

                        .Cell("**マイクロバス１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**マイクロバス１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR1")

                        .Cell("**マイクロバス２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**マイクロバス２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR2")

                        .Cell("**マイクロバス３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**マイクロバス３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR3")

                        .Cell("**マイクロバス４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**マイクロバス４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BUS_SUR4")

                        '台数
                        NormalSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR1"))
                        NormalSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR2"))
                        NormalSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR3"))
                        NormalSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR4"))
                        TruckSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR1"))
                        TruckSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR2"))
                        TruckSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR3"))
                        TruckSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR4"))

                        .Cell("**トラック１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR1")

                        .Cell("**トラック２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR2")

                        .Cell("**トラック３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR3")

                        .Cell("**トラック４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_SUR4")

                        '台数
                        NormalKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR1"))
                        NormalKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR2"))
                        NormalKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR3"))
                        NormalKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR4"))
                        TruckKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR1"))
                        TruckKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR2"))
                        TruckKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR3"))
                        TruckKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR4"))

                        .Cell("**トラック_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック_軽自動車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR1")

                        .Cell("**トラック_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック_軽自動車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR2")

                        .Cell("**トラック_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック_軽自動車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR3")

                        .Cell("**トラック_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**トラック_軽自動車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("TRUCK_KEI_SUR4")

                        '台数
                        NormalSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR1"))
                        NormalSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR2"))
                        NormalSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR3"))
                        NormalSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR4"))
                        SpecialSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR1"))
                        SpecialSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR2"))
                        SpecialSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR3"))
                        SpecialSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR4"))

                        .Cell("**特殊用途車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR1")

                        .Cell("**特殊用途車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR2")

                        .Cell("**特殊用途車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR3")

                        .Cell("**特殊用途車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_SUR4")

                        '台数
                        NormalKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR1"))
                        NormalKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR2"))
                        NormalKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR3"))
                        NormalKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR4"))
                        SpecialKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR1"))
                        SpecialKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR2"))
                        SpecialKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR3"))
                        SpecialKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR4"))

                        .Cell("**特殊用途車_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車_軽自動車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR1")

                        .Cell("**特殊用途車_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車_軽自動車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR2")

                        .Cell("**特殊用途車_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車_軽自動車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR3")

                        .Cell("**特殊用途車_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**特殊用途車_軽自動車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("SPECIAL_KEI_SUR4")

                        '台数
                        NormalSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR1"))
                        NormalSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR2"))
                        NormalSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR3"))
                        NormalSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR4"))
                        BikeSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR1"))
                        BikeSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR2"))
                        BikeSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR3"))
                        BikeSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR4"))

                        .Cell("**二輪車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR1")

                        .Cell("**二輪車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR2")

                        .Cell("**二輪車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR3")

                        .Cell("**二輪車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_SUR4")

                        '台数
                        NormalKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR1"))
                        NormalKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR2"))
                        NormalKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR3"))
                        NormalKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR4"))
                        BikeKeiSur1 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR1"))
                        BikeKeiSur2 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR2"))
                        BikeKeiSur3 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR3"))
                        BikeKeiSur4 += CDec(m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR4"))

                        .Cell("**二輪車_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車_軽自動車１期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR1")

                        .Cell("**二輪車_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車_軽自動車２期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR2")

                        .Cell("**二輪車_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車_軽自動車３期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR3")

                        .Cell("**二輪車_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**二輪車_軽自動車４期", 0, wkRow).Value = m_ds.Tables("HaitiItiran").Rows(i)("BIKE_KEI_SUR4")

                        .Cell("**合計１期", 0, wkRow).Attr.Format = "#,##0"
                        ' The office's 合計 columns show the sums just accumulated. Example for
                        ' period 1: NORMAL_SUR1 3, BUS_SUR1 1, TRUCK_SUR1 2, SPECIAL_SUR1 0 and
                        ' BIKE_SUR1 4 give 合計１期 10. The KEI total is built the same way from the
                        ' four KEI columns.
                        .Cell("**合計１期", 0, wkRow).Value = NormalSur1

                        .Cell("**合計２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計２期", 0, wkRow).Value = NormalSur2

                        .Cell("**合計３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計３期", 0, wkRow).Value = NormalSur3

                        .Cell("**合計４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計４期", 0, wkRow).Value = NormalSur4

                        .Cell("**合計_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計_軽自動車１期", 0, wkRow).Value = NormalKeiSur1

                        .Cell("**合計_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計_軽自動車２期", 0, wkRow).Value = NormalKeiSur2

                        .Cell("**合計_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計_軽自動車３期", 0, wkRow).Value = NormalKeiSur3

                        .Cell("**合計_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                        .Cell("**合計_軽自動車４期", 0, wkRow).Value = NormalKeiSur4

                        ' Reset so the next office starts from zero. After the loop these are
                        ' therefore 0, which the grand-total block relies on when it adds the
                        ' category totals into them.
                        NormalSur1 = 0
                        NormalSur2 = 0
                        NormalSur3 = 0
                        NormalSur4 = 0
                        NormalKeiSur1 = 0
                        NormalKeiSur2 = 0
                        NormalKeiSur3 = 0
                        NormalKeiSur4 = 0

                    End If

                    '中止チェック
                    If m_frmSyori IsNot Nothing Then
                        ' Progress and cancel check for every table row, skipped rows included. On
                        ' cancel, Exit Try leaves the page, the report and the progress form to
                        ' Finally and to the caller's SubCloseSyori, and rtn stays -255.
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next

                ' The grand-total block takes the next 11-row slot after the last office. A new
                ' page is started only when the next slot would reach C_DSN_MEISAI_ROW.
                If wkRow + 11 >= C_DSN_MEISAI_ROW Then
                    'ページ数インクリメント
                    wkSheetPage += 1
                    Call MakeNewPageHaitiItiran(wkSheetPage)
                    wkRow = 0
                Else
                    wkRow += 11
                End If

                ' Example for the total slot: a last office at wkRow 11 gives 22 < 33, so the
                ' total goes to wkRow 22 on the same page. A last office at wkRow 22 gives 33 >=
                ' 33, so a new page is started and the total goes to row 0.
                .Cell("**合計", 0, wkRow).Value = "合　計"

                ' Because NormalSur1 to 4 are 0 here, adding GokeiSur and then each category total
                ' makes them the grand total across all categories per period. Each category's own
                ' cells show that category's total.
                NormalSur1 += GokeiSur1
                NormalSur2 += GokeiSur2
                NormalSur3 += GokeiSur3
                NormalSur4 += GokeiSur4
                .Cell("**乗用車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車１期", 0, wkRow).Value = GokeiSur1

                .Cell("**乗用車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車２期", 0, wkRow).Value = GokeiSur2

                .Cell("**乗用車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車３期", 0, wkRow).Value = GokeiSur3

                .Cell("**乗用車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車４期", 0, wkRow).Value = GokeiSur4


                ' The KEI side is built the same way: NormalKeiSur starts at 0 and gains the
                ' NORMAL_KEI, TRUCK_KEI, SPECIAL_KEI and BIKE_KEI grand totals.
                NormalKeiSur1 += GokeiKeiSur1
                NormalKeiSur2 += GokeiKeiSur2
                NormalKeiSur3 += GokeiKeiSur3
                NormalKeiSur4 += GokeiKeiSur4

                .Cell("**乗用車_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車１期", 0, wkRow).Value = GokeiKeiSur1

                .Cell("**乗用車_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車２期", 0, wkRow).Value = GokeiKeiSur2

                .Cell("**乗用車_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車３期", 0, wkRow).Value = GokeiKeiSur3

                .Cell("**乗用車_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**乗用車_軽自動車４期", 0, wkRow).Value = GokeiKeiSur4

                NormalSur1 += BusSur1
                NormalSur2 += BusSur2
                NormalSur3 += BusSur3
                NormalSur4 += BusSur4
                .Cell("**マイクロバス１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**マイクロバス１期", 0, wkRow).Value = BusSur1

                .Cell("**マイクロバス２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**マイクロバス２期", 0, wkRow).Value = BusSur2

                .Cell("**マイクロバス３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**マイクロバス３期", 0, wkRow).Value = BusSur3

                .Cell("**マイクロバス４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**マイクロバス４期", 0, wkRow).Value = BusSur4

                NormalSur1 += TruckSur1
                NormalSur2 += TruckSur2
                NormalSur3 += TruckSur3
                NormalSur4 += TruckSur4
                .Cell("**トラック１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック１期", 0, wkRow).Value = TruckSur1

                .Cell("**トラック２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック２期", 0, wkRow).Value = TruckSur2

                .Cell("**トラック３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック３期", 0, wkRow).Value = TruckSur3

                .Cell("**トラック４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック４期", 0, wkRow).Value = TruckSur4

                NormalKeiSur1 += TruckKeiSur1
                NormalKeiSur2 += TruckKeiSur2
                NormalKeiSur3 += TruckKeiSur3
                NormalKeiSur4 += TruckKeiSur4

                .Cell("**トラック_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車１期", 0, wkRow).Value = TruckKeiSur1

                .Cell("**トラック_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車２期", 0, wkRow).Value = TruckKeiSur2

                .Cell("**トラック_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車３期", 0, wkRow).Value = TruckKeiSur3

                .Cell("**トラック_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**トラック_軽自動車４期", 0, wkRow).Value = TruckKeiSur4

                NormalSur1 += SpecialSur1
                NormalSur2 += SpecialSur2
                NormalSur3 += SpecialSur3
                NormalSur4 += SpecialSur4

                .Cell("**特殊用途車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車１期", 0, wkRow).Value = SpecialSur1

                .Cell("**特殊用途車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車２期", 0, wkRow).Value = SpecialSur2

                .Cell("**特殊用途車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車３期", 0, wkRow).Value = SpecialSur3

                .Cell("**特殊用途車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車４期", 0, wkRow).Value = SpecialSur4

                NormalKeiSur1 += SpecialKeiSur1
                NormalKeiSur2 += SpecialKeiSur2
                NormalKeiSur3 += SpecialKeiSur3
                NormalKeiSur4 += SpecialKeiSur4

                .Cell("**特殊用途車_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車１期", 0, wkRow).Value = SpecialKeiSur1

                .Cell("**特殊用途車_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車２期", 0, wkRow).Value = SpecialKeiSur2

                .Cell("**特殊用途車_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車３期", 0, wkRow).Value = SpecialKeiSur3

                .Cell("**特殊用途車_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**特殊用途車_軽自動車４期", 0, wkRow).Value = SpecialKeiSur4

                NormalSur1 += BikeSur1
                NormalSur2 += BikeSur2
                NormalSur3 += BikeSur3
                NormalSur4 += BikeSur4

                .Cell("**二輪車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車１期", 0, wkRow).Value = BikeSur1

                .Cell("**二輪車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車２期", 0, wkRow).Value = BikeSur2

                .Cell("**二輪車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車３期", 0, wkRow).Value = BikeSur3

                .Cell("**二輪車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車４期", 0, wkRow).Value = BikeSur4

                NormalKeiSur1 += BikeKeiSur1
                NormalKeiSur2 += BikeKeiSur2
                NormalKeiSur3 += BikeKeiSur3
                NormalKeiSur4 += BikeKeiSur4

                .Cell("**二輪車_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車１期", 0, wkRow).Value = BikeKeiSur1

                .Cell("**二輪車_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車２期", 0, wkRow).Value = BikeKeiSur2

                .Cell("**二輪車_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車３期", 0, wkRow).Value = BikeKeiSur3

                .Cell("**二輪車_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**二輪車_軽自動車４期", 0, wkRow).Value = BikeKeiSur4

                .Cell("**合計１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計１期", 0, wkRow).Value = NormalSur1

                .Cell("**合計２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計２期", 0, wkRow).Value = NormalSur2

                .Cell("**合計３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計３期", 0, wkRow).Value = NormalSur3

                .Cell("**合計４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計４期", 0, wkRow).Value = NormalSur4

                .Cell("**合計_軽自動車１期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計_軽自動車１期", 0, wkRow).Value = NormalKeiSur1

                .Cell("**合計_軽自動車２期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計_軽自動車２期", 0, wkRow).Value = NormalKeiSur2

                .Cell("**合計_軽自動車３期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計_軽自動車３期", 0, wkRow).Value = NormalKeiSur3

                .Cell("**合計_軽自動車４期", 0, wkRow).Attr.Format = "#,##0"
                .Cell("**合計_軽自動車４期", 0, wkRow).Value = NormalKeiSur4


                '中止チェック
                If m_frmSyori IsNot Nothing Then
                    ' This extra CountUp for the total block uses the + 1 reserved in SetBarValue.
                    m_frmSyori.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End If
                ' On the normal path the page and report end here, before the progress form is
                ' closed.
                .Page.End()
                .Report.End()
            End With

            '処理終了
            If m_frmSyori IsNot Nothing Then
                '最前面に移動
                Dim pnt As IntPtr
                Dim msg As String = ""
                pnt = Me.Handle

                FK01_FncToTopGamen(pnt, PO_ErrMsg)
                m_frmSyori.Close()

                m_frmSyori = Nothing
            End If
            rtn = 0

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
        End Try
        PrintDataHaitiItiran = rtn
    End Function
    ''' <summary>
    ''' データ出力で必要な改ページを作成する
    ''' </summary>
    ''' <param name="PI_PageNo"></param>
    ''' <remarks></remarks>
    Private Sub MakeNewPageHaitiItiran(ByVal PI_PageNo As Integer)

        ' Starts a page of the per-office sheet and fills the cells that every page carries. Page
        ' 1 opens the sheet with Page.Start under C_XLS_SHEET_HAITIITIRAN, and later pages call
        ' Page.Next(True). The caller's wkRow is 0 after every call, since slot offsets are
        ' relative to the new page.
        With XlsxReport1
            If PI_PageNo = 1 Then
                Dim strDocName As String = ""
                strDocName = C_XLS_SHEET_HAITIITIRAN
                .Page.Start(strDocName, "1")
            Else
                .Page.Next(True)
            End If

            '繰り返し行の設定
            .Page.Repeat(1, C_DSN_PAGEROW_HAITIITIRAN)

            'ページカウント
            .Cell("**Page").Value = PI_PageNo

            '年度
            .Cell("**年度", 0, 0).Value = Com10_SeirekiToNengo(m_NengoLst, txtNendo.Text & "0401", True) & "年度"

        End With
    End Sub

    ''' <summary>
    '''ExcelOut
    ''' </summary>
    ''' <param name="PI_FilePath">ファイル出力先フルパス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExcelOut(ByVal PI_FilePath As String) As Integer

        ' The Try body is empty, so the function always returns -255 and wkMsg stays empty. Only
        ' the Finally cleanup runs, ending the page and report with any errors ignored.
        Dim wkMsg As String = ""
        Dim rtn As Integer = -255

        Try

        Catch ex As System.Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            wkMsg = ex.Message & vbCrLf & vbCrLf & _
                    sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                    sf.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, Me.C_XLS_SHEET_JISSKIHOUKOKU,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Routes the report component's Error event, with the component itself, to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport8.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
End Class

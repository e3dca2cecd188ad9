' Master-maintenance form for site (現場) records, with two views: a Spread grid list and a
' single-record entry panel. The constructor fixes permissions, grid layout, the data-access
' object and field limits; Load then restores the saved window geometry and picks the first view.
' That view comes from the start parameters if given, otherwise from the view saved at the last
' close. FormClosing asks for confirmation while btnF5 is enabled and writes geometry and view
' back to the ini file. SetSpdCellLock applies per-row editability from the permission flags and
' the grid column layout defined in SetSpdDefine.
Partial Public Class GenbaRegistrationForm
    Inherits MiteRio.FRM_COM01_001

    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Starts hidden, as does pnl1; Load decides which of the two views is shown first.
    ''' </summary>
    Friend WithEvents pnlKobetu As Panel

    Public Sub New()
        Const THIS_METHOD_NAME As String = vbNewLine + "GenbaRegistrationForm.New"
        Dim wrkMsg As String = ""

        InitializeComponent()
        ' Any exception here is turned into a message and the dialog result is set to Abort, so a
        ' caller checking DialogResult can tell that setup failed.
        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""
            Me.m_curEditor = Nothing

            Me.pnl1.Visible = False         'F1一覧データ
            Me.pnlKobetu.Visible = False    'F2個別データ

            ' Each permission flag is read once here with -1, and SetSpdCellLock later reads these
            ' flags to decide which grid cells can be edited.
            m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            m_kengenAdd = FK01_Kengen_CanAdd(-1)
            m_kengenEdt = FK01_Kengen_CanEdit(-1)
            m_kengenDel = FK01_Kengen_CanDelete(-1)

            '****** Windows7Theme対応 ******
            Me.pnlKobetu.SendToBack()
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill
            '****** Windows7Theme対応 ******

            If Me.SetSpdDefine() <> 0 Then
                Return
            End If

            m_clsGenba = New CLS_M33_Genba(gcnnMain)
            m_genbaData = New List(Of CLS_M33_Genba.gtypGenba)

            Me.MakeSentakuList()
            ' These inline editors start hidden and are matched to their grid cells only when
            ' editing begins.
            Me.cboItiranCombo.Visible = False
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.txtItiranKm.Visible = False
            Me.txtItiranYmd.Visible = False

            Me.txtNm1.MaxLength = 100
            Me.txtNm2.MaxLength = 100
            Me.txtRm.MaxLength = 20
            Me.KanaBox.MaxLength = 100
            Me.txtPostNo.MaxLength = 8
            Me.txtAdr1.MaxLength = 100
            Me.txtAdr2.MaxLength = 100
            Me.txtGotantou.MaxLength = 20
            Me.txtTel1.MaxLength = 15
            Me.txtTel2.MaxLength = 15
            Me.txtTel3.MaxLength = 15
            Me.txtMail1.MaxLength = 50
            Me.txtMail2.MaxLength = 50
            Me.txtMail3.MaxLength = 50
            Me.txtBikou.MaxLength = 40

            Me.SetComboItem(m_listSiyoKbn, Me.UsageCombo)
            ' The list's code editor copies length, IME mode and format from the entry panel's
            ' code box, so both views accept the same codes.
            With Me.txtItiranCd
                .MaxLength = Me.txtCd.MaxLength
                .ImeMode = Me.txtCd.ImeMode
                .Format = Me.txtCd.Format
            End With

            ' The group's full designer height is stored before the click handler runs, so that
            ' handler has the original height available when it resizes the group.
            m_grpSyosaiHeight = Me.grpJokenSyosai.Height
            Me.btnJokenSyosai_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wrkMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            If wrkMsg <> "" Then
                MessageBox.Show(wrkMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_M33_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const THIS_METHOD_NAME As String = vbNewLine + "FRM_M33_001_Load"

        Dim ret As Integer
        Dim wrkMsg As String = ""
        Dim ctlVal As String = ""

        Try
            'アクティブ更新
            ret = FK01_UpdateActivePG(gstrPgID, Me.Handle, wrkMsg)
            If ret < 0 Then
                Return
            End If

            ' The controls named in this array are passed to the shortcut setup together with
            ' True, giving the grid editors and code boxes different handling from the other
            ' controls.
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, {"txtItiranCd", "txtItiranKm", "txtItiranMstCd", "txtItiranNum", "txtItiranStr", "txtItiranYmd", "cboItiranCombo", "txtCd", "txtTokskCd"}, True)

            ' The saved state is compared against FormWindowState values turned into strings,
            ' matching the CInt values written in FormClosing; for example, a saved "2"
            ' (Maximized) maximizes the window and skips size and position, and a saved "1"
            ' (Minimized) restores nothing.
            ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", ctlVal)
            If ret = 0 And ctlVal <> "" Then
                If ctlVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf ctlVal <> CStr(FormWindowState.Minimized) Then
                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", ctlVal)
                    If ret = 0 And ctlVal <> "" Then
                        ' CInt throws on a non-numeric ini value, and the Catch below reports that
                        ' as a message box.
                        Me.Width = CInt(ctlVal)
                    End If
                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", ctlVal)
                    If ret = 0 And ctlVal <> "" Then
                        Me.Height = CInt(ctlVal)
                    End If

                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", ctlVal)
                    If ret = 0 And ctlVal <> "" Then
                        Me.Top = CInt(ctlVal)
                    End If
                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", ctlVal)
                    If ret = 0 And ctlVal <> "" Then
                        Me.Left = CInt(ctlVal)
                    End If
                End If
            End If

            '起動パラメータ有 -> 子メニュー
            If gstrAddParam.Length > 2 Then
                If gstrAddParam.Length > 3 Then
                    'コントロール設定が入っていればそれを設定する
                    ret = ShowKobetuPanel(gstrAddParam(2), gstrAddParam(3))
                Else
                    ret = ShowKobetuPanel(gstrAddParam(2), "")
                End If
                If ret < 0 Then
                    Return
                End If
            Else
                ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", ctlVal)
                ' Only a saved view equal to the list view opens the grid; a missing, unreadable
                ' or any other value falls through to the entry panel with no record selected.
                If ret = 0 And ctlVal <> "" AndAlso ctlVal = CStr(enmTaisyo.Itiran) Then
                    ret = ShowItiranPanel()
                    If ret < 0 Then
                        Return
                    End If
                Else
                    ret = ShowKobetuPanel("", "")
                End If
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wrkMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            If wrkMsg <> "" Then
                MessageBox.Show(wrkMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_M33_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Const THIS_METHOD_NAME As String = vbNewLine + "FRM_M33_001_FormClosing"

        ' The exit confirmation only appears while btnF5 is enabled; otherwise the form closes
        ' without asking.
        If btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "現場登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                ' When the user cancels, focus goes back to where editing was: the list's current
                ' cell, or row 0 column 4 (the code column) when no row is current, or the first
                ' name box on the entry panel.
                e.Cancel = True
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        If m_curRow < 0 Then
                            ShowEditor(0, 4)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.Individual
                        Me.ActiveControl = Me.txtNm1
                End Select
                Return
            End If
        End If

        Call FK01_WriteOpeLog("終了", "")
        ' When maximized or minimized, the normal size and position are saved.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CInt(Me.m_curTaisyo))
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

    End Sub

    Private Sub FRM_M33_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '★EnterキーをTabキーに変換
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
        Else
            If Me.Enabled Then
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Enter on the usage combo jumps straight to the first name box.
                        If Me.ActiveControl Is Me.UsageCombo Then
                            Me.ActiveControl = Me.txtNm1
                            e.Handled = True
                        End If
                    Case Keys.F1
                        ' F1 runs the list display only in list view; in entry view it is left
                        ' unhandled.
                        If Me.m_curTaisyo = enmTaisyo.Itiran Then
                            e.Handled = True
                            Me.btnHyoji_Click(Nothing, Nothing)
                        End If
                End Select
            End If
        End If
    End Sub

    Private Function SetSpdDefine() As Integer

        Const THIS_METHOD_NAME As String = vbNewLine + "GenbaRegistrationForm.SetSpdDefine"

        Dim wrkMsg As String = ""
        ' The method returns -255 unless every step succeeds; a nonzero result from any style
        ' helper uses Exit Try to skip the rest, with that helper's message already in wrkMsg for
        ' the Finally to show.
        Dim ret As Integer = -255
        Try
            Me.spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(Me.spdMaster)

            ''KeyMap（スペースキーで選択）設定
            SpdComm.ChangeInputmap(Me.spdMaster)

            Me.spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' R1C1 reference style and single-cell selection keep the grid moving one cell at a
            ' time for keyboard entry.
            Me.spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            With Me.spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            Me.spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            If SpdComm.AddNamedStyle_CheckBox(Me.spdMaster, C_STYLENAME_DELCHK, wrkMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(Me.spdMaster, C_STYLENAME_TEXT, wrkMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_DateTime(Me.spdMaster, C_STYLENAME_YMD, wrkMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' Registers the integer style with a range of 0 to 999999999.
            If SpdComm.AddNamedStyle_Currency(Me.spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, False, wrkMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            With Me.spdMaster.ActiveSheet
                '列数定義
                .ColumnCount = 26
                '行数定義
                .RowCount = 0

                .Columns(0).Visible = False

                ' The 得意先 header set on column 2 spans columns 2 and 3, so column 3 needs no label
                ' of its own.
                .ColumnHeader.Cells(0, 2).ColumnSpan = 2    '★一覧の特定行が２列のタイトルをまとめる

                .Columns(2).Label = "得意先"
                .Columns(2).Width = 110.0F

                .Columns(3).Width = 150.0F

                .Columns(4).Label = "ｺｰﾄﾞ"
                .Columns(4).Width = 70.0F

                .Columns(5).Label = "名称１"
                .Columns(5).Width = 230.0F

                .Columns(6).Label = "名称２"
                .Columns(6).Width = 180.0F

                .Columns(7).Label = "略名"
                .Columns(7).Width = 150.0F

                .Columns(8).Label = "カナ"
                .Columns(8).Width = 230.0F

                .Columns(9).Label = "郵便番号"
                .Columns(9).Width = 70.0F

                .Columns(10).Label = "住所１"
                .Columns(10).Width = 290.0F

                .Columns(11).Label = "住所２"
                .Columns(11).Width = 290.0F

                .Columns(12).Label = "先方担当者"
                .Columns(12).Width = 100.0F

                .Columns(13).Label = "連絡先１"
                .Columns(13).Width = 130.0F

                .Columns(14).Label = "連絡先２"
                .Columns(14).Width = 130.0F

                .Columns(15).Label = "連絡先３"
                .Columns(15).Width = 130.0F

                .Columns(16).Label = "ﾒｰﾙｱﾄﾞﾚｽ１"
                .Columns(16).Width = 180.0F

                .Columns(17).Label = "ﾒｰﾙｱﾄﾞﾚｽ２"
                .Columns(17).Width = 180.0F

                .Columns(18).Label = "ﾒｰﾙｱﾄﾞﾚｽ３"
                .Columns(18).Width = 180.0F

                .Columns(19).Label = "備考"
                .Columns(19).Width = 130.0F

                .Columns(20).Visible = False

                .Columns(21).Label = "使用区分"
                .Columns(21).Width = 100.0F

                .Columns(22).Label = "登録日時"
                .Columns(22).Width = 140.0F

                .Columns(23).Label = "更新日時"
                .Columns(23).Width = 140.0F

                .Columns(24).Label = "入力担当者"
                .Columns(24).Width = 95.0F

                .Columns(25).Label = "更新回数"
                .Columns(25).Width = 75.0F

                ' Column 0 (hidden) and column 1 (delete checkbox) have no labels set here; these
                ' fields record the column roles used by the rest of the form.
                Me.m_chgCol = 0
                Me.m_delCol = 1
                Me.m_cdCol = 4
                Me.m_nmCol = 5
                Me.m_rmCol = 7
                ' Column 22 holds the registration timestamp, and an empty value there marks a row
                ' as not yet registered.
                Me.m_trkCol = 22

            End With

            ret = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            wrkMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        Finally
            If wrkMsg <> "" Then
                MessageBox.Show(wrkMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return ret
    End Function

    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer _
                                  , ByVal PI_LastRow As Integer _
                                  , ByRef PO_ErrMsg As String _
                                  ) As Integer
        Const THIS_METHOD_NAME As String = vbNewLine & "GenbaRegistrationForm.SetSpdCellLock"

        Dim startCol As Integer
        Dim endCol As Integer

        Dim ret As Integer = -255
        Try
            ' Returns 0 on success or -255 with the exception text in PO_ErrMsg; the registration
            ' text of PI_FirstRow alone decides the state of every row in the range.
            PO_ErrMsg = ""  'エラーメッセージ
            '削除区分
            If MDL_M33_Main.m_kengenDel Or Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text = "" Then
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            '------------------新規-------------------------------------------
            If (MDL_M33_Main.m_kengenAdd = True And Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text = "") _
            Or (MDL_M33_Main.m_kengenEdt = True And Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text <> "") Then
                ' Columns 2 onward are opened first, and the following calls lock specific columns
                ' back, so these calls must run in this order.
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, Me.spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                ' On a registered row, the code and the first customer column are fixed because
                ' they identify the existing record.
                If Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 22).Text <> "" Then
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 4, PI_LastRow, 4, SpdComm.genmCellState.UnEditable_Skip)
                    startCol = 2
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, startCol, PI_LastRow, startCol, SpdComm.genmCellState.UnEditable_Skip)
                End If

                ' Column 3 and the audit columns 22 to 25 (timestamps, operator, update count) are
                ' read-only on every editable row.
                startCol = 3
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, startCol, PI_LastRow, startCol, SpdComm.genmCellState.UnEditable_Skip)

                startCol = 22 : endCol = 25
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, startCol, PI_LastRow, endCol, SpdComm.genmCellState.UnEditable_Skip)
            Else
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, Me.spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            ret = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
        End Try
        Return ret
    End Function

End Class

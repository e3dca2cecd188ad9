' Configures the spreadsheet grids of a lookup form, handles its keys and buttons, and passes the
' chosen row back through shared globals. SetSpdDefine_Sub prepares the lower grid spdSub, while
' one SetCol routine per lookup kind sets the column count, labels, widths and style of the main
' grid spdMain. Searching copies the form's mode and SQL into genmFK02_Mode and gstrFK02_Sql, sets
' the row limit and starts bgWorker with the form disabled. Confirming copies the active row into
' the global record for the current mode, or in multi-product mode gathers the collected rows into
' gusrFK02Multi_Hin. It then sets gblnFK02_Select to True and closes, while cancelling sets the
' flag to False and closes.
Option Strict Off
Option Explicit On

Imports MiteRio.FKCom
Imports MiteRio.FK02

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region " 使用するWindows Form Designner が生成したコード "
#End Region

#Region " Windows フォーム デザイナで使用されます "
#End Region

#Region "定数定義"

#End Region

#Region "変数定義"

#End Region

#Region "構造体定義"
#End Region

    '------------------------------------------------------------------------------------------------------------------------
    'Namespace : MiteRio
    'Class     : FRM_FK02_001
    '
    '機能      : 検索画面
    '
    '------------------------------------------------------------------------------------------------------------------------


#Region " SpreadSheet入力規則設定処理 "
    '------------------------------------------------------------------------------------------------------------------------
    'Procedure : Function SetSpdDefine_Sub()
    '
    '機能      : Ssprd上のCellへのスタイル定義および入力規則を設定する
    '
    '返り値    : 0        - 設定完了
    '            0以外    - エラー
    '
    '機能説明  : Spread上のCellへスタイル定義、入力規則を設定します。
    '
    '備考      : 
    '------------------------------------------------------------------------------------------------------------------------
    Private Function SetSpdDefine_Sub() As Integer
        ' RtnCode holds the style helper's status, and ErrMsg carries any failure text; the
        ' Finally block shows ErrMsg whenever it is not empty.
        Dim RtnCode As Integer : Dim ErrMsg As String = ""

        ' Preset to -255 so every way out of the Try other than the Return 0 at the end, whether
        ' through Exit Try or an exception, reports an error to the caller.
        SetSpdDefine_Sub = -255

        Try
            'シートタブを常に表示する
            spdSub.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカスインジケータ
            Call SetFocusIndicator(spdSub)

            '施設一覧独自の入力マップを登録する
            Call ChangeInputmap(spdSub)

            '列単位の範囲選択
            spdSub.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

            '参照スタイル(R1C1形式)
            spdSub.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '操作モード(行モード)
            spdSub.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode

            'デフォルト スタイル定義
            'テキストセル
            RtnCode = AddNamedStyle_Text(spdSub, C_STYLENAME_TEXT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "")
            ' A nonzero status skips the row reset and the Return 0, so the function gives -255,
            ' and any text the helper left in ErrMsg is shown by the Finally block.
            If RtnCode <> 0 Then
                Exit Try
            End If

            ' Starts the sheet with no rows; reaching this line means every setting above
            ' succeeded.
            spdSub.ActiveSheet.RowCount = 0
            Return 0

        Catch ex As Exception

            ' Frame 0 of a stack trace taken here is this method itself, so the message ends with
            ' the declaring type and then the method name SetSpdDefine_Sub.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            '終了メッセージの表示
            If ErrMsg <> "" Then
                ' The dialog sits in Finally so it appears both for a failed style definition and
                ' for an exception, and never on the success path, where ErrMsg stays empty.
                MessageBox.Show(ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Shapes spdMain for the customer lookup: the column count comes from enmToksk.ColEnd, so the
    ''' enum decides how many columns exist, and each named column then gets its header label and
    ''' width.
    ''' </summary>
    Private Sub SetColToksk()
        With spdMain.ActiveSheet
            .ColumnCount = enmToksk.ColEnd
            ' Columns(0, 2) is the range of columns 0 through 2, so the first three columns are
            ' made visible even if an earlier layout hid them.
            .Columns(0, 2).Visible = True
            If .ColumnCount > enmToksk.ColEnd Then
                .Columns(enmToksk.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmToksk.Cd)
                .Label = "ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmToksk.Nm1)
                .Label = "名称１"
                .Width = 220
            End With

            With .Columns(enmToksk.Nm2)
                .Label = "名称２"
                .Width = 110
            End With

            With .Columns(enmToksk.Adr1)
                .Label = "住所１"
                .Width = 220
            End With

            With .Columns(enmToksk.Adr2)
                .Label = "住所２"
                .Width = 110
            End With

            ' The style is applied only when rows exist, because with RowCount 0 the range would
            ' end at row -1; with 5 rows, the range covers rows 0 to 4 across every column the
            ' enum defines.
            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same pattern as SetColToksk for the billing lookup, with only the code and two name columns
    ''' labelled and the second name widened to 220.
    ''' </summary>
    Private Sub SetColSeqsk()
        With spdMain.ActiveSheet
            .ColumnCount = enmSeqsk.ColEnd
            .Columns(0, 2).Visible = True
            If .ColumnCount > enmSeqsk.ColEnd Then
                .Columns(enmSeqsk.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmSeqsk.Cd)
                .Label = "請求先ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmSeqsk.Nm1)
                .Label = "名称１"
                .Width = 220
            End With

            With .Columns(enmSeqsk.Nm2)
                .Label = "名称２"
                .Width = 220
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Site lookup layout: the customer code and the site code occupy separate columns, so the
    ''' visible range on the next lines is columns 0 through 3 rather than 0 through 2.
    ''' </summary>
    Private Sub SetColGenba()
        With spdMain.ActiveSheet
            .ColumnCount = enmGenba.ColEnd
            .Columns(0, 3).Visible = True
            If .ColumnCount > enmGenba.ColEnd Then
                .Columns(enmGenba.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmGenba.TokskCd)
                .Label = "得意先"
                .Width = 110
            End With

            ' The site code column gets 55, half the 110 width used by the code columns in the
            ' other layouts.
            With .Columns(enmGenba.GenbaCd)
                .Label = "現場"
                .Width = 55
            End With

            With .Columns(enmGenba.Nm1)
                .Label = "名称１"
                .Width = 220
            End With

            With .Columns(enmGenba.Nm2)
                .Label = "名称２"
                .Width = 110
            End With

            With .Columns(enmGenba.Adr1)
                .Label = "住所１"
                .Width = 220
            End With

            With .Columns(enmGenba.Adr2)
                .Label = "住所２"
                .Width = 110
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Supplier lookup layout with the same shape as the billing one: the code at 110 and both
    ''' names at 220.
    ''' </summary>
    Private Sub SetColSirsk()
        With spdMain.ActiveSheet
            .ColumnCount = enmSirsk.ColEnd
            .Columns(0, 2).Visible = True
            If .ColumnCount > enmSirsk.ColEnd Then
                .Columns(enmSirsk.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmSirsk.Cd)
                .Label = "仕入先ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmSirsk.Nm1)
                .Label = "名称１"
                .Width = 220
            End With

            With .Columns(enmSirsk.Nm2)
                .Label = "名称２"
                .Width = 220
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Payee lookup layout with the same widths as SetColSirsk, differing only in the enum and the
    ''' label of the code column.
    ''' </summary>
    Private Sub SetColSihsk()
        With spdMain.ActiveSheet
            .ColumnCount = enmSihsk.ColEnd
            .Columns(0, 2).Visible = True
            If .ColumnCount > enmSihsk.ColEnd Then
                .Columns(enmSihsk.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmSihsk.Cd)
                .Label = "支払先ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmSihsk.Nm1)
                .Label = "名称１"
                .Width = 220
            End With

            With .Columns(enmSihsk.Nm2)
                .Label = "名称２"
                .Width = 220
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Delivery-destination lookup layout, built the same way from enmNounyu.
    ''' </summary>
    Private Sub SetColNounyu()
        With spdMain.ActiveSheet
            .ColumnCount = enmNounyu.ColEnd
            .Columns(0, 2).Visible = True
            If .ColumnCount > enmNounyu.ColEnd Then
                .Columns(enmNounyu.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmNounyu.Cd)
                .Label = "納入先ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmNounyu.Nm1)
                .Label = "名称１"
                .Width = 220
            End With

            With .Columns(enmNounyu.Nm2)
                .Label = "名称２"
                .Width = 220
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Product lookup layout; unlike the others, it labels a kana column, whose fractional width
    ''' 73.333336 is a Single literal marked by the F suffix.
    ''' </summary>
    Private Sub SetColHin()
        With spdMain.ActiveSheet
            .ColumnCount = enmHin.ColEnd
            .Columns(0, 2).Visible = True
            If .ColumnCount > enmHin.ColEnd Then
                .Columns(enmHin.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmHin.Cd)
                .Label = "商品ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmHin.Km)
                .Label = "カナ"
                .Width = 73.333336F
            End With

            With .Columns(enmHin.Nm)
                .Label = "品名"
                .Width = 220
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Description lookup layout with only two labelled columns, so the visible range is columns 0
    ''' and 1, and the name column is widened to 330.
    ''' </summary>
    Private Sub SetColTekiyou()
        With spdMain.ActiveSheet
            .ColumnCount = enmTeki.ColEnd
            .Columns(0, 1).Visible = True
            If .ColumnCount > enmTeki.ColEnd Then
                .Columns(enmTeki.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmTeki.Cd)
                .Label = "摘要ｺｰﾄﾞ"
                .Width = 110
            End With

            With .Columns(enmTeki.Nm)
                .Label = "摘要名"
                .Width = 330
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Account lookup layout; each width is written as a count times 10.0, so the four columns come
    ''' to 80, 220, 70 and 220.
    ''' </summary>
    Private Sub SetColKoza()
        With spdMain.ActiveSheet
            .ColumnCount = enmKoza.ColEnd
            ' Columns 0 through 3 are made visible, matching the four labelled columns below.
            .Columns(0, 3).Visible = True
            If .ColumnCount > enmKoza.ColEnd Then
                .Columns(enmKoza.ColEnd, .ColumnCount - 1).Visible = False
            End If

            With .Columns(enmKoza.Cd)
                .Label = "口座ｺｰﾄﾞ"
                .Width = 8 * 10.0
            End With

            With .Columns(enmKoza.Nm)
                .Label = "取引口座"
                .Width = 22 * 10.0
            End With

            With .Columns(enmKoza.KozaSyuNm)
                .Label = "口座種別"
                .Width = 7 * 10.0
            End With

            With .Columns(enmKoza.Kanameigi)
                .Label = "カナ名義"
                .Width = 22 * 10.0
            End With

            If .RowCount > 0 Then
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps function keys to buttons and routes Enter between the search inputs. F1 searches with
    ''' the configured row limit, F4 clears the conditions and searches without one, and Escape
    ''' cancels. Each handled key sets e.Handled so the focused control does not also act on it.
    ''' </summary>
    Private Sub FRM_FK02_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                btnSearch_Click(Nothing, Nothing, True)
                e.Handled = True
            Case Keys.F4
                btnSearchF4_Click(Nothing, Nothing)
                e.Handled = True
            Case Keys.F5
                ' F5 confirms the collected product list only in multi-product mode; in any other
                ' mode e.Handled stays False and the key passes on.
                If m_iniFK02Mode = FK02Mode.Hin_Multi Then
                    btnKettei_Click(Nothing, Nothing)
                    e.Handled = True
                End If
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
                e.Handled = True
            Case Keys.Enter
                ' Enter is routed by the Name string of the focused control, so renaming any of
                ' these controls sends it to the Case Else branch instead.
                Select Case Me.ActiveControl.Name
                    Case "cboJigyou" '事業区分
                        e.Handled = True
                        ' Enter order from the business category: the code field if shown,
                        ' otherwise the checked product-target button, otherwise the checked
                        ' narrowing button.
                        If txtBassui1_Cd.Visible And txtBassui1_Cd.Enabled Then
                            '荷主が表示されている場合、荷主へ戻る
                            Me.ActiveControl = txtBassui1_Cd
                        Else
                            ' Focus goes to whichever product-target button is currently checked,
                            ' so Enter lands on the current choice rather than the first button;
                            ' when none of the first three is checked, the set button is assumed.
                            If radHinTaisyoAll.Visible And radHinTaisyoAll.Enabled Then
                                '品名対象のラジオがされている場合
                                If radHinTaisyoAll.Checked = True Then
                                    '全てである場合
                                    Me.ActiveControl = radHinTaisyoAll
                                ElseIf radHinTaisyoIppan.Checked = True Then
                                    '一般である場合
                                    Me.ActiveControl = radHinTaisyoIppan
                                ElseIf radHinTaisyoKousei.Checked = True Then
                                    '構成品である場合
                                    Me.ActiveControl = radHinTaisyoKousei
                                Else
                                    '商品セットである場合
                                    Me.ActiveControl = radHinTaisyoSet
                                End If
                            Else
                                '上記以外である場合は、荷主の絞込方法へ移動
                                If radBassuiCd.Checked = True Then
                                    Me.ActiveControl = radBassuiCd
                                ElseIf radBassuiKm.Checked = True Then
                                    Me.ActiveControl = radBassuiKm
                                Else
                                    Me.ActiveControl = radBassuiNm
                                End If
                            End If
                        End If
                    ' From the code field, Enter moves to the same product-target or narrowing
                    ' buttons as from the business category, checked in the same order.
                    Case "txtBassui1_Cd" '荷主1
                        e.Handled = True
                        '荷主が表示されている場合、荷主の絞込方法へ戻る
                        If radHinTaisyoAll.Visible And radHinTaisyoAll.Enabled Then
                            '品名対象のラジオがされている場合
                            If radHinTaisyoAll.Checked = True Then
                                '全てである場合
                                Me.ActiveControl = radHinTaisyoAll
                            ElseIf radHinTaisyoIppan.Checked = True Then
                                '一般である場合
                                Me.ActiveControl = radHinTaisyoIppan
                            ElseIf radHinTaisyoKousei.Checked = True Then
                                '構成品である場合
                                Me.ActiveControl = radHinTaisyoKousei
                            Else
                                '商品セットである場合
                                Me.ActiveControl = radHinTaisyoSet
                            End If
                        ElseIf radBassuiCd.Checked = True Then
                            Me.ActiveControl = radBassuiCd
                        ElseIf radBassuiKm.Checked = True Then
                            Me.ActiveControl = radBassuiKm
                        Else
                            Me.ActiveControl = radBassuiNm
                        End If
                    ' All four product-target buttons are listed so the group acts as one stop,
                    ' moving on to whichever narrowing button is checked.
                    Case "radHinTaisyoAll", "radHinTaisyoIppan", "radHinTaisyoKousei", "radHinTaisyoSet"
                        e.Handled = True
                        '品名対象の全てである場合
                        If radBassuiCd.Checked = True Then
                            Me.ActiveControl = radBassuiCd
                        ElseIf radBassuiKm.Checked = True Then
                            Me.ActiveControl = radBassuiKm
                        Else
                            Me.ActiveControl = radBassuiNm
                        End If
                    ' Enter on the list confirms through btnOk_Click only when a row is active; at
                    ' index -1 the key is left unhandled.
                    Case "spdMain"
                        '一覧にカーソルがある
                        If spdMain.ActiveSheet.ActiveRowIndex >= 0 Then
                            btnOk_Click(Nothing, Nothing)
                            e.Handled = True
                        End If
                    Case Else
                        ' Any other control advances to the next tab stop forward, including
                        ' controls inside containers, and wraps from the last stop back to the
                        ' first.
                        Me.SelectNextControl(Me.ActiveControl, _
                                                   True, True, True, True)
                        e.Handled = True
                End Select
        End Select
    End Sub


    ''' <summary>
    ''' キー押下処理
    ''' </summary>
    ''' <param name="keyData">キー情報</param>
    ''' <returns>bool</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' ProcessDialogKey runs before KeyDown, so F2 is caught here even when the focused control
        ' would use it; keyData includes modifier bits, so Shift+F2 or Ctrl+F2 does not match and
        ' falls through.
        Select Case keyData
            Case Keys.F2   'あいまい検索条件へのフォーカス制御
                Me.ActiveControl = txtAimai
                ' Returning True marks the key as processed, so no later handler sees it.
                Return True
        End Select

        ' Every other key gets the normal dialog-key handling, which still lets KeyDown receive
        ' F1, F4, F5, Escape and Enter.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Laps-F[クリア]クリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnSearchF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchF4.Click
        '事業区分
        cboJigyou.SelectedIndex = 0
        'もったいぶり制御
        If m_iniFK02Mode <> FK02Mode.Genba Then
            ' In site mode the code field and its name label keep whatever they hold; in every
            ' other mode both are cleared.
            txtBassui1_Cd.Text = ""
            lblBassui1_Rm.Text = ""
        End If
        '※新要件
        '品名対象をクリア時、すべてとする
        radHinTaisyoAll.Checked = True
        '品番分類１
        txtHinBnrCd1.Text = ""
        ' The three product-category code boxes and their name labels are reset together, so no
        ' label is left showing a name for a cleared code.
        txtHinBnrCd2.Text = ""
        txtHinBnrCd3.Text = ""
        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        ' After the reset, the search is rerun with PI_SesrchTop False, which sets the row limit
        ' to 0 and clears the limit label.
        lblHinBnrNm3.Text = ""
        '内部で検索処理を呼ぶ
        btnSearch_Click(Nothing, Nothing, False)
    End Sub

#Region "Laps-F[検索]処理"
    '---------------------------------------------------------------------------
    'Procedure : Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs, Optional ByVal PI_SesrchTop As Boolean = True)
    '
    '機能      : Laps-F[検索]クリック処理
    '
    '返り値    : なし
    '
    '機能説明  : 一覧にデータを設定します。
    '
    '備考      : 
    '---------------------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs _
                                , Optional ByVal PI_SesrchTop As Boolean = True) Handles btnSearch.Click
        ' Only the Catch fills ErrMsg, and the Finally block shows it.
        Dim ErrMsg As String = ""

        Try
            ' While bgWorker is busy this call does nothing, so repeated F1 presses or clicks
            ' never start a second run, which RunWorkerAsync would reject with an exception.
            If bgWorker.IsBusy Then
                Exit Sub
            End If

            ' The form is disabled, the wait cursor is shown and the progress animation starts
            ' before the worker runs; in this method only the Catch restores them, for the case
            ' where the worker never starts.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Call Ani_ProgressRev1.StartDsp()


            '検索条件設定 
            genmFK02_Mode = m_iniFK02Mode
            ' Mode and SQL are copied into the shared globals before the worker starts, so they
            ' hold this form's settings at the time of the search.
            gstrFK02_Sql = m_iniSql

            '上位件数
            If PI_SesrchTop = True Then
                ' The limit comes from the global default. A default of 0 means no limit and
                ' leaves the label blank, while 1000, for example, shows 上位1,000件まで表示 through the
                ' #,##0 format.
                gintFK02_Top = gunyMST_SEARCH_TOP '全体設定のDEFAULT値にする
                If gintFK02_Top = 0 Then
                    lblSrsrchTop.Text = ""
                Else
                    lblSrsrchTop.Text = "上位" & gunyMST_SEARCH_TOP.ToString("#,##0") & "件まで表示"
                End If
            Else
                ' A False argument, as passed by the F4 clear, always searches without a limit.
                gintFK02_Top = 0
                lblSrsrchTop.Text = ""
            End If

            ' Earlier results are dropped from both the DataSet and the grid, so confirming cannot
            ' index rows from an earlier search.
            m_ds.Tables.Clear()
            spdMain.ActiveSheet.RowCount = 0

            'あいまい検索条件整形
            txtAimai.Text = Trim(Replace(txtAimai.Text, "　", " "))

            bgWorker.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' The worker did not start, so the form is re-enabled, the cursor is reset and the
            ' animation is stopped here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Call Ani_ProgressRev1.EndDsp()
        Finally
            '終了メッセージの表示
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

    'Laps-F[決定]クリック処理
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim ErrMsg As String = "" '戻り値/エラーMSG
        ' Status of the single-item lookup in multi-product mode; 0 means it succeeded.
        Dim intRtn As Integer

        Try
            '複数商品の場合
            If m_iniFK02Mode = FK02Mode.Hin_Multi Then
                ' In multi-product mode, confirming adds the active row to the lower grid instead
                ' of closing the form, and nothing happens while there are no results.
                If m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 Then
                    Exit Sub
                End If
                ' The grid's active row index is used directly as the DataTable row index, which
                ' relies on spdMain holding the rows of m_ds.Tables(0) in the same order.
                Dim drDetail As DataRow = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)
                '単品フラグ
                Dim blnTanpinFL As Boolean = drDetail.Item("TANPIN_FL")

                '単品フラグがTrueの場合
                If blnTanpinFL = True Then
                    '単品情報の取得
                    intRtn = FK02_Search_Tanpin(drDetail.Item("HIN_CD"), "", True)
                    ' A single-item product is added only when the lookup returns 0 and
                    ' gusrFK02Multi_Tanpin holds at least one entry; otherwise no row is added.
                    If intRtn = 0 Then
                        If gusrFK02Multi_Tanpin.Count > 0 Then
                            '行追加処理
                            AddRow_spdSub(drDetail, gusrFK02Multi_Tanpin)
                            Exit Sub
                        End If
                    End If
                Else

                    '行追加処理
                    AddRow_spdSub(drDetail, Nothing)
                End If

                ' Multi-product mode never closes here; btnKettei_Click does that once the list is
                ' complete.
                Exit Sub
            End If

            '一覧にデータがないが決定された
            If m_ds.Tables.Count = 0 Then
                ' Nothing is confirmed when no search has filled the DataSet or the search
                ' returned no rows, and the form stays open.
                Exit Sub
            End If

            If m_ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            '検索条件設定 
            genmFK02_Mode = m_iniFK02Mode
            gstrFK02_Sql = m_iniSql

            ' As in multi-product mode, the active grid row picks the DataTable row.
            Dim drDtl As DataRow = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)
            ' Each mode fills its own global record from the row; the Toksk, Seqsk, Sirsk and
            ' Sihsk cases reuse two helpers that also receive the mode.
            Select Case genmFK02_Mode

                Case FK02Mode.Toksk
                    Call SetTokskRec(drDtl, genmFK02_Mode, gusrFK02_Toksk)

                Case FK02Mode.Genba
                    Call SetGenbaRec(drDtl, gusrFK02_Genba)

                ' A Case with no statements does nothing, and VB does not fall through, so Toksk_2
                ' copies no record, like the modes listed after Koza, yet still reaches the
                ' selection flag and Close.
                Case FK02Mode.Toksk_2
                Case FK02Mode.Seqsk
                    Call SetTokskRec(drDtl, genmFK02_Mode, gusrFK02_Seqsk)

                Case FK02Mode.Sirsk
                    Call SetSirskRec(drDtl, genmFK02_Mode, gusrFK02_Sirsk)

                Case FK02Mode.Sihsk
                    Call SetSirskRec(drDtl, genmFK02_Mode, gusrFK02_Sihsk)

                Case FK02Mode.Nounyu
                    ' Each string column is trimmed before it is stored, so padded database values
                    ' come back without trailing spaces.
                    gusrFK02_Nounyu.NOUNYU_CD = Trim(drDtl.Item("NOUNYU_CD"))
                    gusrFK02_Nounyu.NOUNYU_NM1 = Trim(drDtl.Item("NOUNYU_NM1"))
                    gusrFK02_Nounyu.NOUNYU_NM2 = Trim(drDtl.Item("NOUNYU_NM2"))
                    gusrFK02_Nounyu.NOUNYU_RM = Trim(drDtl.Item("NOUNYU_RM"))
                    gusrFK02_Nounyu.POST_NO = Trim(drDtl.Item("POST_NO"))
                    gusrFK02_Nounyu.ADR1 = Trim(drDtl.Item("ADR1"))
                    gusrFK02_Nounyu.ADR2 = Trim(drDtl.Item("ADR2"))
                    gusrFK02_Nounyu.TELNO = Trim(drDtl.Item("TELNO"))
                    gusrFK02_Nounyu.FAXNO = Trim(drDtl.Item("FAXNO"))
                    gusrFK02_Nounyu.JIGYOU_CD = Trim(drDtl.Item("JIGYOU_CD"))

                Case FK02Mode.Hin
                    Call SetHinRec(drDtl, gusrFK02_Hin)

                Case FK02Mode.Tekiyou
                    gusrFK02_Tekiyou.TEKI_CD = Trim(drDtl.Item("TEKI_CD"))
                    gusrFK02_Tekiyou.TEKI_NM = Trim(drDtl.Item("TEKI_NM"))

                Case FK02Mode.Koza
                    gusrFK02_Koza.KOZA_CD = Trim(drDtl.Item("KOZA_CD"))
                    gusrFK02_Koza.BANK_CD = Trim(drDtl.Item("BANK_CD"))
                    gusrFK02_Koza.SITEN_CD = Trim(drDtl.Item("SITEN_CD"))
                    ' KOZA_SYU is the one account field stored without Trim; with Option Strict
                    ' Off, the value is converted to the field's type at run time.
                    gusrFK02_Koza.KOZA_SYU = drDtl.Item("KOZA_SYU")
                    gusrFK02_Koza.KOZA_SYU_NM = Trim(drDtl.Item("KOZA_SYU_NM"))
                    gusrFK02_Koza.KOZA_NO = Trim(drDtl.Item("KOZA_NO"))
                    gusrFK02_Koza.KOZA_NM = Trim(drDtl.Item("KOZA_NM"))
                    gusrFK02_Koza.BANK_KM = Trim(drDtl.Item("BANK_KM"))
                    gusrFK02_Koza.SITEN_KM = Trim(drDtl.Item("SITEN_KM"))
                    gusrFK02_Koza.KANAMEIGI = Trim(drDtl.Item("KANAMEIGI"))
                    gusrFK02_Koza.YAYOI_HJO = Trim(drDtl.Item("YAYOI_HJO"))
                    gusrFK02_Koza.BUGYO_HJO = Trim(drDtl.Item("BUGYO_HJO"))

                Case FK02Mode.Tanto
                Case FK02Mode.Buka
                Case FK02Mode.Jigyou
                Case FK02Mode.Souko
                Case FK02Mode.TokskBnr
                Case FK02Mode.SirskBnr
                Case FK02Mode.HinBnr1
                Case FK02Mode.HinBnr2
                Case FK02Mode.HinBnr3
                Case FK02Mode.Kaisyu
                Case FK02Mode.MitTekiyo
                Case FK02Mode.SeibiBnr
                Case FK02Mode.Hin_Multi
            End Select

            ' Set only after the record is filled, so an exception above leaves the flag untouched
            ' and the form open with the error shown.
            gblnFK02_Select = True

            Me.Close()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            '終了メッセージの表示
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'Laps-F[決定]クリック処理
    Private Sub btnKettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKettei.Click
        Dim ErrMsg As String = "" '戻り値/エラーMSG
        Dim intRow As Integer
        Dim typHin_Rec As gtypHin_Rec

        Try
            ' With no collected rows, Exit Try jumps to Finally, leaving the form open and the
            ' flag unchanged.
            If m_dtHinMulti Is Nothing OrElse _
                m_dtHinMulti.Rows.Count = 0 Then
                Exit Try
            End If

            '検索条件設定 
            genmFK02_Mode = m_iniFK02Mode
            gstrFK02_Sql = m_iniSql
            ' A new list replaces any earlier one, so the result holds exactly the rows of
            ' m_dtHinMulti in their order.
            gusrFK02Multi_Hin = New List(Of gtypHin_Rec)
            For intRow = 0 To m_dtHinMulti.Rows.Count - 1

                ' Each record is created and initialised fresh before SetHinRec fills it, so no
                ' value carries over from the previous row.
                typHin_Rec = New gtypHin_Rec()
                Call typHin_Rec.Initialize()

                Call SetHinRec(m_dtHinMulti.Rows(intRow), typHin_Rec)
                gusrFK02Multi_Hin.Add(typHin_Rec)
            Next

            ' The flag is set only after every row has been converted; a failure part way leaves
            ' the form open, with a partial list already in gusrFK02Multi_Hin.
            gblnFK02_Select = True

            Me.Close()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ''終了メッセージの表示
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel and Escape both clear the selection flag before closing, so a True left by an
        ' earlier confirmation is not kept.
        gblnFK02_Select = False
        Me.Close()
    End Sub


End Class

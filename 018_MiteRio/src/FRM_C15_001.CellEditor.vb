' Shows one floating editor control over a cell of the settings grid spdMain, picks that control
' from the key text in the row's UnyoKey column, and writes the edited value back into the row.
' ShowEditor records the target row and column in m_curRow and m_curCol, and SetEditor reads them
' to choose m_curEditor. ShowEditor then loads the cell value into the editor and lays it over the
' cell. HideEditor calls CellUpdateFromEditor to copy the value back, hides the control and clears
' m_curEditor. ResizeEditor moves the open editor over the same cell, or reopens it, when the
' grid's layout changes.
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

    '------------------------------------------------
    '　申請一覧関連 所属体操 START
    '------------------------------------------------

    '----------------------------------------------------------------------
    '処理概要：セルをアクティブにしてエディターを表示する
    '引　　数：PI_Row       （INTEGER/IN）     :セルの行
    '          PI_Col       （INTEGER/IN）     :セルの列
    '----------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        '-------------------------------------------------------------------
        '   処理開始
        '-------------------------------------------------------------------
        Dim wkErrmsg1 As String
        Dim rect As Rectangle

        ' An empty message means success; the Finally block shows a warning only when the Catch
        ' has filled this in.
        wkErrmsg1 = ""
        ' The Finally block also runs after each Exit Sub inside this Try, so focus is always set
        ' there, even on an early exit.
        Try
            '---------------------------------------------------------------
            '   対象カラムが表示されていなかったら何もしない
            '---------------------------------------------------------------
            If PI_Row < 0 Or spdMain.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMain.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub
            '---------------------------------------------------------------
            '   現在のカラムを保存
            '---------------------------------------------------------------
            If (m_curCol <> PI_Col) Or (m_curRow <> PI_Row) Then
                ' These fields must be set before SetEditor is called, because SetEditor reads
                ' m_curRow and m_curCol rather than taking parameters. The description is
                ' refreshed only when the cell actually changes.
                m_curCol = PI_Col : m_curRow = PI_Row
                '--------------------------------------------------------------
                '   説明文表示
                '--------------------------------------------------------------
                Call ShowSetumei(PI_Row, PI_Col)
            End If
            '---------------------------------------------------------------
            '   現在のコントロール(スプレッド)からエディタにデータコピー
            '---------------------------------------------------------------
            m_curEditor = Nothing
            ' The cell is made active and scrolled into view before its rectangle is measured
            ' below, so the editor lands on the cell's visible position.
            spdMain.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            '--------------------------------------------------------------
            '   コントロールの位置を合わせる
            '--------------------------------------------------------------
            '   エディターセット
            '--------------------------------------------------------------
            Call Me.SetEditor()
            ' SetEditor leaves this Nothing when the cell is not editable, is not the UnyoValHyoji
            ' column, or has a key whose Case is empty. In those cases no editor is shown and the
            ' Finally block gives focus to spdMain.
            If m_curEditor Is Nothing Then Exit Sub

            If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
                '   処理なし

            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcNumber Then
                ' CDec turns an empty cell (Nothing) into 0. Non-numeric text throws here, and the
                ' Catch below reports it.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Value)

            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then
                ' The date editor gets the display text with every "/" removed, so only the digits
                ' are loaded into it.
                m_curEditor.Text = Replace(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")

            Else
                m_curEditor.Text = spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is placed on the form using the cell's rectangle within spdMain.
            rect = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, PI_Row, PI_Col)

            ' The editor is inset 4 pixels from the top-left, and its width and height shrink by
            ' 4, so its right and bottom edges meet the cell's. For a cell at (100, 50) sized
            ' 80×20, the editor sits at (104, 54), sized 76×16, and its right edge is at 180.
            m_curEditor.Top = rect.Top + 4
            m_curEditor.Left = rect.Left + 4
            m_curEditor.Width = rect.Width - 4
            m_curEditor.Height = rect.Height - 4

            If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
                '   処理なし
            End If
            ' The editor is brought to the front so it draws above the grid, then shown and
            ' focused.
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
            '--------------------------------------------------------------
            '   終了処理
            '--------------------------------------------------------------
        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sData As StackFrame = sTrace.GetFrame(0)
            ' Frame 0 of a StackTrace created here is this method itself, so the message gives the
            ' exception text, then the declaring type and the method name.
            wkErrmsg1 = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sData.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sData.GetMethod().Name
        Finally
            If wkErrmsg1 <> "" Then MessageBox.Show(wkErrmsg1, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Focus goes to the editor when one is open, otherwise back to the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMain
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------
    '処理概要：エディタのリサイズ設定
    '引　　数：なし
    '----------------------------------------------------------------------
    Private Sub ResizeEditor()
        '-------------------------------------------------------------------
        '   処理開始
        '-------------------------------------------------------------------
        Dim rect As Rectangle

        ' ResizeEditor uses the saved row and column, not the active cell, and has no Try, so
        ' exceptions from here reach its caller.
        rect = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, m_curRow, m_curCol)

        ' A rectangle whose left or top is not positive is treated as off-screen, so the editor is
        ' committed and hidden instead of being moved.
        If rect.Left <= 0 Or rect.Top <= 0 Then
            Call Me.HideEditor()
            Exit Sub
        End If
        ' With no editor open, ShowEditor rebuilds one for the saved cell, and that also sets its
        ' position.
        If m_curEditor Is Nothing Then
            Call Me.ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' Uses the same 4-pixel inset as ShowEditor, so a resized editor lines up the same way as
        ' a freshly shown one.
        m_curEditor.Top = rect.Top + 4
        m_curEditor.Left = rect.Left + 4
        m_curEditor.Width = rect.Width - 4
        m_curEditor.Height = rect.Height - 4

    End Sub

    '----------------------------------------------------------------------
    '処理概要：セルよりコントロールを選択しコントロール設定
    '引　　数：無し
    '----------------------------------------------------------------------
    Private Sub SetEditor()

        Dim wkName As String

        ' Cleared first, so any path that matches no editor leaves it Nothing for the callers.
        m_curEditor = Nothing

        ' Only the UnyoValHyoji column of an editable row gets an editor, and the key in that
        ' row's UnyoKey column decides which one.
        If SpdComm.GetCellState_Editable(spdMain.ActiveSheet, m_curRow, m_curCol) = True AndAlso m_curCol = enmCol.UnyoValHyoji Then
            '１カラム目を抽出する
            wkName = spdMain.ActiveSheet.Cells(m_curRow, enmCol.UnyoKey).Text
            Select Case wkName
                '----------------------------------------------------------
                '開始年月日
                Case "KAISI_YMD"
                    ' Every date key shares the single txtItiranDate control, so no per-key
                    ' settings are applied to it.
                    m_curEditor = Me.txtItiranDate          '2019/09/19
                '----------------------------------------------------------
                '在庫管理開始年月日
                Case "ZAIKO_KAISI_YMD"
                    m_curEditor = Me.txtItiranDate          '2019/09/19
                '----------------------------------------------------------
                '決算月日
                Case "KESSAN_MD"
                    ' txtItiranStr is shared by several keys, so each Case resets MaxLength,
                    ' Format, ImeMode, AllowSpace and side buttons. Otherwise the settings of the
                    ' previously edited key would carry over. Here input is limited to four
                    ' characters under format "9", with the IME disabled and no spaces allowed.
                    Me.txtItiranStr.MaxLength = 4
                    Me.txtItiranStr.Format = "9"
                    Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Disable
                    Me.txtItiranStr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                    Me.txtItiranStr.SideButtons.Clear()
                    m_curEditor = Me.txtItiranStr

                '----------------------------------------------------------
                '納品書操作可能範囲最小年月日
                Case "INP_MIN_YMD"
                    m_curEditor = Me.txtItiranDate          '2019/09/19
                '----------------------------------------------------------
                '納品書操作可能範囲最大年月日
                Case "INP_MAX_YMD"
                    m_curEditor = Me.txtItiranDate          '2019/09/19
                '----------------------------------------------------------
                '受領書操作可能範囲最小年月日
                Case "INP_MIN_YMD_JYUHTU"
                    m_curEditor = Me.txtItiranDate          '2019/09/19
                '----------------------------------------------------------
                '受領書操作可能範囲最大年月日
                Case "INP_MAX_YMD_JYUHTU"
                    m_curEditor = Me.txtItiranDate          '2019/09/19
                '----------------------------------------------------------
                '棚卸基準行数
                Case "TAX_LAST_LINE_NO"
                    ' Only the range is set for this key. Alignment and alternate texts on the
                    ' shared txtItiranNum stay as an earlier Case left them.
                    Me.txtItiranNum.orgMaxValue = 256       '16->256(2021/11)
                    Me.txtItiranNum.orgMinValue = 1         '2021/11/29 4->1
                    m_curEditor = Me.txtItiranNum
                '----------------------------------------------------------
                'ダミー画面のテキストボックス2019/11/07
                Case "DLT_LOG_YMD"
                ' These keys, together with DLT_LOG_YMD, have empty Cases. m_curEditor stays
                ' Nothing, so ShowEditor opens no editor and the value cannot be edited here.
                Case "DLT_SETL_YMD"
                Case "SEIQ_SIM_YMD"
                Case "SHA_SIM_YMD"
                '----------------------------------------------------------
                '特殊処理区分・商品区分・企画・帯区分他
                Case "TOKSK_KBN1", _
                     "TOKSK_KBN2", _
                     "TOKSK_KBN3", _
                     "TOKSK_KBN4", _
                     "TOKSK_KBN5", _
                     "SIRSK_KBN1", _
                     "SIRSK_KBN2", _
                     "SIRSK_KBN3", _
                     "SIRSK_KBN4", _
                     "SIRSK_KBN5", _
                     "HIN_KBN1", _
                     "HIN_KBN2", _
                     "HIN_KBN3", _
                     "HIN_KBN4", _
                     "HIN_KBN5", _
                     "KIKAKU_TITLE", _
                     "HIN_BNR1", _
                     "HIN_BNR2", _
                     "HIN_BNR3"
                    '最大10文字　全角可能
                    Me.txtItiranStr.MaxLength = 10
                    ' Format is cleared so no character-type limit is carried over from KESSAN_MD.
                    ' The Hiragana IME and allowed spaces permit full-width text.
                    Me.txtItiranStr.Format = ""
                    Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
                    Me.txtItiranStr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                    Me.txtItiranStr.SideButtons.Clear()
                    m_curEditor = Me.txtItiranStr

                '----------------------------------------------------------
                '品物画像ディレクトリ欄
                Case "HIN_GAZO_DIR"
                    '最大512文字
                    Me.txtItiranStr.MaxLength = 512
                    Me.txtItiranStr.Format = ""
                    ' Same shared control as above, but with the IME off and a 512-character
                    ' limit.
                    Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Off
                    Me.txtItiranStr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                    Me.txtItiranStr.SideButtons.Clear()
                    m_curEditor = Me.txtItiranStr
                '----------------------------------------------------------
                '得意先品単価取得優先順位区分
                Case "TOKHIN_TANKA_KBN", _
                     "SIRHIN_TANKA_KBN"
                    ' The combo's item list is rebuilt for this key and row each time before the
                    ' combo is used.
                    Call SetItiranCboList(wkName, m_curRow)
                    m_curEditor = Me.cboItiranCombo

                '----------------------------------------------------------
                '整備品コード
                Case "SEIBI_HIN_CD"
                    ' txtItiranMstCd is pointed at the Hin master. CellUpdateFromEditor later
                    ' checks the entered code against that master before saving it.
                    Me.txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                    Me.txtItiranMstCd.orgInvalidCdClear = False
                    Me.txtItiranMstCd.orgNeedZaikoYou = False
                    m_curEditor = Me.txtItiranMstCd
                '----------------------------------------------------------
                '社内整備1,2,3タイトル
                Case "SYANAI_SEIBI1_TITLE", _
                     "SYANAI_SEIBI2_TITLE", _
                     "SYANAI_SEIBI3_TITLE"
                    '最大20文字　全角可能
                    Me.txtItiranStr.MaxLength = 20
                    Me.txtItiranStr.Format = ""
                    Me.txtItiranStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
                    Me.txtItiranStr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                    Me.txtItiranStr.SideButtons.Clear()
                    m_curEditor = Me.txtItiranStr

                '----------------------------------------------------------
                'マスター検索条件
                Case "MST_SEARCH_TOP", _
                     "DEN_SEARCH_TOP"
                    ' For these keys the range is 0 to 9999999, so at most 7 digits are allowed.
                    Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                    Me.txtItiranNum.orgMinValue = 0                         'NEW 2019/09/11
                    Me.txtItiranNum.orgMaxValue = 9999999                   'max16 -> 7桁

                    Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
                    Me.txtItiranNum.SideButtons.Clear()
                    m_curEditor = Me.txtItiranNum

                    ' All four alternate texts are set to "0", so a null or zero value is
                    ' displayed as 0 rather than blank.
                    Me.txtItiranNum.AlternateText.DisplayNull.Text = "0"     '2019/11/06 この場合の操作名利がない
                    Me.txtItiranNum.AlternateText.DisplayZero.Text = "0"
                    Me.txtItiranNum.AlternateText.Null.Text = "0"
                    Me.txtItiranNum.AlternateText.Zero.Text = "0"

                '----------------------------------------------------------
                'FB入金手数料
                Case "FB_NYUKIN_TESURYO_MIN", _
                     "FB_NYUKIN_TESURYO_MAX"
                    Me.txtItiranNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                    ' Unlike the other numeric keys, this one sets MinValue and MaxValue directly,
                    ' giving a range of 1 to 99999999999.
                    Me.txtItiranNum.MinValue = 1
                    Me.txtItiranNum.MaxValue = 99999999999D
                    Me.txtItiranNum.ImeMode = System.Windows.Forms.ImeMode.Disable
                    Me.txtItiranNum.SideButtons.Clear()
                    m_curEditor = Me.txtItiranNum

                    Me.txtItiranNum.AlternateText.DisplayNull.Text = "0"
                    Me.txtItiranNum.AlternateText.DisplayZero.Text = "0"
                    Me.txtItiranNum.AlternateText.Null.Text = "0"
                    Me.txtItiranNum.AlternateText.Zero.Text = "0"

                ' Any key not listed above falls through to the combo, so a new key is edited by
                ' combo unless a Case is added for it.
                Case Else
                    '----------------------------------------------------------
                    'その以外の場合初期はcombo
                    Call SetItiranCboList(wkName, m_curRow)
                    m_curEditor = Me.cboItiranCombo
            End Select

        End If
    End Sub

    '----------------------------------------------------------------------
    '処理概要：エディタを隠し状態にする
    '引　　数：PI_SpdFocus       （boolean/IN）:スプレッドにフォーカスを戻す
    '----------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        '-------------------------------------------------------------------
        '   処理開始
        '-------------------------------------------------------------------
        Dim wkErrmsg As String

        wkErrmsg = ""
        Try
            ' Does nothing when no editor is open, so calling it twice is harmless.
            If m_curEditor Is Nothing Then Exit Sub

            '---------------------------------------------------------------
            '   現在のコントロールからスプレッドにデータコピー
            '---------------------------------------------------------------
            Call CellUpdateFromEditor()
            ' The value is committed first, then focus is moved to the grid before the editor is
            ' hidden, so the hidden control does not keep focus.
            Me.ActiveControl = Me.spdMain
            m_curEditor.Hide()

            If PI_SpdFocus = True Then
                Me.ActiveControl = Me.spdMain
            End If

            ' Clearing this marks that no editor is open. ResizeEditor and a second HideEditor
            ' both depend on that.
            m_curEditor = Nothing
            '--------------------------------------------------------------
            '   終了処理
            '--------------------------------------------------------------
        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sData As StackFrame = sTrace.GetFrame(0)
            wkErrmsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sData.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sData.GetMethod().Name

        Finally
            If wkErrmsg <> "" Then MessageBox.Show(wkErrmsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    '----------------------------------------------------------------------
    '処理概要：現在のコントロールからスプレッドにデータコピー
    '引　　数：無し
    '----------------------------------------------------------------------
    Private Sub CellUpdateFromEditor()
        '-------------------------------------------------------------------
        '   処理開始
        '-------------------------------------------------------------------
        Dim wkErrmsg As String
        Dim mySheet As FarPoint.Win.Spread.SheetView
        wkErrmsg = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' Focus is moved to txtDummy and then back to the editor, so the editor loses and
            ' regains focus before its value is read.
            Me.ActiveControl = Me.txtDummy

            Me.ActiveControl = m_curEditor      '元々
            '---------------------------------------------------------------
            '   エディター情報をコピー
            '---------------------------------------------------------------
            mySheet = spdMain.ActiveSheet
            ' Each editor type writes two cells: UnyoValHyoji holds the text shown to the user,
            ' and UnyoValNew holds the value to be saved.
            If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
                '   値をコピー
                Dim combo As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = Trim(m_curEditor.Text)
                ' The combo stores its selected item's Tag as the new value. With no item
                ' selected, SelectedItem is Nothing, and the exception is reported by the Catch.
                mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = CStr(combo.SelectedItem.Tag)
            ElseIf TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcDateTime Then

                ' The date's display cell is run through Com06_DayFmt, while UnyoValNew keeps the
                ' trimmed digits as typed.
                mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = Trim(m_curEditor.Text)

            ElseIf TypeOf (m_curEditor) Is Ctl_GcColorNum Then
                ' Value.Value is read from the nullable value, so an empty number throws here and
                ' is reported by the Catch.
                mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = CStr(CType(m_curEditor, Ctl_GcColorNum).Value.Value)
                mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = CStr(CType(m_curEditor, Ctl_GcColorNum).Value.Value)
            ElseIf TypeOf (m_curEditor) Is Ctl_GcCdBox Then
                '2019/11/01　品物コードマスターチェックとタグ保存
                Dim wkColumn0 As String
                wkColumn0 = mySheet.Cells(m_curRow, enmCol.UnyoKey).Text

                ' Only SEIBI_HIN_CD is checked against the item master; other code-box keys are
                ' copied as typed.
                If wkColumn0 = "SEIBI_HIN_CD" Then
                    '整備品コード
                    Dim wkSeibiCode As String

                    Dim wkSeibiChk As Boolean
                    Dim wkHinOut As New FK02.gtypSearchCondHin

                    wkSeibiCode = Trim(m_curEditor.Text)
                    wkSeibiChk = False
                    ' wkSeibiChk is passed as False, and the search result goes into wkHinOut,
                    ' which is not read afterwards; only the return code is used.
                    Dim retCode As Integer = FK02.FK02_Search_Hin(wkSeibiCode, wkSeibiChk, wkHinOut, FK02.FK02Siyokbn.SiyoOn)
                    ' A return code of 0 keeps the code in both cells. Any other code clears both,
                    ' so an unknown code saves as empty.
                    If retCode = 0 Then
                        mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = Trim(m_curEditor.Text)
                        mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = Trim(m_curEditor.Text)
                    Else
                        mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = ""
                        mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = ""
                    End If
                Else                '----2020/02/02 ADD
                    mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = Trim(m_curEditor.Text)
                    mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = Trim(m_curEditor.Text)
                End If
            Else
                mySheet.Cells(m_curRow, enmCol.UnyoValHyoji).Text = Trim(m_curEditor.Text)
                mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text = Trim(m_curEditor.Text)
            End If

            ' UnyoVal holds the original value. When the new text differs from it, the row header
            ' is coloured to mark a change. The comparison is plain text, so "1" and "01" count as
            ' different.
            If mySheet.Cells(m_curRow, enmCol.UnyoVal).Text <> mySheet.Cells(m_curRow, enmCol.UnyoValNew).Text Then
                ' The colour is only set here and never reset, so a row edited back to its
                ' original value keeps the mark.
                mySheet.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
            End If
            mySheet = Nothing
            '--------------------------------------------------------------
            '   終了処理
            '--------------------------------------------------------------
        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sData As StackFrame = sTrace.GetFrame(0)
            wkErrmsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf + sData.GetMethod().ReflectedType.ToString + ControlChars.CrLf + sData.GetMethod().Name

        Finally
            ' Errors are shown as a warning, and HideEditor still goes on to hide the editor
            ' afterwards.
            If wkErrmsg <> "" Then MessageBox.Show(wkErrmsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    '------------------------------------------------
    '　申請一覧関連 所属体操　END
    '------------------------------------------------
End Class

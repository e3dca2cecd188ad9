' Fills and drives the editor controls that work over the grid spdMain: txtItiranMstCd,
' txtItiranNum, txtItiranStr, txtItiranDate and the combo cboItiranCombo. SetItiranCboList loads
' the combo's choices for one setting key. FncItiranKeyDown moves editing between cells on Enter,
' arrow keys, Home and End, always calling HideEditor before ShowEditor at the new row and column,
' and it reads the current position from m_curRow and m_curCol. ProcessDialogKey sends Tab from
' these editors to the control after spdMain. FncShowItiran locks the form and starts
' bgWorkerHyoji, whose DoWork handler loads the settings through GetUnyoInfo on a worker thread.
Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

    '参照貼付時に再度先に進まないようにする

    '***********************************************************************************************
    '* Method      : 一覧コンボのリスト更新処理（SPREAD行コンボ用）
    '* Arguments   : PI_UnyoKey コンボリスト用運用キー
    '* Return      : なし
    '* Caption     : 一覧コンボリスト設定を行います
    '***********************************************************************************************
    Private Sub SetItiranCboList(ByVal PI_UnyoKey As String, ByVal PI_Row As Integer)
        ' Stays empty unless the Catch block fills it; Finally shows a message only when it is
        ' non-empty, so an empty string means success.
        Dim strMsg As String = ""
        Dim intCnt As Integer
        ' Points at one of the form's prepared lists, not a copy; a key that matches no Case
        ' leaves it Nothing, and the combo then stays empty after the Clear below.
        Dim ltypOutVal As List(Of MstDef.gtypValList) = Nothing

        ' The list is cleared first so that entries left from the previous row's key are never
        ' mixed with the new key's entries.
        Try

            'コンボリストの初期化
            cboItiranCombo.Items.Clear()

            '-----運用キーによりコンボのリストアイテムを設定する-----

            Select Case PI_UnyoKey
                'SetDataGridviewUnyo関数で設定した列タイトル毎に下記列挙されます。
                '項目を追加する場合、運用キー、及び下記に項目を追加していただくようよろしくお願いします。

                Case "ZEI_SANSYUTU"         '税額計算について
                    ltypOutVal = m_listZeiSansyutu

                Case "KAZEI_URI_CD"         '課税売上のコード設定について
                    ltypOutVal = m_listKazeiUriCd

                Case "KAZEI_SIR_CD"         '課税仕入のコード設定について
                    ltypOutVal = m_listKazeiSirCd

                Case "HIKAZEI_URI_CD"       '非課税売上のコード設定について
                    ltypOutVal = m_listHikazeiUriCd

                Case "HIKAZEI_SIR_CD"       '非課税仕入のコード設定について
                    ltypOutVal = m_listHikazeiSirCd

                Case "INP_TAN_KBN"          '入力時の単位区分の初期表示について
                    ltypOutVal = m_listInpTanKbn

                Case "TOKHIN_TANKA_KBN"     '特注品単価区分の初期表示について
                    ltypOutVal = m_listTokhinTankaKbn

                Case "SIRHIN_TANKA_KBN"     '仕入品単価区分の初期表示について
                    ltypOutVal = m_listSirhinTankaKbn

                Case "TANA_HOU"             '棚卸方法について
                    ltypOutVal = m_listTanaHou

                Case "GENKA_HOU"            '延原価計算の方法について
                    ltypOutVal = m_listGenkaHou

                Case "ZAIKO_KJN"            '在庫管理区分について
                    ltypOutVal = m_listZaikoKjn

                Case "KNSK_INIT_JIGYOU"     '検索条件（事業）の初期表示について
                    ltypOutVal = m_listKnskInitJigyou

                Case "KNSK_INIT_URI_HIN"    '検索条件（売上品）の初期表示について
                    ltypOutVal = m_listKnskInitUriHin

                Case "KNSK_INIT_SIR_HIN"    '検索条件（仕入品）の初期表示について
                    ltypOutVal = m_listKnskInitSirHin

                Case "DENPYO_KENSAKU_INIT_ON"  '伝票入力検索サブ画面について
                    ' Many yes/no style keys from here on share m_listSuruSinai, so a change to
                    ' that list affects every one of them.
                    ltypOutVal = m_listSuruSinai

                Case "TANKA_SYOSU_DISP"     '単価の表示桁について
                    ' The three display-digit keys (unit price, quantity, weight) all use the same
                    ' m_listSyosuKeta choices.
                    ltypOutVal = m_listSyosuKeta

                Case "SUR_SYOSU_DISP"       '数量の表示桁について
                    ltypOutVal = m_listSyosuKeta

                Case "JUR_SYOSU_DISP"       '重量の表示桁について
                    ltypOutVal = m_listSyosuKeta

                Case "SIME_DOUJI_KAKUTEI"
                    ltypOutVal = m_listSuruSinai                'ＡＰ締め処理時に他の機能での更新を禁止する処理について

                Case "USE_RELAY_SOUKO_HENKO"
                    ltypOutVal = m_listSuruSinai                'ＡＰ中継倉庫変動処理を使用しているか

                Case "USE_NYUKN_KESI"
                    ltypOutVal = m_listSuruSinai                'ＡＰ入金消し込み処理を使用しているか

                Case "USE_SHA_KESI"
                    ltypOutVal = m_listSuruSinai                'ＡＰ支払消し込み処理を使用しているか

                Case "SEIQKYOKA_KBN"
                    ltypOutVal = m_listSuruSinai                '請求作成の許可／禁止の設定状況について

                Case "SIHAKYOKA_KBN"
                    ltypOutVal = m_listSuruSinai                '支払作成の許可／禁止の設定状況について

                Case "KNSK_SIYO_HAJIMARU"
                    ltypOutVal = m_listSuruSinai                '検収使用への初期表示について

                Case "KENSYU_DIRECT_URI"
                    ltypOutVal = m_listSuruSinai                '検収時の売上自動作成について

                Case "USE_GENKA_TO_TANKA"
                    ltypOutVal = m_listSuruSinai                '売上単価と仕入単価１００年の原価単価を連動して更新について

                Case "SIR_HISSU_HTUNO"
                    ltypOutVal = m_listSuruSinai                '生産登録時の仕入発注の入力必須更新について

                Case "USE_ZEIDENPYU"
                    ltypOutVal = m_listSuruSinai                '税伝票明細の使用設定状況について

                Case "URI_AUTO_SYUKKAKBN"
                    ltypOutVal = m_listSuruSinai                '売上時自動入出庫設定状況

                Case "SIR_AUTO_SYUKKAKBN"
                    ltypOutVal = m_listSuruSinai                '仕入時自動入出庫設定状況

                Case "JYU_USE_MITGENKA"
                    ltypOutVal = m_listSuruSinai                '受注確定登録で未原価使用設定状況

                Case "KENSYU_SEIBI_SUMI_SUR"
                    ltypOutVal = m_listSuruSinai                '検収数の制御区分

                Case "KENSYU_INIT_KENSYU_YMD_BLANK"
                    ltypOutVal = m_listSuruSinai                '検収日付の初期表示空白状況

                Case "HYOJI_SETTEI_TANTO"   '表示設定（伝票に表示する担当者）
                    ltypOutVal = m_listSuruSinai

                Case "SYUKKA_URI_YMD"       '出荷伝票売上日付初期値
                    ltypOutVal = m_listSyukkaUriYmd

                ' One Case covers three check keys, which share the m_listCheck3Type choices.
                Case "CHECK_GENKAWARE", "CHECK_ZAIKO", "CHECK_YOSINGAKU"
                    ltypOutVal = m_listCheck3Type

                Case "HIWARI_TNK_HSU_HOU"
                    ltypOutVal = m_listHiwariTnkHasuHou '在庫情報作成時の按分端数処理方法
                Case "HOSYO_TOUROKUSAKI"
                    ltypOutVal = m_listHosyoTourokusaki 'Ｑ／Ａ登録先範囲
                Case "HOSYO_SEQ_KBN_INI"
                    ltypOutVal = m_listHosyoSeqKbnIni   'Ｑ／Ａ順番連番の初期範囲
                Case "FB_NYUKIN_FORMAT"
                    ltypOutVal = m_listFbNyukinFormat   'ファームバンク入金支払いフォーマット
                Case "FB_NYUKIN_SEARCH_SEQSK"
                    ltypOutVal = m_listFbNyukinSearch   'ファームバンク入金支払い検索方法
                Case "FB_NYUKIN_TESURYO_AUTO"
                    ltypOutVal = m_listSuruSinai        'FB入金支払設定時の自動取込を使用するか。

            End Select


            'アイテムをコンボリストに設定
            If ltypOutVal IsNot Nothing Then
                ' Each entry shows its nm text, left-aligned, and keeps its value in the item's
                ' Tag. An item's index in the combo therefore equals its index in ltypOutVal; for
                ' example the third list entry becomes Items(2) with Tag = ltypOutVal(2).value.
                For intCnt = 0 To ltypOutVal.Count - 1

                    'コンボリストに追加
                    cboItiranCombo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(ltypOutVal.Item(intCnt).nm, "", ContentAlignment.MiddleLeft, False, True)))

                    'コンボに設定したリストの数と添え字を合わせて取引先コードを設定する。
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = ltypOutVal.Item(intCnt).value

                Next
            End If

            'コンボリストのコントロール名を渡し、添え字を取得して返します。
            FK04_GetComboSelectIndex(cboItiranCombo, spdMain.ActiveSheet.Cells(PI_Row, enmCol.UnyoValNew).Text, True, 0, 0)

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message holds the exception text,
            ' then the declaring type and the method name. The error is shown rather than
            ' rethrown, so the caller carries on.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString _
                        & vbCrLf & frame.GetMethod().Name
        Finally
            ' The message box appears only for a caught exception, because strMsg is set nowhere
            ' else.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '一覧コンボKeyDown
    Private Sub txtJigyouCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranMstCd.KeyDown, _
                                                                                                             txtItiranNum.KeyDown, _
                                                                                                              txtItiranStr.KeyDown, _
                                                                                                         cboItiranCombo.KeyDown, _
                                                                                                            txtItiranDate.KeyDown

        ' All five editors share one key handler, so any navigation change applies to each editor
        ' type alike.
        FncItiranKeyDown(sender, e)

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' The test uses the first nine characters of the active control's name, so any control
        ' whose name begins with txtItiran or cboItiran takes this branch.
        If (Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran") Then
            If keyData = Keys.Tab Then
                ' Tab leaves the editor and moves focus forward from spdMain, counting only
                ' tab-stop controls, searching nested containers and wrapping at the end.
                ' Returning True consumes the key so the default Tab handling does not run as
                ' well.
                Me.SelectNextControl(spdMain, True, True, True, True)
                Return True
            Else
                ' Keys other than Tab in these editors, and every key in other controls, get the
                ' base form's dialog-key handling.
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    '***********************************************************************************************
    '* Method      : 一覧キー制御
    '* Arguments   :
    '*   PI_objSender : 発生したオブジェクト
    '*   PI_KeyEvent  : キーイベント
    '* Return      : なし
    '* Caption     : 次の項目へ移動する
    '***********************************************************************************************
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        ' Same pattern as above: filled only in Catch and shown in Finally.
        Dim strMsg As String = ""
        Dim intNextRow As Integer
        Dim intNextCol As Integer
        Dim intCol As Integer

        Try
            ' While the active control's drop-down is open, the method leaves at once, so Enter
            ' and the arrow keys act on the open list instead of moving between cells.
            If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Each case acts only when no Ctrl, Alt or Shift is held; modified keys are
                    ' left unhandled and go to the control.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' e.Handled is set before the move so that the editor does not also act on
                        ' the key itself.
                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        ' 現在のセル上で「Enter」にてカーソルを左から右へ移動する
                        Call SubSearchNextCell(Me.spdMain.ActiveSheet, m_curRow, m_curCol, intNextRow, intNextCol)

                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the first row there is nowhere to go, so Handled stays False and the
                        ' key passes on.
                        If m_curRow = (0) Then Exit Try
                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        ' The loop counts how many rows up to go, skipping hidden rows. Example:
                        ' m_curRow = 3, row 2 hidden, row 1 visible gives offset 2 and target row
                        ' 1. If every row above is hidden, the loop stops at offset m_curRow, so
                        ' row 0 is chosen even when it is hidden.
                        For intNextRow = 1 To m_curRow + 1
                            ' 表示されるまでカーソルを上に移動する
                            If m_curRow = intNextRow Then Exit For
                            If spdMain.ActiveSheet.Rows(m_curRow - intNextRow).Visible = True Then Exit For
                        Next

                        intNextRow = m_curRow - intNextRow
                        intNextCol = m_curCol

                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the last row the key is not handled, so the control receives it.
                        If m_curRow = (Me.spdMain.ActiveSheet.RowCount - 1) Then Exit Try
                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        ' The loop counts the offset down to the next visible row, but stops at
                        ' the last row whether or not it is visible. Example: m_curRow = 2 with 6
                        ' rows and rows 3 and 4 hidden stops at offset 3 and gives target row 5.
                        For intNextRow = 1 To Me.spdMain.ActiveSheet.Rows.Count - 1
                            ' 表示されるまでカーソルを下に移動する
                            If Me.spdMain.ActiveSheet.Rows.Count - 1 = m_curRow + intNextRow Then Exit For
                            If Me.spdMain.ActiveSheet.Rows(m_curRow + intNextRow).Visible = True Then Exit For
                        Next

                        intNextRow = m_curRow + intNextRow
                        intNextCol = m_curCol

                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = (0) Then Exit Try

                        ' With a text or number editor, Left moves to another cell only when the
                        ' caret is at position 0 with nothing selected; otherwise the key moves
                        ' the caret inside the editor. The combo and date editors have no such
                        ' check here.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtWk As GrapeCity.Win.Editors.GcTextBox = sender
                            If txtWk.SelectionStart <> 0 Or txtWk.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numWk As GrapeCity.Win.Editors.GcNumber = sender
                            If numWk.SelectionStart <> 0 Or numWk.SelectionLength <> 0 Then Exit Try
                        End If

                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        ' 表示される列まで移動する
                        intNextRow = m_curRow
                        ' The column starts at the current one, so if no visible column lies to
                        ' the left the editor is shown again on the same cell.
                        intNextCol = m_curCol

                        ' The search runs leftward from the column before the current one and
                        ' takes the first visible column.
                        For intCol = m_curCol - 1 To 0 Step -1
                            If Me.spdMain.ActiveSheet.Columns(intCol).Visible = True Then
                                intNextCol = intCol
                                Exit For
                            End If
                        Next
                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Nothing happens in the rightmost column, so the key stays with the
                        ' control.
                        If m_curCol = (Me.spdMain.ActiveSheet.ColumnCount - 1) Then Exit Try

                        ' Right leaves the cell only when the caret is after the last character
                        ' with nothing selected; for example with text "abc" the caret must be at
                        ' 3.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtWk As GrapeCity.Win.Editors.GcTextBox = sender
                            If txtWk.SelectionStart <> txtWk.Text.Length Or txtWk.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numWk As GrapeCity.Win.Editors.GcNumber = sender
                            If numWk.SelectionStart <> numWk.Text.Length Or numWk.SelectionLength <> 0 Then Exit Try
                        End If

                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        ' 表示される列まで移動する
                        intNextRow = m_curRow
                        intNextCol = m_curCol

                        ' The search runs rightward and takes the first visible column; if none is
                        ' found the same cell is edited again.
                        For intCol = m_curCol + 1 To Me.spdMain.ActiveSheet.Columns.Count - 1
                            If Me.spdMain.ActiveSheet.Columns(intCol).Visible = True Then
                                intNextCol = intCol
                                Exit For
                            End If
                        Next

                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = (0) Then Exit Try

                        ' Home checks the caret of the date editor as well as the text and number
                        ' editors. It leaves the cell only when the caret is already at the start.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtWk As GrapeCity.Win.Editors.GcTextBox = sender
                            If txtWk.SelectionStart <> 0 Or txtWk.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDateTime Then
                            Dim dateWk As GrapeCity.Win.Editors.GcDateTime = sender
                            If dateWk.SelectionStart <> 0 Or dateWk.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numWk As GrapeCity.Win.Editors.GcNumber = sender
                            If numWk.SelectionStart <> 0 Or numWk.SelectionLength <> 0 Then Exit Try
                        End If

                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        ' 行の最初の列までカーソルを移動する
                        intNextRow = m_curRow
                        ' Home goes straight to column 0 without checking whether that column is
                        ' visible.
                        intNextCol = 0

                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The guard uses the sheet's last column index, while the target below is
                        ' the fixed column index 6.
                        If m_curCol = (Me.spdMain.ActiveSheet.ColumnCount - 1) Then Exit Try

                        ' End leaves the cell only when the caret is already at the end of the
                        ' text with nothing selected.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txtWk As GrapeCity.Win.Editors.GcTextBox = sender
                            If txtWk.SelectionStart <> txtWk.Text.Length Or txtWk.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim numWk As GrapeCity.Win.Editors.GcNumber = sender
                            If numWk.SelectionStart <> numWk.Text.Length Or numWk.SelectionLength <> 0 Then Exit Try
                        End If

                        e.Handled = True
                        'テキストBOX非表示
                        HideEditor(True)

                        intNextRow = m_curRow
                        ' End always moves to column index 6 of the current row.
                        intNextCol = 6

                        'テキストBOX表示
                        ShowEditor(intNextRow, intNextCol)

                    End If
            End Select

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString _
                        & vbCrLf & frame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns True only when a case moved between cells, so the caller can tell whether the
        ' key was used.
        Return e.Handled

    End Function

    '---------------------------------------------------------------------------
    '   機能：一覧画面表示
    '   備考：初期設定時に行う
    '       ：
    '---------------------------------------------------------------------------
    Private Function FncShowItiran() As Integer
        Dim strMsg As String = ""
        ' -255 is returned if starting the load fails; 0 means the background load was started.
        Dim intRet As Integer = -255

        Try
            ' The form is disabled and shows a wait cursor and a progress animation so no input
            ' reaches it while the worker is loading.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
            'SQLは別スレッドで行う
            Me.bgWorkerHyoji.RunWorkerAsync()

            ' Success means the worker has been started, not that loading is done; the result
            ' arrives later from the worker.
            intRet = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString _
                            & vbCrLf & frame.GetMethod().Name
            ' If the worker could not be started, the lock is undone here, because no worker run
            ' will follow.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After an error the screen switches to the InitErr mode after the message is
                ' shown.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return intRet

    End Function

    '***********************************************************************************************
    '* Method      : 一覧表示用スレッド
    '* Arguments   :
    '*   e            : イベントソースデータ
    '* Return      : なし
    '* Caption     : 一覧表示用スレッド
    '***********************************************************************************************
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, _
                    ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strMsg As String = ""

        Try
            ' The result starts as -255 and becomes 0 only after GetUnyoInfo succeeds, so the
            ' BackgroundWorker's completion handler can tell success from failure through
            ' e.Result.
            e.Result = -255
            '運用SQL用共通関数(参照）
            If GetUnyoInfo(strMsg, False) < 0 Then
                Exit Try
            End If
            '会計ソフト連動フラグ初期化
            m_chkKaikeiSoft = False
            e.Result = 0

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod().ReflectedType.ToString _
                            & vbCrLf & frame.GetMethod().Name
        Finally
            ' This also catches any text left in strMsg by the GetUnyoInfo call above, not only
            ' exception text.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '************************************************************************************************
    '* Name       : bgWorkerHyoji_ProgressChanged
    '* Content    : プログレスメッセージを受信し、表示する
    '************************************************************************************************
    Private Sub bgWorkerHyoji_ProgressChanged(sender As System.Object, _
                                             e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub


End Class

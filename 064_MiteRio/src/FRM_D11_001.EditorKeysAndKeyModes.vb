' Code-behind for a sales entry form, split into a partial class, covering four jobs: keyboard
' navigation in the detail grid, context help text, and the first sub-mode screens for a new,
' edited or deleted slip. The grid key handler moves between cells with SearchNextCell, calling
' HideEditor, SetActiveCell and ShowEditor in that order, and tracks the current cell in m_curRow
' and m_curCol. ShowSetumei fills lblSetumei from either a control name or a grid field index.
' SubModeAdd_1 and SubModeEdit_1 reset the shared header state (m_Target, m_Toksk, m_Seqsk,
' m_GenbaRec, m_SimeYmdChkArgs) before SubChangeMode switches the mode. Errors in these methods
' become a message built in a Catch block and shown in Finally.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '画面プログラム==================================================================================
    '   売上を入力するための画面
    '================================================================================================


#Region "変数定義"

#Region "定数"

#End Region

#Region "画面レイアウト設定用変数"

#End Region

#Region "フォーカス位置管理"

#End Region

#Region "モード"

#End Region

#Region "対象情報         得意先コード、日付"
#End Region

#Region "得意先情報       得意先コード、請求先コードより取得"

#Region "得意先レイアウト"

#End Region

#End Region

#Region "現場情報       現場コードより取得"

#Region "現場レイアウト"

#End Region

#End Region

#Region "採番管理"
#End Region

#Region "加工日付パターン"
#End Region

#Region "請求締日算出用引数"


#End Region

#Region "回収区分"
#End Region

#End Region

#Region "コントロール"

#End Region

#Region "関数"

    ''' <summary>
    ''' 一覧表示用指定キー押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
#Region "一覧表示用指定キー押下時の処理"
    ''' <summary>
    ''' Handles a key press from a grid cell editor and returns e.Handled, so the caller can tell
    ''' whether the key was consumed here. Plain arrow keys and Enter move the editor to another
    ''' cell, and Ctrl+I, Ctrl+U and Ctrl+D run the row insert, move-up and move-down menu commands.
    ''' A move is only marked handled when SearchNextCell returns a cell other than the current one,
    ''' so a key with nowhere to go passes through unchanged.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Collects any error text; a non-empty value at the end is shown in the Finally block.
        Dim sMsg As String = ""

        ' If the sender's dropdown list is open, Exit Try skips all handling so arrow and Enter
        ' keys reach the list, and the function returns e.Handled as it arrived.
        Try

            'キー押下に応じた処理
            If GetCustomControlIsDroppedDown(sender) Then Exit Try
            Select Case e.KeyCode

                Case Keys.Enter

                    ' Navigation only reacts to the bare key; with Ctrl, Alt or Shift held the key
                    ' is left alone.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        Dim iNextRow As Integer
                        Dim iNextCol As Integer

                        'エディタ中のデータを反映
                        CellUpdateFromEditor(Nothing)

                        ' The editor's pending value is committed first so the move does not drop
                        ' the typed data. NextEditableNoSkip searches for the next editable cell
                        ' from (m_curRow, m_curCol) and writes the target into iNextRow and
                        ' iNextCol, which equal the current cell when none is found.
                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, iNextRow, iNextCol)

                        '見つかったら、移動する
                        If iNextRow = m_curRow AndAlso iNextCol = m_curCol Then
                            'Do nothing
                        Else
                            ' The old editor is hidden before the active cell changes, and the new
                            ' editor is shown only after SetActiveCell, so it opens on the cell
                            ' that is now active.
                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(iNextRow, iNextCol)
                            ShowEditor(iNextRow, iNextCol, True, True)
                        End If

                    End If

                Case Keys.Up

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' On the first row there is nothing above, so the key is not handled.
                        If m_curRow = 0 Then Exit Try

                        Dim iNextRow As Integer
                        Dim iNextCol As Integer

                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, iNextRow, iNextCol)

                        '見つかったら、移動する
                        If iNextRow = m_curRow AndAlso iNextCol = m_curCol Then
                            'Do nothing
                        Else
                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(iNextRow, iNextCol)
                            ShowEditor(iNextRow, iNextCol, True, False)
                        End If

                    End If

                Case Keys.Down

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' Likewise on the last row, RowCount - 1, Down is not handled.
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                        Dim iNextRow As Integer
                        Dim iNextCol As Integer

                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, iNextRow, iNextCol)

                        '見つかったら、移動する
                        If iNextRow = m_curRow AndAlso iNextCol = m_curCol Then
                            'Do nothing
                        Else
                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(iNextRow, iNextCol)
                            ShowEditor(iNextRow, iNextCol, True, False)
                        End If

                    End If
                    Exit Try

                Case Keys.Left

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' On column 0 Left is not handled and the editor keeps the key.
                        If m_curCol = 0 Then Exit Try

                        Dim iNextRow As Integer
                        Dim iNextCol As Integer

                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim gcTextBox As GrapeCity.Win.Editors.GcTextBox _
                                = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' And binds tighter than OrElse, so this reads ReadOnly OrElse (caret
                            ' at position 0 with no selection). Only then does Left leave the
                            ' cell; otherwise Exit Try lets Left move the caret inside the text.
                            ' Editors of other types skip this check and always move.
                            If gcTextBox.ReadOnly OrElse gcTextBox.SelectionStart = 0 And gcTextBox.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim gCNumber As GrapeCity.Win.Editors.GcNumber _
                                = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If gCNumber.ReadOnly OrElse gCNumber.SelectionStart = 0 And gCNumber.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, iNextRow, iNextCol)

                        '見つかったら、移動する
                        If iNextRow = m_curRow AndAlso iNextCol = m_curCol Then
                            'Do nothing
                        Else
                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(iNextRow, iNextCol)
                            ShowEditor(iNextRow, iNextCol, True, False)
                        End If

                    End If

                Case Keys.Right

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' The right edge is the last displayed column, ColCnt_Dsp - 1, not the
                        ' grid's full column count.
                        If m_curCol = (m_SpdInfo.ColCnt_Dsp - 1) Then Exit Try

                        Dim iNextRow As Integer
                        Dim iNextCol As Integer

                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim gcTextBox As GrapeCity.Win.Editors.GcTextBox _
                                = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' The mirror of the Left check: Right leaves the cell only when the
                            ' editor is read-only or the caret sits at Text.Length with no
                            ' selection. For example, with text "123" and the caret at 3, the key
                            ' moves to the next cell.
                            If gcTextBox.ReadOnly OrElse gcTextBox.SelectionStart = gcTextBox.Text.Length And gcTextBox.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim gCNumber As GrapeCity.Win.Editors.GcNumber _
                                = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If gCNumber.ReadOnly OrElse gCNumber.SelectionStart = gCNumber.Text.Length And gCNumber.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If

                        SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, iNextRow, iNextCol)

                        '見つかったら、移動する
                        If iNextRow = m_curRow AndAlso iNextCol = m_curCol Then
                            'Do nothing
                        Else
                            e.Handled = True
                            HideEditor(True)
                            spd1_Main.SetActiveCell(iNextRow, iNextCol)
                            ShowEditor(iNextRow, iNextCol, True, False)
                        End If

                    End If

                Case Keys.I
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True

                        ' ChangeMenuEnabled refreshes the menu item states for the current row; a
                        ' non-zero result stops here, with any message left in sMsg for the
                        ' Finally block.
                        If ChangeMenuEnabled(m_curRow, sMsg) <> 0 Then
                            Exit Try
                        End If
                        ' The command runs only if the refreshed menu item allows it, so the key
                        ' shortcut follows the same rules as the menu.
                        If mnuRowIns.Enabled Then
                            Call mnuRowIns_Click(mnuRowIns, Nothing)
                        End If
                    End If

                Case Keys.U
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True

                        If ChangeMenuEnabled(m_curRow, sMsg) <> 0 Then
                            Exit Try
                        End If
                        If mnuRowUp.Enabled Then
                            Call mnuRowUp_Click(mnuRowUp, Nothing)
                        End If
                    End If

                Case Keys.D
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True

                        If ChangeMenuEnabled(m_curRow, sMsg) <> 0 Then
                            Exit Try
                        End If
                        If mnuRowDown.Enabled Then
                            Call mnuRowDown_Click(mnuRowUp, Nothing)
                        End If
                    End If

            End Select


        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message shows the exception text
            ' followed by the declaring type and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod().Name


        Finally
            ' Errors from the Catch block and from ChangeMenuEnabled both surface through this one
            ' dialog.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return e.Handled

    End Function

#End Region

    ''' <summary>
    ''' ステータス更新対応　説明文設定関数
    ''' </summary>
    ''' <param name="PI_CtrlName"></param>
    ''' <remarks></remarks>
#Region "ステータス更新対応　説明文設定用関数"
    ''' <summary>
    ''' Shows help text for the control or grid cell that has focus. PI_Row and PI_Col are used only
    ''' when PI_CtrlName matches none of the header controls or function buttons; they locate the
    ''' field in the grid.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' Cleared first so a name or field with no matching case leaves the label empty instead of
        ' showing the previous control's text.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"
            Case txtJyuNo.Name
                lblSetumei.Text = "【受注No】入力はできません。受注からのリレー売上伝票の作成は一括出荷処理で行います"
            Case txtKensyuNo.Name
                lblSetumei.Text = "【検収No】入力はできません。検収入力または整備売上入力から作成された売上伝票では表示します。"
            Case txtSeibiUriNo.Name
                lblSetumei.Text = "【整備売上No】入力はできません。整備売上入力から作成された売上伝票では表示します。"
            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先】新規時のみ必須項目です。伝票登録後の変更はできません。F3=得意先登録"
            Case txtGenbaCd.Name
                lblSetumei.Text = "【現場コード】登録済みの現場コードを入力します。現場コード入力無し、現場名を入力ありの場合、伝票登録時に現場マスタに自動登録もできます。F3=現場登録"
            Case txtGenbaNm1.Name, txtGenbaNm2.Name
                lblSetumei.Text = "【現場名１～２】現場コード入力時にマスタの内容で自動設定されます。伝票削除時以外は訂正入力も可能です"
            Case cboSimeType.Name
                lblSetumei.Text = "【締切形式】得意先の設定が初期表示されます。締切形式＝都度で税処理区分＝請求時外税、締切形式＝月締で税処理区分＝伝票毎外税　の登録はできません"
            Case cboTaxProcFl.Name
                lblSetumei.Text = "【税処理区分】得意先の設定が（または見積伝票の値）初期表示されます。締切形式＝都度で税処理区分＝請求時外税、締切形式＝月締で税処理区分＝伝票毎外税　の登録はできません"
            Case btnGenkaOnly.Name
                lblSetumei.Text = "【原価のみ変更】請求締切後に原価だけ後追い入力したい場合等に利用して下さい"
            Case chkKeijoFl.Name
                lblSetumei.Text = "【売上計上】チェックONで売上として計上されます"
            Case txtDenYmd.Name
                lblSetumei.Text = "【売上日】必須項目です"
            Case txtSimeYmd.Name
                lblSetumei.Text = "【請求締日】売上日に応じて自動設定されます。必須項目です"
            Case txtHaitYmd.Name
                lblSetumei.Text = "【配達日】必須項目です"
            Case txtHaitTime.Name
                lblSetumei.Text = "【配達時刻】任意項目です"
            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"
            Case txtGotantou.Name
                lblSetumei.Text = "【先方担当者】先方(得意先)の担当者の名前を入力します"
            Case txtPostNo.Name, txtAdr1.Name, txtAdr2.Name, txtTelNo.Name
                lblSetumei.Text = "【現場〒、住所、TEL】マスタの内容で自動設定されます。訂正入力も可能です"
            Case txtTokskTno.Name
                lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します"
            Case txtKenmei.Name
                lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます"
            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case txtTekiNm.Name
                lblSetumei.Text = "【摘要名】摘要コード入力時にマスタの内容で自動設定されます"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます"
            Case txtZeiSum.Name
                lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です"
            Case chkSokudenNhn.Name
                lblSetumei.Text = "【納品請求書同時発行】チェックONで、売上伝票の納品請求書を即時発行します"

            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【伝票複写】この伝票をコピーして新規伝票の入力作業を行います"
            Case btnF11.Name
                lblSetumei.Text = "【明細拡大】基本情報を小さくして明細情報を広げます"
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                'フォーカスのあるコントロールがスプレッドの場合の表示小項目
                Dim iCol As Integer
                Dim iFIdx As Integer
                ' GetSpdFldIdx maps the grid row and column to a field id in iCol, which the
                ' following Select Case compares with the fldId members.
                GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, iCol, iFIdx)
                Select Case iCol

                    Case fldId.DelChk      '行削除
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい。出荷処理で作成された明細は行削除できません"
                    Case fldId.DENKU_RM      '伝区
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case fldId.SYUKKA_RM      '出荷区分
                        lblSetumei.Text = "【出荷区分】受注明細に紐付く明細の場合は「全数」と表示されます。"
                    Case fldId.HIN_CD      '商品コード
                        lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります。F3=商品登録"
                    Case fldId.HIN_NM1      '品名
                        lblSetumei.Text = "【品名】商品コード入力時にマスタの品名が自動設定されます"
                    Case fldId.KIKAKU      '規格(種別)
                        lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】単品管理する商品のみ入力できます。単品管理する商品の場合、指定必須です"
                    Case fldId.SOUKO_RM      '倉庫
                        ' The warehouse help appears only when warehouse use is switched on;
                        ' otherwise the label stays empty.
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            lblSetumei.Text = "【倉庫】商品コード入力時に担当者の所属する事業所の倉庫が自動設定されます。ただし、レンタルの返却明細は返却倉庫が設定されます。継続明細には倉庫は設定されません。F3=貸出機材確認表(単品管理する商品)/商品予定表(単品管理しない商品)、F4(space)=倉庫参照画面"
                        End If
                    Case fldId.SUR      '売上数量
                        lblSetumei.Text = "【売上数量】入力すると原価および金額が自動的に再計算されます"
                    Case fldId.TANI_NM      '単位
                        lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます"
                    Case fldId.HIN_SYU_RM      '商品種別
                        lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます"
                    Case fldId.HAIT_KBN_NM     '配達区分
                        lblSetumei.Text = "【配達区分】リストから選択して下さい"
                    Case fldId.TUKISU     '月数
                        lblSetumei.Text = "【月数】請求期間の月数が自動表示されます"
                    Case fldId.NISSU     '日数
                        lblSetumei.Text = "【日数】請求期間から休止日を引いた日数が自動表示されます"
                    Case fldId.GENTANKA     '原単価
                        lblSetumei.Text = "【売上原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます"
                    Case fldId.GENKA     '原価
                        lblSetumei.Text = "【売上原価】自動的に計算されますので基本的には入力不要です"
                    Case fldId.TANKA     '売上単価
                        lblSetumei.Text = "【売上単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価履歴画面、F4(space)=売上単価計算画面"
                    Case fldId.KIN     '売上
                        lblSetumei.Text = "【売上金額】自動的に計算されますので基本的には入力不要です"
                    ' A range case, so every fldId value from KIHON_GENTANKA to KIHON_KIN shares
                    ' this text; it depends on those members keeping their order in the enum.
                    Case fldId.KIHON_GENTANKA To fldId.KIHON_KIN   '基本料原単価～基本料金額
                        lblSetumei.Text = "【基本料原単価～基本料金額】基本料に関する各種金額を入力します"
                    Case fldId.SIRSK_RM     '仕入先
                        lblSetumei.Text = "【仕入先】この明細の商品の仕入先ｺｰﾄﾞを入力します（カーソルが離れると仕入先略名が表示されます）。仕入先を入力することで明細表で仕入先別原価を集計できます。売上内訳表ではWﾚﾝﾀﾙ(ﾚﾝﾀﾙのみ)に集計されます"
                    Case fldId.BIKOU     '備考
                        lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"
                    Case fldId.CHECK_MK     'チェックマーク
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                    Case fldId.KAZEI_RM     '課税区分
                        lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます"

                End Select

                ' A second pass may blank the text chosen above, depending on display settings in
                ' g_Settei. It runs after the first pass so that pass can stay unconditional.
                Select Case iCol

                    Case fldId.GENTANKA, fldId.GENKA, fldId.KIHON_GENTANKA, fldId.KIHON_GENKA     '原単価、原価、料原単価、料金額
                        ' When g_Settei.Hyoji_ItemValue(8) is False, help for the cost fields is
                        ' cleared.
                        lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(8), "", lblSetumei.Text)

                    Case fldId.TANKA, fldId.KIN, fldId.KIHON_TANKA, fldId.KIHON_KIN     '売上単価、売上金額、料単価、料金額

                    Case fldId.SIRSK_RM     '仕入先
                        ' Help for the supplier field is cleared when Hyoji_ItemValue(11) is
                        ' False. The sale price fields in the case above keep their text under all
                        ' settings.
                        lblSetumei.Text = If(Not g_Settei.Hyoji_ItemValue(11), "", lblSetumei.Text)

                End Select

        End Select

    End Sub
#End Region

    ''' <summary>
    ''' サブモード追加処理１（[※採番対象※]伝区などの単位）
    ''' </summary>
    ''' <remarks></remarks>
#Region "サブモード追加処理１（[※採番対象※]伝区などの単位）"

    ''' <summary>
    ''' Enters the first new-slip sub-mode. It asks for a slip number, clears the header fields and
    ''' state, sets default combo values, switches the mode, and then chooses where focus lands.
    ''' </summary>
    Private Sub SubModeAdd_1()

        Dim sMsg As String = ""
        Dim sDenNo As String = ""
        Dim frm As Control = Nothing

        Try

            ' FK01_GetSaiban fills the m_Saiban fields (numbering method, DEN_NO, min/max). A
            ' non-zero result exits with frm still Nothing and the mode unchanged, so focus falls
            ' back to the key panel and the error message is shown.
            With m_Saiban

                '採番処理
                If FK01_GetSaiban(False, "5", m_KjnDate.DefaultDenYmd, .SAIBANHOU, .DATA_NO, .DEN_NO, sMsg, .MIN_NO, .MAX_NO) <> 0 Then
                    Exit Try
                End If

                ' With the Nyuryoku numbering method no number is assigned here: the slip number
                ' box is left blank and focused for the user to type. Otherwise the assigned
                ' DEN_NO is displayed and input starts at the customer code.
                If m_Saiban.SAIBANHOU = genmSaibanHou.Nyuryoku Then
                    'holdを表す
                    sDenNo = ""
                    frm = txtDenNo
                Else
                    sDenNo = CStr(m_Saiban.DEN_NO)
                    frm = txtTokskCd
                End If

            End With


            ' The target, customer, billing and site records are reset along with their text
            ' boxes. Modified = False marks the reset values as unedited.
            m_Target.Initialize()
            txtDenNo.Text = sDenNo
            txtDenNo.Modified = False

            txtJyuNo.Text = "" : txtJyuNo.Modified = False
            txtKensyuNo.Text = "" : txtKensyuNo.Modified = False
            txtSeibiUriNo.Text = "" : txtSeibiUriNo.Modified = False

            txtTokskCd.Text = "" : txtTokskCd.Modified = False
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            m_SimeYmdChkArgs.Initialize()

            m_sKaisyuCd = ""

            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)
            m_GenbaRec.Initialize()

            ' New slips default to SeiqSoto tax processing, and the closing-type combo is set to
            ' its first entry.
            SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

            ' The mode changes only after all fields are reset, so the Add_1 state starts from
            ' empty header data.
            SubChangeMode(MyMode.Add_1)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod().Name

        Finally

            ' The redraw and focus step runs even after an error, and its own failures are ignored
            ' so they cannot hide the message shown below.
            Try


                '---------------------
                '再描画
                '---------------------
                Me.Show()

                'サブモード初期状態に応じてフォーカス制御
                If frm IsNot Nothing AndAlso frm.Enabled Then
                    frm.Focus()
                Else
                    ' Used when frm is Nothing or disabled: focus goes to the next control,
                    ' starting from pnlKey.
                    SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                frm = Nothing
                '---------------------


            Catch ex As Exception
                'Do nothing

            End Try


            'エラーメッセージ出力
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' サブモード修正処理１（[※検索対象※]伝区などの単位）
    '''  削除の場合も本メソッドを呼ぶ
    ''' </summary>
    ''' <remarks></remarks>
#Region "サブモード修正処理１（[※採番対象※]伝区などの単位）"
    ''' <summary>
    ''' Enters the first edit sub-mode; PI_Mode selects edit or delete, since both share this setup
    ''' and end with focus on the slip number box.
    ''' </summary>
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)

        Dim sMsg As String = ""
        Dim frm As Control = Nothing

        Try


            ' The header is reset only when coming from another mode. Switching between Edit_1 and
            ' Delete_1 keeps what is already entered, including the slip number.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then


                m_Target.Initialize()

                txtDenNo.Text = "" : txtDenNo.Modified = False
                txtJyuNo.Text = "" : txtJyuNo.Modified = False
                txtKensyuNo.Text = "" : txtKensyuNo.Modified = False
                txtSeibiUriNo.Text = "" : txtSeibiUriNo.Modified = False

                txtTokskCd.Text = "" : txtTokskCd.Modified = False
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""

                m_SimeYmdChkArgs.Initialize()

                m_sKaisyuCd = ""

                m_Toksk.Initialize(False)
                m_Seqsk.Initialize(False)
                m_GenbaRec.Initialize()

                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
                FK04_GetComboSelectIndex(cboSimeType, 0, True, 0, 0)

            End If

            ' The slip number box is the target for focus in both modes, because the existing slip
            ' is picked by its number.
            frm = txtDenNo

            ' SubChangeMode receives the requested mode as given, so the same reset serves both
            ' Edit_1 and Delete_1.
            SubChangeMode(PI_Mode)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                    & sf.GetMethod().Name

        Finally

            ' Same redraw and focus fallback as in the new-slip path, with errors here swallowed
            ' so the main error message still appears.
            Try

                '---------------------
                '再描画
                '---------------------
                Me.Show()

                'サブモード初期状態に応じてフォーカス制御
                If frm IsNot Nothing AndAlso frm.Enabled Then
                    frm.Focus()
                Else
                    SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                frm = Nothing
                '---------------------


            Catch ex As Exception
                'Do nothing

            End Try


            'エラーメッセージ出力
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#End Region


End Class

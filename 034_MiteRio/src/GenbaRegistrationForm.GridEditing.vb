' Handles in-place editing of the site master grid: a floating editor (m_curEditor) holds the
' value for the cell at m_curRow/m_curCol, and CellUpdateFromEditor writes it back, flags and
' colours the row, appends a blank row when the last one is edited and switches the form into its
' changed mode. SpdAddRow and SetLineBackColor prepare row styles, defaults and locks, and
' SetItiranCboList fills and positions the combo for a list column before editing starts. Enter
' handlers show help text for the focused control, and key handling sends editor keys to a common
' routine and moves Tab out of the grid. Each routine gathers at most one message and shows it
' from Finally.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class GenbaRegistrationForm
    Inherits FRM_COM01_001

#Region "定数定義"
    ' 削除チェックボックス用スタイル
#End Region

#Region "変数定義"

    ''' <summary>
    ''' Declared WithEvents so its Enter event can be listed in the Handles clause of btnF5_Enter.
    ''' </summary>
    Friend WithEvents btnHyoji As Button

#End Region

#Region "関数・サブ定義"
    ''' <summary>
    ''' 最後に操作しているエディタのデータをセル位置にコピー
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        ' Set both by search failures and by the Catch block; a non-empty value makes Finally show
        ' exactly one warning dialog.
        Dim strMsgText As String = ""
        ' Becomes True only when the cell text really differs; it gates the change flag, row
        ' colour, row append and mode switch after the With block.
        Dim blnChange As Boolean = False

        Try
            ' Exit Sub inside Try still runs Finally, but with an empty message no dialog appears.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            Me.ActiveControl = txtPostNo    ' フォーカスを移し、コンボボックスの値変更フラグをON
            ' Focus is handed back to the editor so it remains the active control after the bounce
            ' through txtPostNo.
            Me.ActiveControl = m_curEditor

            'スプレッドの位置を指定
            Dim l_intRtn As Integer
            With spdMaster.ActiveSheet

                ' Combo columns keep a display name in m_curCol and its code (the selected item's
                ' Tag) one column to the left; the change test is on the code, so picking an item
                ' with the same code writes nothing.
                If TypeOf (m_curEditor) Is GcComboBox Then
                    Dim cmb As GcComboBox = CType(m_curEditor, GcComboBox)

                    If Not .Cells(m_curRow, m_curCol - 1).Text = CStr(cmb.SelectedItem.Tag) Then
                        ' 変更ありの場合は更新する
                        blnChange = True

                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(cmb.SelectedItem.Tag)
                    End If
                ElseIf TypeOf (m_curEditor) Is GcDateTime Then
                    ' The cell holds the formatted date with "/" separators while the editor text
                    ' has none, so slashes are stripped before comparing; the value goes back
                    ' through Com06_DayFmt to keep the formatted form.
                    If Not Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") = Trim(m_curEditor.Text) Then
                        ' 変更ありの場合は更新する
                        blnChange = True

                        .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                ElseIf TypeOf (m_curEditor) Is GcNumber Then
                    ' Same idea for numbers: a cell showing "1,200" and an editor holding "1200"
                    ' count as unchanged.
                    If Not Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") = Trim(m_curEditor.Text) Then
                        ' 変更ありの場合は更新する
                        blnChange = True

                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                Else

                    ' The code box is zero-padded to six characters only when its text parses as
                    ' Int32, e.g. "42" becomes "000042"; text such as "A1" makes Parse throw, the
                    ' empty Catch swallows it and the text stays as typed.
                    If m_curEditor Is txtItiranCd Then
                        If txtItiranCd.Text.Trim <> "" Then
                            Try
                                Int32.Parse(txtItiranCd.Text.Trim)
                                txtItiranCd.Text = txtItiranCd.Text.PadLeft(6, CChar("0"))
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    ' CdCheck runs before the comparison below and before m_Rm is read in the
                    ' code-column branch, so both see its effect on the box.
                    If m_curEditor Is txtItiranMstCd Then
                        ' コメント行文字列判定！
                        txtItiranMstCd.CdCheck()
                    End If

                    ' This comparison uses the untrimmed editor text while the cell receives
                    ' trimmed text.
                    If Not .Cells(m_curRow, m_curCol).Text = m_curEditor.Text Then
                        ' 変更ありの場合は更新する
                        blnChange = True

                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                        ' 名称の場合は略名に同じ内容を表示
                        If m_curCol = m_nmCol Then
                            ' 略名未入力の場合
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                ' The name is copied to the abbreviation only when the name is
                                ' non-blank and the abbreviation cell is blank, so an existing
                                ' abbreviation is never overwritten; txtRm is set too so the box
                                ' matches the cell.
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' カナの場合は検索条件に設定
                            txtItiranKm.Text = .Cells(m_curRow, 8).Text & txtItiranKm.Text
                            .Cells(m_curRow, 8).Text = txtItiranKm.Text
                        End If

                        ' コードの場合、略名の情報を更新してみる
                        ' キャストエラー発生時は取得が設定されていないためヒットしない
                        If m_curEditor Is txtItiranMstCd Then
                            ' The column right of the code takes the looked-up abbreviation; for
                            ' column 2 (customer code) that is column 3 (customer abbreviation),
                            ' as the help texts in ShowSetumei show.
                            .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm

                            ' 得意先入力時
                            If m_curCol = 2 Then
                                ' A return of 0 means found, 15 means the customer is not
                                ' registered, anything else is a search error; on success the
                                ' shared result in FK02.gusrFK02_Toksk replaces m_toksk.
                                l_intRtn = FK02_Search_Toksk(txtItiranMstCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "")

                                If l_intRtn = 0 Then
                                    Call m_toksk.Initialize()
                                    m_toksk = FK02.gusrFK02_Toksk

                                    ' 得意先入力時、現場コード自動発番
                                    Dim genmNewCd = MDL_M33_Main.m_clsGenba.GetNewGenbaNo(m_toksk.TOKSK_CD)
                                    ' A blank new number leaves column 4 untouched for manual
                                    ' entry; otherwise it is padded to six characters with leading
                                    ' zeros, e.g. "123" becomes "000123".
                                    If genmNewCd.Trim = "" Then
                                        MessageBox.Show("現場コードを手入力にて指定してください", "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Else
                                        .Cells(m_curRow, 4).Value = genmNewCd.PadLeft(6, "0"c)
                                    End If
                                Else
                                    ' Exit Try skips the blnChange block, so the code and
                                    ' abbreviation already written to the cells are not flagged as
                                    ' a change; Finally then shows the message.
                                    If l_intRtn = 15 Then
                                        strMsgText = "指定されたコードの得意先は登録されていません"
                                        Exit Try
                                    End If
                                    strMsgText = "得意先の検索でエラーが発生しました"
                                    Exit Try
                                End If

                            End If
                        End If
                    End If

                End If

            End With

            ' 変更があれば行の背景色を変更/スプレッドの再表示/モードの変更
            If blnChange Then
                ' The change-flag column, header colour and mode change are applied together, so
                ' the row is marked and the save/cancel buttons react on the same edit.
                With spdMaster.ActiveSheet
                    'マスタ行変更フラグをON
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow  ' 変更行を色付け
                    ' Editing the last row appends a blank one so an empty entry row stays at the
                    ' bottom; SpdAddRow adds nothing without the add permission.
                    If m_curRow = .RowCount - 1 Then
                        Call SpdAddRow()    ' 最終行なら次の行を追加
                    End If

                    ' 現場名に変更があればリスト上の表示も更新する
                    If m_curCol = 4 Or m_curCol = 5 Or m_curCol = 6 Then
                        ' Columns 4 to 6 are code, name 1 and name 2, so SetCurrentName refreshes
                        ' the shown name only when one of those changes.
                        SetCurrentName(m_curRow)
                    End If
                End With

                '保存/取消ボタン使用可状態に変更
                SubChangeMode(GenbaRegistrationForm.MyMode.ItiranChanged)

            End If

            'ここまで

        Catch exThrough As Exception
            ' GetFrame(0) is the current method, so the message ends with this class and method
            ' name; every routine here uses the same pattern.
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strMsgText = exThrough.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally
            If Not strMsgText = "" Then
                MessageBox.Show(strMsgText, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行の背景色をセットする
    ''' </summary>
    ''' <param name="PI_Row">対象行</param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        ' Filled either by the Catch block or by SetSpdCellLock through its ByRef argument, then
        ' shown once in Finally.
        Dim strMsgText As String = ""

        Try
            ' Column 1 holds the delete checkbox; when checked, columns 2 to the last are made
            ' uneditable and skipped by focus, painted spdDeathRowBackColor and the row header
            ' marked as changed.
            With spdMaster.ActiveSheet

                ' 削除チェックが入っていたら、背景色を灰色に
                If CBool(.Cells(PI_Row, 1).Value) = True Then
                    With spdMaster
                        SetCellState(.ActiveSheet, PI_Row, 2, PI_Row, .ActiveSheet.ColumnCount - 1, genmCellState.UnEditable_Skip)
                    End With
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else
                    ' An unchecked row has its normal lock state restored; a negative return means
                    ' failure, and Exit Sub still runs Finally so the message it wrote is shown.
                    If SetSpdCellLock(PI_Row, PI_Row, strMsgText) < 0 Then
                        Exit Sub
                    End If
                End If ' 削除チェック判断

            End With
        Catch exThrough As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strMsgText = exThrough.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally
            If Not strMsgText = "" Then
                MessageBox.Show(strMsgText, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッドに行を追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdAddRow() As Integer
        Dim strMsgText As String = ""
        ' Stays -255 when an exception occurs or the lock step fails; 0 means success, including
        ' the no-permission case where no row is added.
        Dim intRtn As Integer = -255

        Try
            ' 新規作成権限がなければ操作不能
            If Not m_kengenAdd Then
                intRtn = 0
                Exit Try
            End If

            With spdMaster.ActiveSheet
                ' 行追加
                .AddRows(.RowCount, 1)

                ' AddRows at RowCount appends at the end, so the new row is the last index.
                Dim selRow = .RowCount - 1

                ' 削除チェックボックス
                .Cells(selRow, 1).StyleName = C_STYLENAME_DELCHK

                ' The range gets the text style first and column 25 is overridden afterwards;
                ' swapping the order would let the range assignment wipe the integer style.
                .Cells(selRow, 2, selRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                ' 更新回数
                .Cells(selRow, 25).StyleName = C_STYLENAME_INTEGER

                ' 使用区分にデフォルト表示
                Dim defVal As String = CStr(FKDef.genmSiyoKbn.SiyoOn)
                ' Code (column 20) and display name (column 21) are set as a pair, the same layout
                ' CellUpdateFromEditor and SetItiranCboList rely on for combo columns.
                .Cells(selRow, 20).Text = defVal
                .Cells(selRow, 21).Text = GetValListNm(m_listSiyoKbn, defVal)

                ' 更新回数は0
                .Cells(selRow, 25).Text = "0"

                '行ロック制御
                If SetSpdCellLock(selRow, selRow, strMsgText) < 0 Then
                    ' Exit Try skips the assignment of 0, so the caller sees -255.
                    Exit Try
                End If
            End With

            intRtn = 0
        Catch exThrough As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strMsgText = exThrough.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally
            If Not strMsgText = "" Then
                MessageBox.Show(strMsgText, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 操作中のCellに関するマスター項目をラベルに表示します
    ''' </summary>
    ''' <param name="PI_Row">対象行インデックス</param>
    ''' <param name="PI_Col">対象列インデックス</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Help text depends only on the column; PI_Row is not read. Limits come from the MaxLength
        ' of the matching input box, with the full-width limit as half, e.g. MaxLength 40 shows 20
        ' full-width and 40 half-width; "/" gives a Double, so an odd length shows a fraction.
        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                lblSetumei.Text = "【得意先ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtTokskCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 3
                lblSetumei.Text = "【得意先略名】現場が属する得意先の略名です"
            Case 4
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 5
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case 6
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【略名】全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case 9
                lblSetumei.Text = "【郵便番号】数字と記号を" & txtPostNo.MaxLength & "文字まで指定できます"
            Case 10
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"
            Case 11
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"
            Case 8
                lblSetumei.Text = "【カナ名】全角" & KanaBox.MaxLength / 2 & "文字、半角" & KanaBox.MaxLength & "文字まで指定できます"
            Case 12
                lblSetumei.Text = "【先方担当者】現場ご担当者様名を入力します。全角" & txtGotantou.MaxLength / 2 & "文字、半角" & txtGotantou.MaxLength & "文字まで指定できます"
            ' The three phone columns share one message built from txtTel1's limit, and the mail
            ' columns likewise from txtMail1.
            Case 13, 14, 15
                lblSetumei.Text = "【連絡先】連絡先の電話番号を入力します。数字と記号を" & txtTel1.MaxLength & "文字まで指定できます"
            Case 16, 17, 18
                lblSetumei.Text = "【ﾒｰﾙｱﾄﾞﾚｽ】連絡先のﾒｰﾙｱﾄﾞﾚｽを入力します。数字と記号を" & txtMail1.MaxLength & "文字まで指定できます"
            Case 19
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case 20, 21
                lblSetumei.Text = "【使用区分】「使用しない」にすると全ての伝票入力時や検索時に表示されません。"
            Case 22
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 23
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 24
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 25
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Maps each detail input box to its grid column so help text matches the grid; row 0 is passed
    ''' only because ShowSetumei ignores it.
    ''' </summary>
    Private Sub txtCd_Enter(sender As Object, e As EventArgs) Handles txtTokskCd.Enter, txtCd.Enter,
        txtNm1.Enter, txtNm2.Enter, txtRm.Enter, txtGotantou.Enter, txtBikou.Enter,
        txtTel1.Enter, txtTel2.Enter, txtTel3.Enter, txtMail1.Enter, txtMail2.Enter, txtMail3.Enter,
        txtAdr1.Enter, txtAdr2.Enter, txtPostNo.Enter, KanaBox.Enter, UsageCombo.Enter

        Select Case True
            Case sender Is txtTokskCd
                ShowSetumei(0, 2)
            Case sender Is txtCd
                ShowSetumei(0, 4)
            Case sender Is txtNm1
                ShowSetumei(0, 5)
                ' While a name box has focus, its IME reading is sent to KanaBox as hiragana.
                ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(KanaBox, ReadingStringOutputMode.Hiragana))
            Case sender Is txtNm2
                ShowSetumei(0, 6)
                ImeComp.SetReadingStringOutput(txtNm2, New ReadingStringOutput(KanaBox, ReadingStringOutputMode.Hiragana))
            Case sender Is txtRm
                ShowSetumei(0, 7)
            Case sender Is KanaBox
                ShowSetumei(0, 8)
            Case sender Is txtPostNo
                ShowSetumei(0, 9)
            Case sender Is txtAdr1
                ShowSetumei(0, 10)
            Case sender Is txtAdr2
                ShowSetumei(0, 11)
            Case sender Is txtGotantou
                ShowSetumei(0, 12)
            Case sender Is txtTel1, sender Is txtTel2, sender Is txtTel3
                ShowSetumei(0, 13)
            Case sender Is txtMail1, sender Is txtMail2, sender Is txtMail3
                ShowSetumei(0, 16)
            Case sender Is txtBikou
                ShowSetumei(0, 19)
            Case sender Is UsageCombo
                ShowSetumei(0, 20)
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Help texts for function keys and search controls; btnF7 clears the label, and unmatched
    ''' senders also clear it.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter, btnF8.Enter,
                                                        txtJoken.Enter, radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter, btnHyoji.Enter, txtFindTokskCd.Enter, btnJokenSyosai.Enter,
                                                         txtFindAdr.Enter, txtFindTel.Enter, chkFindSiyoKbnOff.Enter, chkFindSiyoKbnOnTeisi.Enter

        Select Case True
            Case sender Is btnF5
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case sender Is btnF6
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case sender Is btnF7
                lblSetumei.Text = ""
            Case sender Is btnF8
                ' Built from the button's current caption, so the text follows whichever display
                ' mode the button offers.
                lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case sender Is btnF9
                lblSetumei.Text = "【削除】表示中の現場を削除します"
            Case sender Is btnF10
                lblSetumei.Text = "【出力】現場のエクセル出力、テキスト出力をします"
            Case sender Is btnF11
                lblSetumei.Text = "【複写】現在選択中の現場を新規現場に複写します"
            Case sender Is btnF12
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case sender Is radSearchCd
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case sender Is radSearchNm
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case sender Is radSearchKm
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case sender Is txtJoken
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case sender Is txtFindTokskCd
                lblSetumei.Text = "【得意先】指定した得意先の現場のみ表示されます"
            Case sender Is btnHyoji
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case sender Is btnJokenSyosai
                lblSetumei.Text = "【詳細条件】クリックすると検索条件欄を表示/非表示します"
            Case sender Is txtFindAdr
                lblSetumei.Text = "【住所】指定した住所の現場のみ表示されます"
            Case sender Is txtFindTel
                lblSetumei.Text = "【連絡先】指定した連絡先の現場のみ表示されます"
            Case sender Is chkFindSiyoKbnOnTeisi, sender Is chkFindSiyoKbnOff
                lblSetumei.Text = "【使用区分】チェックONの現場のみ表示されます"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' 一覧の選択セルに応じたコンボボックスを準備する
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, PI_Col As Integer)

        ' Shown once from Finally when the Catch block fills it.
        Dim strMsgText As String = ""
        Dim intRtn As Integer
        Dim list As List(Of MstDef.gtypValList) = Nothing

        Try
            ' 位置を強制的に移動させる場合に設定
            m_curCol = PI_Col
            ' Sets the target position that CellUpdateFromEditor later writes to, even when focus
            ' is moved there by code.
            m_curRow = PI_Row

            cboItiranCombo.Items.Clear()

            ' Only column 21 (usage) has a value list; for any other column the combo stays empty.
            Select Case m_curCol
                Case 21
                    list = m_listSiyoKbn
            End Select

            ' After filling, FK04_GetComboSelectIndex selects the item matching the code stored
            ' one column to the left.
            If Not list Is Nothing Then
                For intRtn = 0 To list.Count - 1
                    Call cboItiranCombo.AddList(list(intRtn).nm, list(intRtn).value)
                Next
            End If

            ' コンボボックスの位置を書き込まれているセルの位置にもっていく

            FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, -1, 0)

        Catch exThrough As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strMsgText = exThrough.Message & vbCrLf & vbCrLf & currentMethod.ReflectedType.ToString & vbCrLf & currentMethod.Name
        Finally
            If Not strMsgText = "" Then
                MessageBox.Show(strMsgText, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Includes the number box's KeyDownArrow event, so arrow keys there get the same shared
    ''' handling.
    ''' </summary>
    Private Sub txtItiran_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranMstCd.KeyDown, txtItiranStr.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranYmd.KeyDown,
        cboItiranCombo.KeyDown

        ' 一覧の編集用ボックスでのキー処理部分を共通関数に移管

        FncItiranKeyDown(sender, e)

    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Compares the first nine characters of the active control's name, so every grid editor
        ' whose name starts with "txtItiran" or "cboItiran" is covered.
        Select Case Mid(ActiveControl.Name, 1, 9)
            Case "txtItiran", "cboItiran"
                If keyData = Keys.Tab Then  ' タブ
                    ' Tab jumps to the control after spdMaster in tab order instead of between
                    ' editors; returning True consumes the key.
                    SelectNextControl(spdMaster, True, True, True, True)
                    Return True
                End If

        End Select

        ' Other keys and controls keep the base form's handling.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

End Class

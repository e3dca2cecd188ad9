' Copies, validates and saves site records that are keyed by customer code and site code. Work
' happens either in the spreadsheet list or in the single-record panel, as m_curTaisyo selects.
' SubF11Syori either copies the active grid row into the trailing entry row or opens
' GenbaDetailForm to start a new record. FncErrCheckItiran or FncErrCheckKobetu checks the input.
' KousinGenba then builds a list of gtypGenba records marked Add, Upd or Del and passes it to
' GenbaWriteList, which applies them inside one transaction. Each function returns 0 on success
' and non-zero on failure, and the checking and saving functions show their own message box from a
' Finally block.
Option Explicit On

Partial Public Class GenbaRegistrationForm
    Inherits MiteRio.FRM_COM01_001

    'グリッド処理用変数　2013/5/10 ADD START

    Protected Overrides Sub SubF11Syori()
        ' Filled either by SetSpdCellLock or by the Catch block. The Finally block shows it once,
        ' whichever path leaves the method.
        Dim strErrMsg As String = ""
        ' Declared outside Try so that Finally can dispose a dialog still held when an exception
        ' escapes. The normal paths dispose it themselves and set it to Nothing.
        Dim frm As GenbaDetailForm = Nothing
        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet
                        ' The last grid row is the empty entry row, so there is nothing to copy
                        ' from it. Returning here still runs Finally, which shows nothing because
                        ' strErrMsg is empty.
                        If .ActiveRowIndex = .RowCount - 1 Then
                            Return
                        End If
                        HideEditor(True)

                        ' The copy goes into the current entry row, and SpdAddRow then appends a
                        ' fresh entry row below it. For example, with RowCount 6 and active row 2,
                        ' columns 2 to 21 of row 2 are written into row 5.
                        Dim WK_ADD_ROW As Integer = .RowCount - 1
                        Dim WK_NOW_ROW As Integer = .ActiveRowIndex
                        '削除フラグ以外コピー
                        For ii As Integer = 2 To 21
                            .Cells(WK_ADD_ROW, ii).Value = .Cells(WK_NOW_ROW, ii).Value
                        Next

                        '入力がある場合のみ現場コードを新規発番する
                        If .Cells(WK_NOW_ROW, 2).Text <> "" Then
                            Dim str新規現場コード As String = MDL_M33_Main.m_clsGenba.GetNewGenbaNo(.Cells(WK_NOW_ROW, 2).Text)        'Add 2014/02/17
                            'MOD 2014/02/05 現場コードが取れない場合は複写を行わない START
                            If str新規現場コード.Trim() = "" Then
                                MessageBox.Show("現場コードを手入力にて指定してください", "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                .Cells(WK_ADD_ROW, 4).Value = str新規現場コード
                            End If
                            'MOD 2014/02/05 現場コードが取れない場合は複写を行わない END
                        End If

                        'セルのロック設定
                        If SetSpdCellLock(WK_ADD_ROW, WK_ADD_ROW, strErrMsg) < 0 Then
                            Exit Sub
                        End If

                        '行追加
                        If SpdAddRow() < 0 Then
                            Exit Sub
                        End If
                        ' Marks the copied row's header with the changed-row colour so that it
                        ' stands out from stored rows.
                        .RowHeader.Rows(WK_ADD_ROW).BackColor = FK01.gcolorChangeRow

                        '行追加するとフォーカスが行選択になってしまうので
                        'ShowEditor(WK_ADD_ROW, 4)によって、開くエディタの列にフォーカスを合わせる
                        Me.spdMaster.ActiveSheet.SetActiveCell(WK_ADD_ROW, 5)
                        Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        Me.spdMaster.ActiveSheet.SetActiveCell(WK_ADD_ROW, 1)
                        Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                        '背景色とモードの切り替え
                        ShowEditor(WK_ADD_ROW, 4)
                        ShowSetumei(WK_ADD_ROW, 4)
                    End With
                    ' After a copy the form switches to the list-changed mode, the same state that
                    ' other grid edits lead to.
                    Call SubChangeMode(MyMode.ItiranChanged)
                Case enmTaisyo.Individual
                    ' The dialog receives the customer code and name from the main panel. The new
                    ' site code is read back from its txtNewGenbaCd box only when it closes with
                    ' OK.
                    frm = New GenbaDetailForm
                    frm.lblTokskCd.Text = txtTokskCd.Text
                    frm.lblTokskRm.Text = lblTokskRm.Text
                    ' F11 stays marked as in use while the dialog is open. Both the cancel path
                    ' and the OK path set it back to CanUse.
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
                    ' Any result other than OK leaves the panel untouched and changes no mode.
                    If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frm.Dispose()
                        frm = Nothing
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        Exit Sub
                    End If

                    lblMode.Text = "新規"
                    lblMode.BackColor = FK01.gcolorModeNew
                    txtCd.Text = frm.txtNewGenbaCd.Text
                    ModifiedDateLabel.Text = ""
                    lblInpman.Text = ""
                    ' The counter text keeps the "n回" form because KousinGenba strips "回" and
                    ' converts the rest to an integer. "0回" gives 0 for a new record.
                    lblCnter.Text = "0回"
                    frm.Dispose()
                    frm = Nothing
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    ' Focus moves to the first name field, which FncErrCheckKobetu later requires.
                    Me.ActiveControl = txtNm1
                    Call SubChangeMode(MyMode.KobetuAdd)
            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this form's
            ' type and this method after the exception text. The other Catch blocks below build
            ' their message the same way.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' frm is still set here only when an exception was raised between creating the dialog
            ' and one of the normal Dispose calls.
            If Not frm Is Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    '固定長帳票の場合...一覧表示中データ一覧検証処理
    '     *** 戻り値 ***  0 = 正常, != 0 = ｴﾗｰ
    '2014/01/20 得意先・現場の事業所コード確認追加
    Private Function FncErrCheckItiran() As Integer
        ' Walks the pending grid rows in order and stops at the first failing check. errRow and
        ' errCol then name the cell to focus, and the function keeps -255. 0 is returned only when
        ' the loop finishes for every row.
        Dim strErrMsg As String = ""
        Dim i As Integer
        ' -1 means no cell to focus. Failures reported by GetGenba or FncCheck_HenkZan with a
        ' negative result leave these at -1, so their message is shown without moving focus.
        Dim errRow As Integer = -1
        Dim errCol As Integer = -1
        Dim intRtn As Integer
        Dim listPrm As New List(Of CLS_M33_Genba.gtypGenba)
        Dim bolNewChk As Boolean
        Dim bolChangeChk As Boolean
        ' Keys are customer code, a tab, then site code. The tab keeps "1" + "23" and "12" + "3"
        ' apart as different keys.
        Dim TOKSK_CodeList As New List(Of String)           'Add 2013/06/20
        FncErrCheckItiran = -255
        Try
            With spdMaster.ActiveSheet
                Dim intLoopMax As Integer = .RowCount - 2          '無処理行を最終行確認用行にあて、処理行に含めない
                ' Without add permission the last row is a normal row and is checked too. For
                ' example, RowCount 10 checks rows 0 to 8 with permission and rows 0 to 9 without
                ' it.
                If m_kengenAdd = False Then             'Add 2013/05/21
                    intLoopMax = .RowCount - 1          '無処理行を含める
                End If                                  'Add 2013/05/21

                For i = 0 To intLoopMax
                    ' Reset for every row; together they decide whether the required-field and
                    ' office checks at the end of the loop apply.
                    bolNewChk = False                   'Add 2013/05/30
                    bolChangeChk = False                'Add 2013/05/30
                    ' An empty m_trkCol marks a row that has not been stored yet. A filled one
                    ' marks an existing record.
                    If .Cells(i, m_trkCol).Text = "" Then                'ADD 2013/06/20 保留中行のみMODE調査
                        '保留中
                        If CBool(.Cells(i, m_delCol).Value) = False Then   '追加チェック処理
                            bolNewChk = True             'Add 2013/05/30
                            '2013/06/20 Add
                            If .Cells(i, 2).Text = "" Then
                                strErrMsg = "得意先ｺｰﾄﾞを入力して下さい。"
                                errRow = i
                                errCol = 2
                                Exit Function
                            End If
                            If .Cells(i, m_cdCol).Text = "" Then
                                strErrMsg = "現場ｺｰﾄﾞを入力して下さい。"
                                errRow = i
                                errCol = m_cdCol
                                Exit Function
                            End If
                            '検索条件を初期化
                            m_clsGenba.m_Joken.Initialize()
                            '使用区分で区分不問を指定
                            m_clsGenba.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All

                            ' Cd1 and Cd2 both receive the same site code, so the lookup concerns
                            ' only this one customer and site pair.
                            m_clsGenba.m_Joken.TokskCd = .Cells(i, 2).Text                              '得意先コード
                            m_clsGenba.m_Joken.Cd1 = .Cells(i, m_cdCol).Text                    '条件用現場コード
                            m_clsGenba.m_Joken.Cd2 = .Cells(i, m_cdCol).Text                    '条件用現場コード

                            '仮コードのため重複する可能性のあるコードを再調査
                            intRtn = m_clsGenba.GetGenba(listPrm, strErrMsg)
                            ' A negative result is a lookup failure whose message GetGenba
                            ' supplied. 0 means a stored record matched. A positive result means
                            ' no match, and only then are earlier rows on the screen compared.
                            If intRtn < 0 Then
                                Exit Function
                            ElseIf intRtn = 0 Then
                                strErrMsg = "指定された現場ｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                     "同じ得意先ｺｰﾄﾞ、現場ｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                     "画面に同じｺｰﾄﾞの現場が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf & _
                                     "他の端末で登録された可能性があります。" & vbCrLf & _
                                     "検索条件を確認後、表示ボタンをクリックして再表示してください。"
                                errRow = i
                                errCol = m_cdCol
                                Exit Function
                            Else
                                ' TOKSK_CodeList holds the customer and site code pairs of earlier
                                ' new rows, so only a repeated pair is rejected. The first
                                ' occurrence passes because it is
                                ' added only after this test.
                                If TOKSK_CodeList.IndexOf(.Cells(i, 2).Text & vbTab & .Cells(i, m_cdCol).Text) <> -1 Then
                                    strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                         "同じ得意先に同じ現場ｺｰﾄﾞで登録する事は出来ません。"
                                    errRow = i
                                    errCol = m_cdCol
                                    Exit Function
                                End If
                            End If
                            TOKSK_CodeList.Add(.Cells(i, 2).Text & vbTab & .Cells(i, m_cdCol).Text)
                        End If
                    Else
                        ' Existing rows flagged for deletion only need the office check. It is
                        ' skipped for users whose role is OtherJigyoOK.
                        If CBool(.Cells(i, m_delCol).Value) = True Then                               '削除チェック処理
                            '2014/01/20 Add
                            If .Cells(i, m_trkCol).Text <> "" Then
                                If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                                    '得意先の事業所が入力担当者の事業所と一致するか確認する
                                    intRtn = FK02.FK02_Search_Toksk(.Cells(i, 2).Text.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "")
                                    If intRtn = 15 Then
                                        strErrMsg = "得意先が登録されていません（得意先コード：" & .Cells(i, 2).Text & "）"
                                        errRow = i : errCol = m_cdCol
                                        Exit Function
                                    ElseIf intRtn <> 0 Then
                                        strErrMsg = "得意先の検索に失敗しました（得意先コード：" & .Cells(i, 2).Text & "）"
                                        errRow = i : errCol = m_cdCol
                                        Exit Function
                                    End If
                                    ' The trimmed login office is compared with the customer's
                                    ' office code. A mismatch focuses the delete column so the
                                    ' user can clear the flag.
                                    If FK01.gstrInpJigyou.Trim() <> FK02.gusrFK02_Toksk.JIGYOU_CD Then
                                        '事業所解除権限を持っていない場合は削除をキャンセル
                                        strErrMsg = "この現場の得意先の事業所はログイン担当者の事業所ではありません。" & vbCrLf & "他事業所データの変更権限がないので削除できません"
                                        errRow = i
                                        errCol = m_delCol
                                        Exit Function
                                    End If
                                End If
                            End If
                        Else
                            ' Existing rows that are neither deleted nor marked 1 in m_chgCol get
                            ' no checks at all.
                            If CInt(.Cells(i, m_chgCol).Value) = 1 Then
                                bolChangeChk = True            'Add 2013/05/30
                                '使用中に廃止チェック処理
                                If CInt(.Cells(i, 20).Text) <> 1 Then
                                    intRtn = m_clsGenba.FncCheck_HenkZan(.Cells(i, 2).Text.Trim(), .Cells(i, m_cdCol).Text, strErrMsg)
                                    If intRtn < 0 Then
                                        Exit Function
                                    ElseIf intRtn = 15 Then
                                        errRow = i
                                        errCol = m_cdCol
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' New and changed rows both require a name and a short name. They also require
                    ' the customer's office to match the login office unless the role is
                    ' OtherJigyoOK.
                    If bolNewChk Or bolChangeChk Then
                        'Add 2013/05/30
                        '入力有りの項目に対し必須チェック
                        If .Cells(i, m_nmCol).Text = "" Then
                            strErrMsg = "現場名を入力して下さい。"
                            errRow = i
                            errCol = m_nmCol
                            Exit Function
                        End If
                        If .Cells(i, m_rmCol).Text = "" Then
                            strErrMsg = "現場略名を入力して下さい。"
                            errRow = i
                            errCol = m_rmCol
                            Exit Function
                        End If
                        If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                            '得意先の事業所が入力担当者の事業所と一致するか確認する
                            intRtn = FK02.FK02_Search_Toksk(.Cells(i, 2).Text.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "")
                            If intRtn = 15 Then
                                strErrMsg = "得意先が登録されていません（得意先コード：" & .Cells(i, 2).Text & "）"
                                errRow = i : errCol = m_cdCol
                                Exit Function
                            ElseIf intRtn <> 0 Then
                                strErrMsg = "得意先の検索に失敗しました（得意先コード：" & .Cells(i, 2).Text & "）"
                                errRow = i : errCol = m_cdCol
                                Exit Function
                            End If
                            If FK01.gstrInpJigyou.Trim() <> FK02.gusrFK02_Toksk.JIGYOU_CD Then
                                strErrMsg = "この現場の得意先の事業所はログイン担当者の事業所ではありません。" & vbCrLf
                                ' Only the message ending differs: a pending row cannot be
                                ' registered, and an existing row cannot be changed. Both focus
                                ' the customer code column.
                                If .Cells(i, m_trkCol).Text = "" Then                'ADD 2013/06/20 保留中行のMODE表示調整
                                    strErrMsg = strErrMsg & "他事業所データの変更権限がないので登録できません"
                                    errRow = i : errCol = 2
                                    Exit Function
                                Else                                                'ADD 2013/06/20
                                    strErrMsg = strErrMsg & "他事業所データの変更権限がないので変更できません"
                                    errRow = i : errCol = 2
                                    Exit Function
                                End If                                        'ADD 2013/06/20
                            End If
                        End If
                    End If
                Next i
            End With
            ' Reached only when no row left the loop early.
            FncErrCheckItiran = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            ' Leaving Try through GoTo still runs Finally first, so the exception message is shown
            ' before control reaches RtnErr with -255 still set.
            GoTo RtnErr
        Finally
            ' For a row error the form is re-enabled, the grid is focused and the editor is opened
            ' on the failing cell. The message is cleared after it is shown so the second block
            ' does not show it twice.
            If errRow <> -1 And errCol <> -1 Then
                'チェックエラーがあった場合
                Me.Enabled = True               'Add 2013/04/30
                Me.ActiveControl = spdMaster    'Add 2013/04/30
                ShowEditor(errRow, errCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
RtnErr:
    End Function

    '戻り値
    '　0=OK
    '　0以外=エラー
    Private Function FncErrCheckKobetu() As Integer
        ' Checks the single-record panel. In new mode it checks for a duplicate key, and in modify
        ' mode it checks data still in use when the record is retired. Name, short name and office
        ' are checked in both modes. Every failure jumps to RtnErr, leaving -255, and Finally
        ' re-enables the form and shows the message.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim listPrm As New List(Of CLS_M33_Genba.gtypGenba)
        FncErrCheckKobetu = -255

        Try
            '一覧で該当行を検索
            If lblMode.Text = "新規" Then
                'キー重複チェック
                '検索条件を初期化
                m_clsGenba.m_Joken.Initialize()
                '使用区分で区分不問を指定
                m_clsGenba.m_Joken.SiyoKbn = MstDef.defFindSiyoKbn.All

                m_clsGenba.m_Joken.TokskCd = Me.txtTokskCd.Text                              '得意先コード
                m_clsGenba.m_Joken.Cd1 = Me.txtCd.Text                    '条件用現場コード
                m_clsGenba.m_Joken.Cd2 = Me.txtCd.Text                    '条件用現場コード

                ' As in the grid check, 0 means a stored record already has this customer and site
                ' code, and a negative result means the lookup failed.
                intRtn = m_clsGenba.GetGenba(listPrm, strErrMsg)
                If intRtn < 0 Then
                    GoTo RtnErr
                ElseIf intRtn = 0 Then
                    '条件をかなり限定しているため該当があれば再登録は原則できないエラーにしておく
                    strErrMsg = "この得意先には、指定された現場ｺｰﾄﾞが既に登録されています。" & vbCrLf & _
                        "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                        "画面に同じｺｰﾄﾞの現場が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                        "一度、画面を閉じてから再度開いてください。"
                    Me.ActiveControl = Me.txtCd
                    GoTo RtnErr
                End If
            Else
                If lblMode.Text = "修正" Then
                    ' The Tag of the chosen usage item is compared with SiyoOn. Any other class
                    ' means the site is being retired, so remaining data must be checked.
                    If CInt(Me.UsageCombo.SelectedItem.Tag) <> FKDef.genmSiyoKbn.SiyoOn Then
                        '使用中から廃止区分への移行なら残存データ（見積・受入・出荷）チェック
                        '過去に１度でも会社コード・得意先コード・現場コードが入力された処理が
                        '　行われていないか。過去になければOK
                        intRtn = m_clsGenba.FncCheck_HenkZan(Me.txtTokskCd.Text, Me.txtCd.Text, strErrMsg)
                        ' A negative result is a failure and 15 is a rejection; both carry the
                        ' message set by FncCheck_HenkZan. On 15 focus also moves to the site
                        ' code.
                        If intRtn < 0 Then
                            GoTo RtnErr
                        ElseIf intRtn = 15 Then
                            Me.ActiveControl = Me.txtCd
                            GoTo RtnErr
                        End If
                    End If
                End If
            End If
            '基本情報タブ
            If Trim(Me.txtNm1.Text) = "" Then
                strErrMsg = "現場名を入力して下さい。"
                Me.ActiveControl = Me.txtNm1
                GoTo RtnErr
            End If
            If Trim(Me.txtRm.Text) = "" Then
                strErrMsg = "現場略名を入力して下さい。"
                Me.ActiveControl = Me.txtRm
                GoTo RtnErr
            End If
            ' This check uses the customer already held in m_toksk rather than a new search. A
            ' mismatch is accepted only for the OtherJigyoOK role.
            If FK01.gstrInpJigyou.Trim() <> m_toksk.JIGYOU_CD Then
                If FK01.gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK Then
                    strErrMsg = "この現場の得意先の事業所はログイン担当者の事業所ではありません。" & vbCrLf & "他事業所データの変更権限がないので登録できません"
                    Me.ActiveControl = Me.txtNm1
                    GoTo RtnErr
                End If
            End If

            FncErrCheckKobetu = 0
            Exit Function

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo RtnErr
        Finally
            If strErrMsg <> "" Then
                Me.Enabled = True           'Add 2013/04/30
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
RtnErr:
    End Function

    '戻り値
    '  0=正常
    '  0以外=エラー
    Private Function KousinGenba() As Integer
        'MOD 2013/04/25
        Dim strErrMsg As String = ""
        ' Builds one gtypGenba per row or panel that needs writing, logs each operation, and hands
        ' the whole list to GenbaWriteList. Because of this, a grid save is applied as one
        ' transaction.
        Dim i As Integer
        Dim listPrm As New List(Of CLS_M33_Genba.gtypGenba)
        '引数用更新情報
        Dim KousinData As New CLS_M33_Genba.gtypGenba
        KousinGenba = -255
        Try
            '自画面モードにより更新データの設定
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    '一覧の場合
                    ' Spread情報からレコード削除指示と更新データを作成
                    With spdMaster.ActiveSheet
                        ' Uses the same row range as FncErrCheckItiran, so exactly the rows that
                        ' passed checking are saved.
                        Dim intLoopMax As Integer = .RowCount - 2          '無処理行を最終行確認用行にあて、処理行に含めない
                        If m_kengenAdd = False Then             'Add 2013/05/21
                            intLoopMax = .RowCount - 1          '無処理行を含める
                        End If                                  'Add 2013/05/21
                        For i = 0 To intLoopMax             '0からスタート

                            ' Each row starts from Initialize. A row that sets no instruction
                            ' below is left out by the KousinSiji <> 0 test.
                            KousinData.Initialize()
                            '''--------------------------------------------------
                            If .Cells(i, m_trkCol).Text = "" Then
                                '保留中(新規)
                                If Not CBool(.Cells(i, m_delCol).Value) Then                                'MOD 2013/05/21
                                    KousinData.KousinSiji = MstDef.defKousin.Add
                                End If                                                                      'MOD 2013/05/21
                            Else
                                ' Resulting instructions: a pending row that is not deleted is
                                ' Add, and a pending deleted row is nothing. An existing deleted
                                ' row is Del, an existing row with m_chgCol 1 is Upd, and any
                                ' other existing row is nothing.
                                If CBool(.Cells(i, m_delCol).Value) Then                           '削除チェック処理
                                    '更新保留なし(削除)
                                    KousinData.KousinSiji = MstDef.defKousin.Del
                                ElseIf CType(.Cells(i, m_chgCol).Value, Integer) = 1 Then
                                    '更新保留なし(更新)
                                    KousinData.KousinSiji = MstDef.defKousin.Upd
                                End If
                            End If

                            'Spreadマッピング
                            '2014/01/15 MOD
                            If KousinData.KousinSiji <> 0 Then
                                ' A delete needs only the two key codes. Add and Upd also copy
                                ' columns 5 to 20, take the counter from column 25, and record the
                                ' logged-in person as INPMAN.
                                KousinData.TOKSK_CD = .Cells(i, 2).Text
                                KousinData.CD = .Cells(i, 4).Text
                                If KousinData.KousinSiji = MstDef.defKousin.Add Or _
                                   KousinData.KousinSiji = MstDef.defKousin.Upd Then
                                    KousinData.NM1 = .Cells(i, 5).Text
                                    KousinData.NM2 = .Cells(i, 6).Text
                                    KousinData.RM = .Cells(i, 7).Text
                                    KousinData.KM = .Cells(i, 8).Text
                                    KousinData.POST_NO = .Cells(i, 9).Text
                                    KousinData.ADR1 = .Cells(i, 10).Text
                                    KousinData.ADR2 = .Cells(i, 11).Text
                                    KousinData.GOTANTOU = .Cells(i, 12).Text
                                    KousinData.TEL1 = .Cells(i, 13).Text
                                    KousinData.TEL2 = .Cells(i, 14).Text
                                    KousinData.TEL3 = .Cells(i, 15).Text
                                    KousinData.MAIL1 = .Cells(i, 16).Text
                                    KousinData.MAIL2 = .Cells(i, 17).Text
                                    KousinData.MAIL3 = .Cells(i, 18).Text
                                    KousinData.BIKOU = .Cells(i, 19).Text
                                    KousinData.SIYO_KBN = .Cells(i, 20).Value
                                    KousinData.INPMAN = FK01.gstrInpMan
                                    KousinData.CNTER = .Cells(i, 25).Value
                                End If

                                ' The operation log is written while the list is built, before
                                ' GenbaWriteList runs, so entries exist even for writes that are
                                ' later rolled back.
                                Select Case KousinData.KousinSiji
                                    Case MstDef.defKousin.Del
                                        FK01.FK01_WriteOpeLog("登録", "削除, " & "得意先コード：" & KousinData.TOKSK_CD & ", 現場コード:" & KousinData.CD)
                                    Case MstDef.defKousin.Upd
                                        FK01.FK01_WriteOpeLog("登録", "更新, " & "得意先コード：" & KousinData.TOKSK_CD & ", 現場コード:" & KousinData.CD)
                                    Case MstDef.defKousin.Add
                                        FK01.FK01_WriteOpeLog("登録", "追加, " & "得意先コード：" & KousinData.TOKSK_CD & ", 現場コード:" & KousinData.CD)
                                End Select
                                listPrm.Add(KousinData)
                            End If
                            '''--------------------------------------------------
                        Next i
                    End With

                ' The mode label alone chooses Add or Upd here. Unlike the grid cells, the panel's
                ' text values are trimmed before saving.
                Case enmTaisyo.Individual
                    'Spreadマッピング
                    KousinData.Initialize()
                    '更新時処理
                    If Me.lblMode.Text = "新規" Then
                        KousinData.KousinSiji = MstDef.defKousin.Add
                    Else
                        KousinData.KousinSiji = MstDef.defKousin.Upd
                    End If

                    KousinData.TOKSK_CD = Me.txtTokskCd.Text
                    KousinData.CD = Me.txtCd.Text
                    KousinData.NM1 = Trim(Me.txtNm1.Text)
                    KousinData.NM2 = Trim(Me.txtNm2.Text)
                    KousinData.RM = Trim(Me.txtRm.Text)
                    KousinData.KM = Trim(Me.KanaBox.Text)
                    KousinData.POST_NO = Trim(Me.txtPostNo.Text)
                    KousinData.ADR1 = Trim(Me.txtAdr1.Text)
                    KousinData.ADR2 = Trim(Me.txtAdr2.Text)
                    KousinData.GOTANTOU = Trim(Me.txtGotantou.Text)
                    KousinData.TEL1 = Trim(Me.txtTel1.Text)
                    KousinData.TEL2 = Trim(Me.txtTel2.Text)
                    KousinData.TEL3 = Trim(Me.txtTel3.Text)
                    KousinData.MAIL1 = Trim(Me.txtMail1.Text)
                    KousinData.MAIL2 = Trim(Me.txtMail2.Text)
                    KousinData.MAIL3 = Trim(Me.txtMail3.Text)
                    KousinData.BIKOU = Trim(Me.txtBikou.Text)
                    KousinData.SIYO_KBN = Me.UsageCombo.SelectedItem.Tag
                    KousinData.INPMAN = FK01.gstrInpMan
                    ' The counter label is parsed by removing "回", so "3回" becomes 3.
                    KousinData.CNTER = CType(Replace(Me.lblCnter.Text, "回", ""), Integer)

                    Select Case KousinData.KousinSiji
                        Case MstDef.defKousin.Add
                            FK01.FK01_WriteOpeLog("追加", "得意先コード：" & KousinData.TOKSK_CD & ", 現場コード:" & KousinData.CD)
                        Case MstDef.defKousin.Upd
                            FK01.FK01_WriteOpeLog("修正", "得意先コード：" & KousinData.TOKSK_CD & ", 現場コード:" & KousinData.CD)
                    End Select
                    listPrm.Add(KousinData)
            End Select

            'm_clsGenba(BL)へ更新処理をリクエスト
            '2013/6/20 MOD
            If GenbaWriteList(listPrm, strErrMsg) < 0 Then
                GoTo RtnErr
            End If

            KousinGenba = 0
            Exit Function

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo RtnErr
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "現場登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
RtnErr:
    End Function

    '2013/6/19 追加
    '現場マスター作成処理
    '引数：格納リスト、エラーメッセージ
    '戻り値：0＝正常
    '         0以外＝エラー
    Private Function GenbaWriteList(ByRef PI_WriteData As List(Of CLS_M33_Genba.gtypGenba), ByRef PO_ErrMsg As String) As Integer
        ' Applies the records in list order within one transaction on m_clsGenba.m_Com01. tran
        ' records whether a transaction is open so that Finally rolls it back whenever the result
        ' is still non-zero.
        Dim tran As Boolean
        Dim GenbaLoop As Integer
        Dim intRtn As Integer
        Dim WriteData As CLS_M33_Genba.gtypGenba
        GenbaWriteList = -255
        Try
            PO_ErrMsg = ""
            ' A Nothing or empty list counts as success and opens no transaction.
            If PI_WriteData Is Nothing Then
                GenbaWriteList = 0
                Exit Function
            End If
            If PI_WriteData.Count = 0 Then
                GenbaWriteList = 0
                Exit Function
            End If

            'トランザクション
            If m_clsGenba.m_Com01.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            tran = True
            ' The first non-zero result from FncDelete, FncInsert or FncUpdate jumps to RtnErr,
            ' and Finally rolls back what was already applied. For example, with Del, Add, Upd
            ' where the Add fails, the delete is undone and the update is never attempted.
            For GenbaLoop = 0 To PI_WriteData.Count - 1
                WriteData = PI_WriteData(GenbaLoop)
                '------------------------------------------------------------
                '更新区分により、BL＝＞データアクセスをコール
                '------------------------------------------------------------
                Select Case WriteData.KousinSiji
                    '------------------------------------------------------------
                    '削除
                    '------------------------------------------------------------
                    Case MstDef.defKousin.Del
                        intRtn = m_clsGenba.FncDelete(WriteData.TOKSK_CD, WriteData.CD, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            GoTo RtnErr
                        End If
                        '------------------------------------------------------------
                        '追加
                        '------------------------------------------------------------
                    Case MstDef.defKousin.Add
                        intRtn = m_clsGenba.FncInsert(WriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            GoTo RtnErr
                        End If

                        '------------------------------------------------------------
                        '更新
                        '------------------------------------------------------------
                    Case MstDef.defKousin.Upd
                        intRtn = m_clsGenba.FncUpdate(WriteData, False, PO_ErrMsg)
                        If intRtn <> 0 Then
                            GoTo RtnErr
                        End If

                End Select
            Next GenbaLoop

            ' Commit comes only after every record succeeded. Clearing tran and returning 0 keep
            ' Finally from rolling back.
            m_clsGenba.m_Com01.Commit()
            tran = False

            GenbaWriteList = 0
            Exit Function

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo RtnErr
        Finally
            If GenbaWriteList <> 0 And tran = True Then
                m_clsGenba.m_Com01.RollBack()
                tran = False
            End If
        End Try
RtnErr:
    End Function

    '個別用コントロール初期化
    '変更内容：下部パネルとタイトルラベルの非表示処理追加
    Private Sub KobetuInitContorl()
        ' Returns the panel to an empty new-record state. The mode label reads "新規", which
        ' FncErrCheckKobetu and KousinGenba use to choose the duplicate check and Add. The label
        ' is hidden along with the body panel.
        lblMode.Text = "新規"
        lblMode.BackColor = FK01.gcolorModeNew
        lblMode.Visible = False

        pnlKobetuBody.Visible = False                        '下部登録内容パネルを非表示
        Dim ctlBody As Control = pnlKobetuBody
        ' The body panel is cleared through InitContainer, while the key fields outside it are
        ' reset one by one below.
        InitContainer(ctlBody)                               'パネル内のコントロールを初期化
        txtTokskCd.ReadOnly = False                          '得意先ブロックの読取専用を解除
        txtCd.Text = ""                                       '現場ブロック
        txtCd.ReadOnly = False                               '現場ブロックの読取専用を解除
        ' GetValListIdx finds the position of SiyoOn in m_listSiyoKbn, so a new record starts as
        ' in use.
        UsageCombo.SelectedIndex = MstDef.GetValListIdx(m_listSiyoKbn, FKDef.genmSiyoKbn.SiyoOn) '使用区分初期値は「使用」
        ModifiedDateLabel.Text = ""                                       '登録担当者・事業所ブロック更新日付
        lblInpman.Text = ""                                           '登録担当者・事業所ブロック登録担当者
        ' The counter uses the same "n回" form that KousinGenba parses.
        lblCnter.Text = "0回"                                   '登録担当者・事業所ブロック更新カウンター
        '---------------------------------------------------------------------------
        '更新用に項目が変更されていないかのチェック処理定様
        InitKobetuModified()
    End Sub

End Class

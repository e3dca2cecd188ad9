' Validates the supplier grid before a list save, row by row, and returns 0 only when every row
' passes, otherwise -255. FncErrCheckItiran checks new rows and changed rows. It collects each
' row's accounting-link code into a list of hjoCheck entries. For payee rows it calls one of the
' three ErrCheckItiran… helpers, which ask the user to confirm duplicate codes. The helpers share
' the m_targetHjo field with the FindIndex predicates, so it must be set before each search. The
' form's Enabled state is toggled around prompts, and the grid editor is opened on the offending
' cell so the user lands on the field in error.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports VBReport.CellReport

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    '仕入先取得用

    '列番号

    '補助科目重複チェック用

    ''' <summary>
    ''' リスト登録時の入力チェック
    ''' </summary>
    ''' <returns>0:正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheckItiran() As Integer

        ' Message shown by the Finally block; it stays empty when nothing needs showing, and
        ' checks that fail with a message just leave it here before Exit Try.
        Dim WW_RetMsg As String = ""
        Dim WW_RtnSts As Integer

        ' -1 is the "no cell" marker; the Finally block opens the grid editor only when both row
        ' and column have been set by a check.
        Dim WW_ErrRow As Integer = - 1
        Dim WW_ErrCol As Integer = - 1
        Dim WW_ErrFlg As Boolean
        Dim WW_ErrFlg2 As Boolean

        '仕入先コード一時
        Dim WW_SirCdTmp As New List(Of String)

        '仕入先情報取得用
        Dim myclsSirsk As New CLS_M42_Sirsk(FK01.gcnnMain)

        '弥生・奉行補助チェック用
        Dim hjoCheck As New List(Of hjoCheck)

        ' Starts as the error value and becomes 0 only after every row passes, so each Exit Try
        ' path returns -255.
        Dim ReturnCode As Integer = -255

        Try

            With spdMaster.ActiveSheet

                Dim WW_MaxRow As Integer

                '●単票仕入なしの場合は除外
                If (MDL_M42_Main.m_kengenAdd = False) Then
                    ' With m_kengenAdd False every row is checked; with it True the last row is
                    ' left out, e.g. RowCount 5 checks rows 0–4 or 0–3. An empty grid with
                    ' m_kengenAdd False gives -1, the loop does not run and the result is 0.
                    WW_MaxRow = .RowCount - 1
                Else
                    WW_MaxRow = .RowCount - 2
                End If

                ' Each pass handles one grid row. The first failing check ends the whole
                ' validation, so only one error is reported per call.
                For WW_Row = 0 To WW_MaxRow

                    ' Reset per row; WW_ErrFlg marks a row for the shared field checks further
                    ' down.
                    WW_ErrFlg = False
                    WW_ErrFlg2 = False

                    '** 追加の場合 ***********************************************
                    If .Cells(WW_Row, m_trkCol).Text = "" Then

                        '削除されていない場合
                        If CBool(.Cells(WW_Row, m_delCol).Value) = False Then

                            ' Every undeleted new row gets the shared checks, whether or not it
                            ' was edited.
                            WW_ErrFlg = True

                            '仕入先ｺｰﾄﾞが未入力の場合
                            If .Cells(WW_Row, m_cdCol).Text = "" Then
                                WW_RetMsg = "仕入先ｺｰﾄﾞを入力して下さい。"
                                WW_ErrRow = WW_Row
                                WW_ErrCol = m_cdCol

                                Exit Try
                            End If

                            ' GetOneSirsk searches the code over all usage categories. A result of
                            ' 0 means the code already exists in the database and is a duplicate.
                            ' A negative result is a lookup failure, and its message is shown by
                            ' Finally with no cell focus.
                            WW_RtnSts = myclsSirsk.GetOneSirsk(.Cells(WW_Row, m_cdCol).Text, WW_RetMsg, MstDef.defFindSiyoKbn.All)
                            If WW_RtnSts < 0 Then
                                Exit Try
                            ElseIf WW_RtnSts = 0 Then
                                WW_RetMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine &
                                            "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine &
                                            "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbNewLine &
                                            "一度、画面を閉じてから再度開いてください。"
                                WW_ErrRow = WW_Row
                                WW_ErrCol = m_cdCol

                                Exit Try
                            End If

                            ' A return of -100 means the code matches an existing one apart from
                            ' letter case. Any other negative exits with whatever message the call
                            ' left in WW_RetMsg.
                            WW_RtnSts = MDL_M42_Main.m_clsSirsk.CheckCd_Lower(.Cells(WW_Row, m_cdCol).Text, WW_RetMsg)
                            If WW_RtnSts < 0 Then
                                If WW_RtnSts = -100 Then
                                    WW_RetMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = m_cdCol
                                End If
                                Exit Try
                            End If

                            '登録途中のコードで重複エラー
                            For WV_Row As Integer = 0 To WW_SirCdTmp.Count - 1
                                ' WW_SirCdTmp holds the codes of new rows that passed earlier in
                                ' this loop. Both sides are lowercased, but only the stored side
                                ' is trimmed. For example, "ab01" on row 1 and "AB01" on row 3
                                ' fail on row 3.
                                If WW_SirCdTmp(WV_Row).Trim().ToLower() = .Cells(WW_Row, m_cdCol).Text.ToLower() Then
                                    WW_RetMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbNewLine & "同じｺｰﾄﾞで登録する事は出来ません。"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = m_cdCol

                                    Exit Try
                                End If
                            Next
                            ' Added only after the row passes, so each new row is compared against
                            ' earlier new rows only.
                            WW_SirCdTmp.Add(.Cells(WW_Row, m_cdCol).Text)

                            '弥生補助・奉行取引先・大蔵大臣補助の使用有無チェック
                            If MDL_M42_Main.m_canUseYayoi Or MDL_M42_Main.m_canUseBugyo_i Or MDL_M42_Main.m_canUseDaijin Then

                                '新規行のリストを設定
                                Dim inputData As hjoCheck
                                ' One entry per new row. hjoCd takes the code from the first
                                ' enabled link, in the order Yayoi, Bugyo, Daijin. rowIdx lets the
                                ' helpers read the row back and skip the row being checked.
                                inputData = New hjoCheck
                                If MDL_M42_Main.m_canUseYayoi Then
                                    inputData.hjoCd = .Cells(WW_Row, enmCol.YayoiHjo).Text
                                ElseIf MDL_M42_Main.m_canUseBugyo_i Then
                                    inputData.hjoCd = .Cells(WW_Row, enmCol.BugyoTorisk).Text
                                Else
                                    inputData.hjoCd = .Cells(WW_Row, enmCol.DaijinHjo).Text
                                End If
                                inputData.rowIdx = WW_Row

                                '入力値を設定
                                hjoCheck.Add(inputData)
                            End If

                        End If
                    Else
                        '** 追加の場合以外 ********************************************
                        If (CBool(.Cells(WW_Row, m_delCol).Value) = False AndAlso CInt(.Cells(WW_Row, m_chgCol).Value) = 1) Then

                            '項目チェック
                            '仕入先はチェックなし

                            WW_ErrFlg = True

                            ' A Ko row runs FncCheckOyaSiyo, which returns -100 when other
                            ' suppliers still name this code as their payee; chkMsg receives those
                            ' suppliers for the message. Other negatives are failures.
                            If CInt(.Cells(WW_Row, enmCol.OyaFl).Value) = genmOyaFl.Ko Then
                                '支払先から支払先以外に変更する場合は他の仕入先の支払先に指定されているか確認
                                Dim chkMsg As String = ""
                                WW_RtnSts = MDL_M42_Main.m_clsSirsk.FncCheckOyaSiyo(.Cells(WW_Row, enmCol.Cd).Text, chkMsg, WW_RetMsg)
                                '他の仕入先の支払先に指定されていればエラー
                                If WW_RtnSts < 0 Then
                                    If WW_RtnSts = -100 Then
                                        WW_RetMsg = "この仕入先は" & vbNewLine & chkMsg & vbNewLine & "で支払先に指定されています" & vbNewLine & "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                                        WW_ErrRow = WW_Row
                                        WW_ErrCol = m_cdCol
                                    End If
                                    Exit Try
                                End If
                            End If

                            '更新の場合 ***********************************************
                            If CDec(.Cells(WW_Row, enmCol.FbTesuryo).Value) <> CDec(m_sirskData(WW_Row).FB_TESURYO) OrElse
                               CDec(.Cells(WW_Row, enmCol.FbTakoFl).Value) <> CDec(m_sirskData(WW_Row).FB_TAKO_FL) Then
                                ' m_sirskData is indexed by the same row number as the grid. Any
                                ' difference in FbTesuryo or FbTakoFl, compared as Decimal, asks
                                ' for confirmation. No is the default button; answering No moves
                                ' focus to txtFbTesuryo and returns -255 without opening a cell,
                                ' because WW_ErrRow stays -1.
                                Dim msg As String
                                msg = "既に作成済みの支払伝票の振込手数料は再計算されません。" & vbNewLine & "必要に応じて支払伝票を修正してください。" & vbNewLine & "このまま続行してもよろしいですか？"
                                If MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                    ActiveControl = Me.txtFbTesuryo
                                    Exit Try
                                End If
                            End If

                            '弥生補助・奉行取引先・大蔵大臣補助の使用有無チェック
                            If MDL_M42_Main.m_canUseYayoi Or MDL_M42_Main.m_canUseBugyo_i Or MDL_M42_Main.m_canUseDaijin Then

                                '更新行のリストを設定
                                Dim inputData As hjoCheck
                                ' Same list building as for new rows, so changed rows also take
                                ' part in the duplicate search of the helpers.
                                inputData = New hjoCheck
                                If MDL_M42_Main.m_canUseYayoi Then
                                    inputData.hjoCd = .Cells(WW_Row, enmCol.YayoiHjo).Text
                                ElseIf MDL_M42_Main.m_canUseBugyo_i Then
                                    inputData.hjoCd = .Cells(WW_Row, enmCol.BugyoTorisk).Text
                                ElseIf MDL_M42_Main.m_canUseDaijin Then
                                    inputData.hjoCd = .Cells(WW_Row, enmCol.DaijinHjo).Text
                                End If
                                inputData.rowIdx = WW_Row

                                '入力値を設定
                                hjoCheck.Add(inputData)
                            End If

                        End If
                    End If

                    ' Shared required-field checks for rows marked above. The order of the checks
                    ' decides which error the user sees first.
                    If WW_ErrFlg = True Or WW_ErrFlg2 = True Then

                        '仕入先名が未入力の場合
                        If .Cells(WW_Row, m_nmCol).Text = "" Then
                            WW_RetMsg = "仕入先名を入力して下さい。"
                            WW_ErrRow = WW_Row
                            WW_ErrCol = m_nmCol
                            Exit Try
                        End If

                        '仕入先略名が未入力の場合
                        If .Cells(WW_Row, m_rmCol).Text = "" Then
                            WW_RetMsg = "仕入先略名を入力して下さい。"
                            WW_ErrRow = WW_Row
                            WW_ErrCol = m_rmCol
                            Exit Try
                        End If

                        '営業担当者が未入力の場合
                        If .Cells(WW_Row, enmCol.EigTntCd).Text = "" Then
                            WW_RetMsg = "営業担当者を入力して下さい。"
                            WW_ErrRow = WW_Row
                            WW_ErrCol = enmCol.EigTntCd
                            Exit Try
                        End If

                        ' A payee (Oya) row has its own code written into SihskCd. This changes
                        ' the grid even if a later check on the row fails.
                        If CInt(.Cells(WW_Row, enmCol.OyaFl).Value) = genmOyaFl.Oya Then
                            '支払先の場合、支払先コードに自行指定
                            .Cells(WW_Row, enmCol.SihskCd).Text = .Cells(WW_Row, enmCol.Cd).Text
                        Else
                            '支払先が未設定の場合
                            If .Cells(WW_Row, enmCol.SihskCd).Text = "" Then
                                ' A non-payee row must name a payee.
                                WW_RetMsg = "支払先を指定してください。"
                                WW_ErrRow = WW_Row
                                WW_ErrCol = enmCol.SihskCd
                                Exit Try
                            End If

                            '支払先に自行指定
                            If .Cells(WW_Row, enmCol.Cd).Text = .Cells(WW_Row, enmCol.SihskCd).Text Then
                                ' A non-payee row naming itself as payee is rejected, and the
                                ' cursor goes to the payee-flag column so the user can switch it
                                ' to payee.
                                WW_RetMsg = "支払先として使用する場合は「支払先として使用」で「使用する」を選択してください" & vbNewLine & "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                                WW_ErrRow = WW_Row
                                WW_ErrCol = enmCol.OyaFlNm
                                Exit Try
                            End If
                        End If

                        '都度支払の場合、税処理区分の支払時外税は不可
                        If CInt(.Cells(WW_Row, enmCol.SimeType).Value) = genmSimeType.Tudo And CInt(.Cells(WW_Row, enmCol.TaxProcFl).Value) = 0 Then
                            ' And evaluates both conversions, so a cell value CInt cannot convert
                            ' raises an exception that the Catch block reports. The rule rejects
                            ' per-payment closing (Tudo) combined with TaxProcFl 0.
                            WW_RetMsg = "都度支払の場合、税処理区分で支払時外税は選択できません"
                            WW_ErrRow = WW_Row
                            WW_ErrCol = enmCol.TaxProcFlNm
                            Exit Try
                        End If

                        '税処理区分が支払時一括の場合、現掛区分に現金は設定できない
                        If CInt(.Cells(WW_Row, enmCol.TaxProcFl).Value) = 0 And CInt(.Cells(WW_Row, enmCol.GenkakeFl).Value) = 2 Then
                            ' Rejects TaxProcFl 0 together with GenkakeFl 2.
                            WW_RetMsg = "税処理区分が支払時一括の場合、現掛区分に現金は設定できません"
                            WW_ErrRow = WW_Row
                            WW_ErrCol = enmCol.GenkakeFlNm
                            Exit Try
                        End If

                        ' The checks below apply only to payee rows; non-payee rows pass once the
                        ' checks above succeed.
                        If CInt(.Cells(WW_Row, enmCol.OyaFl).Value) = genmOyaFl.Oya Then
                            '支払先の場合の入力チェック
                            If CInt(.Cells(WW_Row, enmCol.SimeType).Value) = genmSimeType.Tuki And .Cells(WW_Row, enmCol.KaisyuCd1).Text = "" Then
                                '支払方法を必須に
                                WW_RetMsg = "支払方法を指定してください"
                                ' Monthly closing (Tuki) requires KaisyuCd1. The cursor goes to
                                ' the SimeTypeNm column, not to the empty cell.
                                WW_ErrRow = WW_Row
                                WW_ErrCol = enmCol.SimeTypeNm
                                Exit Try
                            End If
                            '弥生補助重複確認(伝票弥生連携を使用している地方の場合)
                            If MDL_M42_Main.m_canUseYayoi And Trim(.Cells(WW_Row, enmCol.YayoiHjo).Text) <> "" Then
                                ' Each helper shows its own prompt or failure message. A negative
                                ' return means the user declined or the check failed, so this
                                ' method just exits; WW_ErrRow is still -1, so no second editor
                                ' opens.
                                WW_RtnSts = ErrCheckItiranYayoiHjo(WW_Row, hjoCheck)
                                If WW_RtnSts < 0 Then
                                    Exit Try
                                End If
                            End If

                            '奉行取引先重複確認(伝票奉行取込を使用している地方の場合)
                            If MDL_M42_Main.m_canUseBugyo_i And Trim(.Cells(WW_Row, enmCol.BugyoTorisk).Text) <> "" Then
                                ' Same flow for the Bugyo code column; it runs only when that link
                                ' is enabled and the cell is not blank after trimming.
                                WW_RtnSts = ErrCheckItiranBugyoTorisk(WW_Row, hjoCheck)
                                If WW_RtnSts < 0 Then
                                    Exit Try
                                End If
                            End If

                            '大蔵大臣補助重複確認
                            If MDL_M42_Main.m_canUseDaijin And Trim(.Cells(WW_Row, enmCol.DaijinHjo).Text) <> "" Then
                                ' Same flow for the Daijin code column.
                                WW_RtnSts = ErrCheckItiranDaijinHjo(WW_Row, hjoCheck)
                                If WW_RtnSts < 0 Then
                                    Exit Try
                                End If
                            End If

                            'FBデータを作成する設定になっている場合
                            If CInt(.Cells(WW_Row, enmCol.FbFl).Value) = genmFbFl.Suru Then

                                'FB取引銀行番号は入力必須
                                If .Cells(WW_Row, enmCol.FbBankCd).Text = "" Then
                                    ' With FB output on, the bank, branch and account fields are
                                    ' required in a fixed order. Each kana field is also tested
                                    ' with Com06_IsZenginString after its emptiness check.
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB取引銀行番号を指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbBankCd
                                    Exit Try
                                End If

                                'FB銀行カナ名は入力必須
                                If .Cells(WW_Row, enmCol.FbBankKn).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB銀行カナを指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbBankKn
                                    Exit Try
                                End If

                                'FB銀行カナ名に使用できない文字が含まれる場合はエラー
                                If Not Com06.Com06_IsZenginString(.Cells(WW_Row, enmCol.FbBankKn).Text) Then
                                    ' Runs only on non-empty text, so an empty field always gets
                                    ' the "required" message rather than the character message.
                                    WW_RetMsg = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbBankKn
                                    Exit Try
                                End If

                                'FB銀行支店番号は入力必須
                                If .Cells(WW_Row, enmCol.FbSitenCd).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB銀行支店番号を指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbSitenCd
                                    Exit Try
                                End If

                                'FB銀行支店カナ名は入力必須
                                If .Cells(WW_Row, enmCol.FbSitenKn).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB銀行支店カナを指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbSitenKn
                                    Exit Try
                                End If

                                'FB銀行支店カナ名に使用できない文字が含まれる場合はエラー
                                If Not Com06.Com06_IsZenginString(.Cells(WW_Row, enmCol.FbSitenKn).Text) Then
                                    WW_RetMsg = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbSitenKn
                                    Exit Try
                                End If

                                'FB口座番号は入力必須
                                If .Cells(WW_Row, enmCol.FbKozaNo).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB口座番号を指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbKozaNo
                                    Exit Try
                                End If

                                'FB口座種別は入力必須
                                If .Cells(WW_Row, enmCol.FbKozaSyuNm).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB口座種別を指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbKozaSyuNm
                                    Exit Try
                                End If

                                'FB口座名義カナは入力必須
                                If .Cells(WW_Row, enmCol.FbKozaKn).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "FB口座名義カナを指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbKozaKn
                                    Exit Try
                                End If

                                'FB口座名義カナに使用できない文字が含まれる場合はエラー
                                If Not Com06.Com06_IsZenginString(.Cells(WW_Row, enmCol.FbKozaKn).Text) Then
                                    WW_RetMsg = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbKozaKn
                                    Exit Try
                                End If

                                '振込手数料計算は入力必須
                                If .Cells(WW_Row, enmCol.FbTesuryoFlNm).Text = "" Then
                                    ' These two checks read the display-name columns, so an
                                    ' unselected choice shows up as empty text.
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "振込手数料計算を指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbTesuryoFlNm
                                    Exit Try
                                End If

                                '振込方法は入力必須
                                If .Cells(WW_Row, enmCol.FbFuriHouFlNm).Text = "" Then
                                    WW_RetMsg = "FBデータを作成する場合は" & vbNewLine & "振込方法を指定してください"
                                    WW_ErrRow = WW_Row
                                    WW_ErrCol = enmCol.FbFuriHouFlNm
                                    Exit Try
                                End If
                            End If
                        End If
                    End If

                Next

            End With

            ' Reached only when no check exited early.
            ReturnCode = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message ends with the
            ' class and method names. Exit Try inside Catch still runs Finally.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_RetMsg = ex.Message + vbNewLine + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().ReflectedType.ToString + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().Name

            Exit Try

        Finally

            ' Cell-located errors: the form is enabled, the grid is focused and the editor is
            ' opened on the cell, then the message is shown. The message is cleared so the block
            ' below does not show it twice.
            If WW_ErrRow <> -1 And WW_ErrCol <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = spdMaster
                Call ShowEditor(WW_ErrRow, WW_ErrCol)

                If WW_RetMsg <> "" Then
                    MessageBox.Show(WW_RetMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    WW_RetMsg = ""
                End If
            End If

            ' Shows errors with no cell position, such as exceptions or lookup failures that left
            ' a message.
            If WW_RetMsg <> "" Then

                MessageBox.Show(WW_RetMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
        ' 0 when all rows passed, -255 otherwise.
        Return ReturnCode
    End Function

    ''' <summary>
    ''' リスト登録時の入力チェック
    ''' </summary>
    ''' <param name="PI_RowIdx">処理対象のスプレッド行</param>
    ''' <param name="PI_HjoList">全体の弥生補助情報</param>
    ''' <returns>0:正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim WW_RetMsg As String = ""
        Dim WW_RtnSts As Integer
        Dim WW_SameHjoSirCd As String = ""
        Dim WW_HjoIdx As Integer

        ' Set to 0 only when the user accepts, or when no duplicate is found.
        Dim ReturnCode As Integer = -255

        Try

            With spdMaster.ActiveSheet

                '重複チェック用の情報を設定
                m_targetHjo = New hjoCheck

                ' m_targetHjo is a form field read by FindSameHjoIdx, so it must be filled before
                ' FindIndex. Each helper call overwrites it.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, enmCol.YayoiHjo).Text
                m_targetHjo.rowIdx = PI_RowIdx

                'DBをチェック
                WW_RtnSts = MDL_M42_Main.m_clsSirsk.FncCheckYayoiHjo(.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, WW_SameHjoSirCd, WW_RetMsg)

                '--------------------------------------------
                '別コードの仕入先に既に登録がある場合
                '--------------------------------------------
                If WW_RtnSts = -100 Then
                    ' A result of -100 from FncCheckYayoiHjo means a different supplier code in
                    ' the database already uses this code; WW_SameHjoSirCd receives that supplier.
                    ' The form is enabled and the cell opened so the user can see the row behind
                    ' the prompt.
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, enmCol.YayoiHjo)

                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & WW_SameHjoSirCd & "」で既に使用されていますがよろしいですか？",
                                        "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        ' Declining returns -255, and the caller stops validation.
                        Exit Try

                    Else
                        ' On Yes the editor is closed and the form disabled again. In this branch
                        ' the in-list search below is skipped.
                        HideEditor(True)
                        Me.Enabled = False
                    End If

                    '----------------------------------------------
                    '処理エラーの場合
                    '----------------------------------------------
                ElseIf WW_RtnSts < 0 Then
                    ' Any other negative is a failure; the message the call left is shown in
                    ' Finally.
                    Exit Try

                Else

                    '----------------------------------------------
                    'リスト内の他行と重複がないか確認
                    '----------------------------------------------
                    WW_HjoIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                    ' The list holds entries for rows up to the current one, so only earlier new
                    ' or changed rows can match. For example, rows 2 and 5 both holding "100"
                    ' produce a prompt on row 5 that names row 2.
                    If WW_HjoIdx <> -1 Then
                        ' The prompt names the matching row as its code plus its short name.
                        WW_SameHjoSirCd = .Cells(PI_HjoList(WW_HjoIdx).rowIdx, enmCol.Cd).Text & " " & .Cells(PI_HjoList(WW_HjoIdx).rowIdx, enmCol.Rm).Text
                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        Call ShowEditor(PI_RowIdx, enmCol.YayoiHjo)

                        If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & WW_SameHjoSirCd & "」で既に使用されていますがよろしいですか？",
                                            "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Try

                        Else
                            HideEditor(True)
                            Me.Enabled = False
                        End If
                    End If

                End If

            End With

            ' Reached after a Yes answer or when no duplicate exists.
            ReturnCode = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message shows this helper's class and name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_RetMsg = ex.Message + vbNewLine + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().ReflectedType.ToString + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().Name

            Exit Try

        Finally

            '終了メッセージ編集
            If WW_RetMsg <> "" Then

                ' Shows a failure message or exception text; a declined prompt leaves nothing to
                ' show unless the database call set one.
                MessageBox.Show(WW_RetMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return ReturnCode
    End Function

    Private Function FindSameHjoIdx(item As hjoCheck) As Boolean
        ' True for an entry on another row whose stored code equals the target exactly, so the
        ' comparison is case-sensitive and untrimmed. The entries keep the code taken from the
        ' first enabled link column when the list was built.
        Return item.rowIdx <> m_targetHjo.rowIdx And item.hjoCd = m_targetHjo.hjoCd
    End Function

    ''' <summary>
    ''' リスト登録時の入力チェック
    ''' </summary>
    ''' <param name="PI_RowIdx">処理対象のスプレッド行</param>
    ''' <param name="PI_HjoList">全体の奉行取引先情報</param>
    ''' <returns>0:正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim WW_RetMsg As String = ""
        Dim WW_RtnSts As Integer
        Dim WW_SameHjoSirCd As String = ""
        Dim WW_HjoIdx As Integer

        ' Set to 0 only when the user accepts, or when no duplicate is found.
        Dim ReturnCode As Integer = -255

        Try

            With spdMaster.ActiveSheet

                '重複チェック用の情報を設定
                m_targetHjo = New hjoCheck

                ' Same flow as the Yayoi helper, using the Bugyo column and FncCheckBugyoTorisk;
                ' m_targetHjo is overwritten here.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, enmCol.BugyoTorisk).Text
                m_targetHjo.rowIdx = PI_RowIdx

                'DBをチェック
                WW_RtnSts = MDL_M42_Main.m_clsSirsk.FncCheckBugyoTorisk(.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, WW_SameHjoSirCd, WW_RetMsg)

                '--------------------------------------------
                '別コードの仕入先に既に登録がある場合
                '--------------------------------------------
                If WW_RtnSts = -100 Then
                    ' A result of -100 means another supplier in the database already uses this
                    ' code; the cell is shown before the prompt.
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, enmCol.BugyoTorisk)

                    If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & WW_SameHjoSirCd & "」で既に使用されていますがよろしいですか？",
                                        "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try

                    Else
                        ' Yes closes the editor, disables the form again and skips the in-list
                        ' search.
                        HideEditor(True)
                        Me.Enabled = False
                    End If

                    '----------------------------------------------
                    '処理エラーの場合
                    '----------------------------------------------
                ElseIf WW_RtnSts < 0 Then
                    ' Any other negative is a failure reported in Finally.
                    Exit Try

                Else

                    '----------------------------------------------
                    'リスト内の他行と重複がないか確認
                    '----------------------------------------------
                    WW_HjoIdx = PI_HjoList.FindIndex(Function(item) item.rowIdx <> m_targetHjo.rowIdx And spdMaster.ActiveSheet.Cells(item.rowIdx, enmCol.BugyoTorisk).Text = m_targetHjo.hjoCd)
                    ' The predicate reads each entry's Bugyo cell from the grid instead of the
                    ' stored hjoCd. When Yayoi is also enabled the list stores Yayoi codes, and
                    ' this keeps the comparison on the Bugyo column.
                    If WW_HjoIdx <> -1 Then
                        ' The matching row is named by its code and short name.
                        WW_SameHjoSirCd = .Cells(PI_HjoList(WW_HjoIdx).rowIdx, enmCol.Cd).Text & " " & .Cells(PI_HjoList(WW_HjoIdx).rowIdx, enmCol.Rm).Text
                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        Call ShowEditor(PI_RowIdx, enmCol.BugyoTorisk)

                        If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & WW_SameHjoSirCd & "」で既に使用されていますがよろしいですか？",
                                            "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Try

                        Else
                            HideEditor(True)
                            Me.Enabled = False
                        End If
                    End If

                End If

            End With

            ' Reached after a Yes answer or when no duplicate exists.
            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_RetMsg = ex.Message + vbNewLine + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().ReflectedType.ToString + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().Name

            Exit Try

        Finally

            '終了メッセージ編集
            If WW_RetMsg <> "" Then

                ' Shows a failure message or exception text, if any.
                MessageBox.Show(WW_RetMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return ReturnCode
    End Function

    ''' <summary>
    ''' リスト登録時の入力チェック
    ''' </summary>
    ''' <param name="PI_RowIdx">処理対象のスプレッド行</param>
    ''' <param name="PI_HjoList">全体の大蔵大臣補助情報</param>
    ''' <returns>0:正常、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim WW_RetMsg As String = ""
        Dim WW_RtnSts As Integer
        Dim WW_SameHjoSirCd As String = ""
        Dim WW_HjoIdx As Integer

        ' Set to 0 only when the user accepts, or when no duplicate is found.
        Dim ReturnCode As Integer = -255

        Try

            With spdMaster.ActiveSheet

                '重複チェック用の情報を設定
                m_targetHjo = New hjoCheck

                ' Same flow as the other helpers, using the Daijin column and FncCheckDaijinHjo.
                m_targetHjo.hjoCd = .Cells(PI_RowIdx, enmCol.DaijinHjo).Text
                m_targetHjo.rowIdx = PI_RowIdx

                'DBをチェック
                WW_RtnSts = MDL_M42_Main.m_clsSirsk.FncCheckDaijinHjo(.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, WW_SameHjoSirCd, WW_RetMsg)

                '--------------------------------------------
                '別コードの仕入先に既に登録がある場合
                '--------------------------------------------
                If WW_RtnSts = -100 Then
                    ' A result of -100 means another supplier in the database already uses this
                    ' Daijin code.
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, enmCol.DaijinHjo)

                    If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & WW_SameHjoSirCd & "」で既に使用されていますがよろしいですか？",
                                        "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Exit Try

                    Else
                        HideEditor(True)
                        ' Yes closes the editor, disables the form again and skips the in-list
                        ' search.
                        Me.Enabled = False
                    End If

                    '----------------------------------------------
                    '処理エラーの場合
                    '----------------------------------------------
                ElseIf WW_RtnSts < 0 Then
                    ' Any other negative is a failure reported in Finally.
                    Exit Try

                Else

                    '----------------------------------------------
                    'リスト内の他行と重複がないか確認
                    '----------------------------------------------
                    WW_HjoIdx = PI_HjoList.FindIndex(Function(item) item.rowIdx <> m_targetHjo.rowIdx And spdMaster.ActiveSheet.Cells(item.rowIdx, enmCol.DaijinHjo).Text = m_targetHjo.hjoCd)
                    ' Like the Bugyo helper, the predicate reads the Daijin cell of each entry's
                    ' row, so it works no matter which column filled hjoCd.
                    If WW_HjoIdx <> -1 Then
                        WW_SameHjoSirCd = .Cells(PI_HjoList(WW_HjoIdx).rowIdx, enmCol.Cd).Text & " " & .Cells(PI_HjoList(WW_HjoIdx).rowIdx, enmCol.Rm).Text
                        Me.Enabled = True
                        Me.ActiveControl = spdMaster
                        Call ShowEditor(PI_RowIdx, enmCol.DaijinHjo)

                        If MessageBox.Show("大蔵大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & WW_SameHjoSirCd & "」で既に使用されていますがよろしいですか？",
                                            "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            Exit Try

                        Else
                            HideEditor(True)
                            Me.Enabled = False
                        End If
                    End If

                End If

            End With

            ' Reached after a Yes answer or when no duplicate exists.
            ReturnCode = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_RetMsg = ex.Message + vbNewLine + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().ReflectedType.ToString + vbNewLine
            WW_RetMsg = WW_RetMsg + sf.GetMethod().Name

            Exit Try

        Finally

            '終了メッセージ編集
            If WW_RetMsg <> "" Then

                ' Shows a failure message or exception text, if any.
                MessageBox.Show(WW_RetMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

        Return ReturnCode
    End Function

End Class

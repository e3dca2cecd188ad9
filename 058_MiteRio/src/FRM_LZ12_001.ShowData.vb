' Builds the multi-sheet ledger grid and opens the matching input program when a row is
' double-clicked. SetSpdDefine prepares template sheet 0 with named styles, labels and hidden
' columns, and it must run before ShowData, because ShowData clones that template once for each
' warehouse/item pair that has data. ShowData fills each clone through HasseiSum or
' HasseiSum_Tanpin and the AddRow* helpers, then hides the template. The double-click handler maps
' the row's hidden data type to a program, checks permissions and program state, starts the
' executable, and polls ReadPgHandle until the program shows up in C14_ACTIVE_PG. Errors are
' passed as message strings and shown in Finally blocks, except in AddSpdRow, which leaves display
' to its caller.
Imports FarPoint.Win.Spread

Partial Public Class FRM_LZ12_001
    Inherits FRM_COM01_001

    'セルのスタイル

    '呼び出し先PG指定(入力画面)

    'スプレッドの列番号(営業)

    'スプレッドの列番号(整備)

    'シーク条件

'***** スプレッドイベント -->
    '***************************************************************************
    '  機能： セルのダブルクリック処理
    '  引数： なし
    '  戻値： なし
    '  備考：
    '***************************************************************************
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' The Finally block shows this message whenever it is non-empty when the Sub exits, so
        ' every early exit that leaves it blank is silent, and clearing it suppresses a second
        ' message box.
        Dim strErrMsg As String = ""
        Try

            '登録された
            Dim iRet As Integer
            Dim objParent As IntPtr
            Dim strPgId As String

            'バインド向け
            Dim strHyoka As String
            Dim strHyojiPgName As String
            Dim strExePath As String

            ' DataType is one of the columns that SetSpdDefine hides, but its cell Text is still
            ' readable here, read from the clicked row of the active sheet.
            Dim strEigyo As String = spdMain.ActiveSheet.Cells(e.Row, enmCol.DataType).Text

            ' Each known data type code maps to one target program, and the user needs either edit
            ' or view permission for that program's permission class. Without either, or for any
            ' other code, including an empty cell, the handler exits silently before the form is
            ' disabled.
            Select Case strEigyo
                Case "B"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_JyuInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_JYUINP_PGID
                    strHyojiPgName = "受注入力"
                    strExePath = m_exePath_JyuInp
                Case "5"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_URIINP_PGID
                    strHyojiPgName = "売上入力"
                    strExePath = m_exePath_UriInp
                Case "1"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_SIRINP_PGID
                    strHyojiPgName = "仕入入力"
                    strExePath = m_exePath_SirInp
                Case "711", "712"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_NskInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_NskInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_NSKINP_PGID
                    strHyojiPgName = "入出庫入力"
                    strExePath = m_exePath_NskInp
                Case "E10", "E11"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_KenInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_KenInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_KENINP_PGID
                    strHyojiPgName = "検収入力"
                    strExePath = m_exePath_KenInp
                Case "F10"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_SebInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_SebInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_SEBINP_PGID
                    strHyojiPgName = "整備完了入力"
                    strExePath = m_exePath_SebInp
                Case Else
                    'なにもしない
                    Exit Sub
            End Select

            ' The form is disabled with a wait cursor from here on, and only the Finally block
            ' restores both, which is why every later Exit Sub still leaves the form usable.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The data number is the document number passed as the last argument on the target
            ' program's command line.
            Dim strHassei_No As String = spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text
            ' An empty or "0" data number gives nothing to open, so the handler exits with no
            ' message because strErrMsg is still blank.
            If strHassei_No = "" Or strHassei_No = "0" Then
                Exit Sub
            End If

            '実行PGの呼び出しパラメーター
            strHyoka = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & strHassei_No
            'パラメータ：0
            '０：即時修正
            '２：０以外
            '　：削除サポート

            '起動前チェック：メニューPGの状態を判定
            '正常終了：戻り値 0
            '停止中：戻り値 1
            '保留中：戻り値 2
            'その他：戻り値 -1
            iRet = FK01_FncCheckHyojiPG(strPgId, objParent, strErrMsg)
            ' A negative state result exits, and the message shown is whatever
            ' FK01_FncCheckHyojiPG left in strErrMsg.
            If iRet < 0 Then
                Exit Sub
            Else
                ' A result of 15 is treated as the program already being displayed, and the user
                ' is told to close it first.
                If iRet = 15 Then
                    MessageBox.Show(strHyojiPgName & "は表示中です。先に閉じてください", "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            ' Both are passed ByRef and filled by FK01_FncEntry_PGID. F_BI01_TANID supplies the
            ' terminal name used in the message below.
            Dim F_BI01_DATETIME As String = ""
            Dim F_BI01_TANID As String = ""

            ' A non-zero result blocks the launch. A positive value is given a fixed message
            ' naming the other terminal, and a negative value keeps whatever message the call
            ' returned.
            iRet = FK01_FncEntry_PGID(strPgId, F_BI01_DATETIME, F_BI01_TANID, strErrMsg, False)
            If iRet <> 0 Then
                If iRet > 0 Then  '対象PGは起動済
                    strErrMsg = "他の端末で 『" & F_BI01_TANID & "』 が起動されているため、" & vbCrLf & _
                        "この端末で 『" & strHyojiPgName & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '呼び出されるPG
            If (Process.Start(strExePath, strHyoka) Is Nothing) = True Then
                ' Process.Start returns Nothing when no new process was started, so the launch
                ' failure text is put before any earlier message.
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            Else
                ' The loop waits for the started program to register its window in C14_ACTIVE_PG,
                ' checking every 100 ms. Only result 15 moves i forward, so there are at most 51
                ' checks, about 5.1 seconds, before the loop ends without a message. The UI thread
                ' is blocked while it waits.
                Dim i As Integer = 0
                Do While i <= 50
                    Threading.Thread.Sleep(100)
                    '終了するまで待機する
                    '終了したら抜ける。　タイミングを考慮してＬｏｏｐに入っているが、プロダクトに入れる場合は考慮が必要
                    iRet = ReadPgHandle(strPgId, strErrMsg)

                    ' A result of 0 means a row with a non-zero HWND exists for this program and
                    ' terminal. Any other result means ReadPgHandle has already shown its own
                    ' message box, and because strErrMsg is the same ByRef variable it is cleared
                    ' so Finally does not show it a second time.
                    Select Case iRet
                        Case 0
                            Exit Do
                        Case 15
                            i = i + 1
                        Case Else
                            '想定外
                            strErrMsg = ""
                            Exit Sub
                    End Select
                Loop


            End If

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with the declaring type
            ' and method name, to locate the failure.
            Dim objCurrentMthod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace() _
                               .GetFrame(0)                       '現在のメソッド情報
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objCurrentMthod.GetMethod().ReflectedType.ToString _
                      & vbCrLf & objCurrentMthod.GetMethod().Name       '現在のメソッド名

        Finally
            ' This runs on every exit path, including the early Exit Subs, and re-enables the form
            ' that was disabled before the launch.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***************************************************************************
    '  機能： 編集中PGのHWNDを取得するための関数
    '  引数： なし
    '  戻値： なし
    '  備考：
    '***************************************************************************
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim struSQL As String

        'DB用

        Dim dstMain As DataSet = Nothing

        Dim objCom01Err As Com01Def.Com01Err

        Try
            ' The result starts at -255, so every Exit Try taken before a branch below sets a
            ' value returns a failure.
            ReadPgHandle = -255
            PO_ErrMsg = ""
            ' Trimming first means an ID made only of spaces is rejected as missing.
            PI_PgId = Trim(PI_PgId)

            'チェック処理
            PO_ErrMsg = ""

            ' An empty ID returns -255 with a message, which the Finally block of this function
            ' shows.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'SQL文作成
            struSQL = ""
            ' The query matches only rows with a non-zero window handle for this program, this
            ' terminal and this company, so rows from other terminals never count.
            struSQL = struSQL & "SELECT HWND FROM C14_ACTIVE_PG "

            'Where部
            struSQL = struSQL & " WHERE"
            struSQL = struSQL & "   HWND <> 0 AND "
            ' Doubling single quotes keeps each value a plain literal inside the concatenated SQL
            ' string.
            struSQL = struSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            struSQL = struSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            struSQL = struSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            'DATASET作成
            dstMain = New DataSet
            ' Negative results from ExecuteAdapter mean the read failed. Com01Err.Inv means no row
            ' was found and returns 15. Any other value returns 0.
            objCom01Err = gcnnMain.ExecuteAdapter(struSQL, dstMain, "")

            If CInt(objCom01Err) < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try

            ElseIf objCom01Err = Com01Def.Com01Err.Inv Then
                '見つからない場合(未起動)
                ReadPgHandle = 15
                Exit Try
            Else
                '起動中(自端末)
                ReadPgHandle = 0
            End If

        Catch ex As Exception
            Dim objCurrentMthod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace() _
                                               .GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & objCurrentMthod.GetMethod().ReflectedType.ToString _
                        & vbCrLf & objCurrentMthod.GetMethod().Name
        Finally
            '終了処理
            If PO_ErrMsg <> "" Then
                ' The message is shown here, and the caller also gets the same text through the
                ' ByRef parameter, so callers clear it to avoid a second message box.
                MessageBox.Show(PO_ErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function
    '***************************************************************************
    '  機能： 初期データ表示
    '  引数： なし
    '  戻値： なし
    '  備考：
    '***************************************************************************
    Private Function ShowData() As Integer
        ' Per this method's Finally block, any non-empty message on exit is shown, including the
        ' cancel notice.
        Dim strErrMsg As String = ""
        ' HasseiSum refills this array for each pair. The product-unit branch reads it only when
        ' the result was not 100.
        Dim CompL_rowZan() As DataRow = Nothing
        Dim iRet As Integer
        Try
            ' Only the Return 0 at the end reports success, so any early Exit Function returns
            ' -255.
            ShowData = -255

            'データ取得処理

            Dim strSoukoCd As String = ""
            Dim strHinCd As String = ""

            ' m_spdRows is both the number of rows AddSpdRow adds at a time and the trailing
            ' frozen row count set on every sheet at the end.
            m_spdRows = C_SPD_ROWS

            Dim spdSheet As SheetView = Me.spdMain.ActiveSheet

            'プログレスバー表示
            MDL_LZ12_Main.m_frmSyori.SetBarValue(CType(m_dsZan.Tables(0).Rows.Count, Integer), 0, 0)

            For iLoop As Integer = 0 To m_dsZan.Tables(0).Rows.Count - 1

                'ユニークキー
                Dim drZan As DataRow = m_dsZan.Tables(0).Rows(iLoop)

                strSoukoCd = CStr(drZan.Item("SOUKO_CD"))
                strHinCd = CStr(drZan.Item("HIN_CD"))


                ' A result of 100 means no data for this pair, so no sheet is made. A negative
                ' result ends the whole display, and its message comes from HasseiSum.
                iRet = HasseiSum(strSoukoCd, strHinCd, CType(drZan.Item("START_ZAN_SUR"), Decimal), CompL_rowZan, strErrMsg)


                If iRet = 100 Then
                    'データなし
                Else
                    If iRet < 0 Then
                        Exit Function
                    Else
                        '---------------------------------------------------------
                        m_hinKei.Initialize()

                        m_hinKei.SoukoCd = Trim(CStr(drZan.Item("SOUKO_CD")))
                        m_hinKei.SoukoRm = Trim(CStr(drZan.Item("SOUKO_RM")))
                        m_hinKei.HinCd = Trim(CStr(drZan.Item("HIN_CD")))
                        m_hinKei.HinNm = Trim(CStr(drZan.Item("HIN_NM")))
                        m_hinKei.HinKm = Trim(CStr(drZan.Item("HIN_KM")))
                        m_hinKei.HinRm = Trim(CStr(drZan.Item("HIN_RM")))
                        m_hinKei.KanriNo = Trim(CStr(drZan.Item("KANRI_NO")))

                        m_hinKei.StartZan = CType(drZan.Item("START_ZAN_SUR"), Decimal)
                        m_hinKei.CurrentZan = m_hinKei.StartZan
                        m_hinKei.MiseibiSur = CType(drZan.Item("START_MI_SEIBI_SUR"), Decimal)

                        'シートのコピー
                        Dim objSheet As SheetView = Nothing

                        ' The template is deep-copied through Spread XML serialization, so each
                        ' new sheet keeps the styles, labels and hidden columns that SetSpdDefine
                        ' put on sheet 0.
                        objSheet = DirectCast(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), SheetView)

                        If objSheet Is Nothing Then
                            strErrMsg = "シートのコピーに失敗しました"
                            Exit Function
                        End If

                        With objSheet
                            ' The sheet name is made from the warehouse short name and the item
                            ' short name, and passed through SpdComm.CheckSameSheetNm together
                            ' with spdMain.
                            .SheetName = SpdComm.CheckSameSheetNm(spdMain, m_hinKei.SoukoRm & "_" & m_hinKei.HinRm, False, 0)
                            .Visible = True
                        End With

                        spdMain.Sheets.Add(objSheet)
                        ' The new sheet is made active because the row writers, such as AddSpdRow,
                        ' write to spdMain.ActiveSheet.
                        spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                        spdMain.ActiveSheet.Columns(enmCol.KanriNo).Label = FK01.gstrKIKAKU_TITLE

                        '行削除
                        spdMain.ActiveSheet.RowCount = 0

                        ' When ZaikoHyoji is 0, only the unit price column is hidden. Any other
                        ' value hides the seven lending, inspection, maintenance, available and
                        ' start-date columns instead.
                        If CInt(MDL_LZ12_Main.m_Joken.ZaikoHyoji) = 0 Then
                            '在庫ありのみ on の場合、実在庫、代表誤差を非表示
                            spdMain.ActiveSheet.Columns(enmCol.Tanka).Visible = False
                        Else
                            'すべて表示の場合、月初、現在数量,最終検収日列を非表示にする
                            spdMain.ActiveSheet.Columns(enmCol.KasiSur).Visible = False
                            spdMain.ActiveSheet.Columns(enmCol.KenSur).Visible = False
                            spdMain.ActiveSheet.Columns(enmCol.KenSebSur).Visible = False
                            spdMain.ActiveSheet.Columns(enmCol.SebSur).Visible = False
                            spdMain.ActiveSheet.Columns(enmCol.ZanMiseibi).Visible = False
                            spdMain.ActiveSheet.Columns(enmCol.KasiKanou).Visible = False
                            spdMain.ActiveSheet.Columns(enmCol.StartYmd).Visible = False
                        End If

                        '前残り行出力
                        iRet = AddRowKurikosi(False, strErrMsg)
                        ' The item-level carry-over row is written (flag False) before any unit or
                        ' detail rows.
                        If iRet < 0 Then
                            Exit Function
                        End If

                        ' In per-unit mode, units of this warehouse and item are taken from the
                        ' Tanpin table in KANRI_NO order. Each unit gets its own carry-over,
                        ' detail and total rows (flag True), and units whose HasseiSum_Tanpin
                        ' result is 100 get no rows.
                        If MDL_LZ12_Main.m_Joken.Tyohyo = TyohyoSyu.CdTanpin Then
                            '単品単位帳票の場合

                            Dim dsTanpin() As DataRow = m_dsZan.Tables("Tanpin").Select("SOUKO_CD ='" & Replace(m_hinKei.SoukoCd, "'", "''") & "' AND HIN_CD = '" & Replace(m_hinKei.HinCd, "'", "''") & "'", "KANRI_NO ASC")
                            ' m_tanpinKei is reset for each unit and starts from that unit's own
                            ' opening and unmaintained quantities.
                            For lp1 As Integer = 0 To dsTanpin.Length - 1
                                m_tanpinKei.Initialize()
                                m_tanpinKei.SoukoCd = m_hinKei.SoukoCd
                                m_tanpinKei.HinCd = m_hinKei.HinCd
                                m_tanpinKei.KanriNo = Trim(CStr(dsTanpin(lp1).Item("KANRI_NO")))
                                m_tanpinKei.StartZan = CType(dsTanpin(lp1).Item("START_ZAN_SUR"), Decimal)
                                m_tanpinKei.CurrentZan = m_tanpinKei.StartZan
                                m_tanpinKei.MiseibiSur = CType(dsTanpin(lp1).Item("START_MI_SEIBI_SUR"), Decimal)


                                Dim tanpin_CompL_rowZan() As DataRow = Nothing
                                ' The array for this unit is filled by HasseiSum_Tanpin, starting
                                ' from the unit's opening quantity.
                                iRet = HasseiSum_Tanpin(m_tanpinKei, m_tanpinKei.StartZan, tanpin_CompL_rowZan, strErrMsg)

                                If iRet = 100 Then
                                    'データなし
                                Else
                                    If iRet < 0 Then
                                        Exit Function
                                    End If

                                    '前残り行出力
                                    iRet = AddRowKurikosi(True, strErrMsg)
                                    If iRet < 0 Then
                                        Exit Function
                                    End If


                                    '取得したデータを使ってスプレッドに出力する
                                    For iLp1 As Integer = 0 To tanpin_CompL_rowZan.Length - 1
                                        '加算項目設定。
                                        Call AddKei_HasseiSur(tanpin_CompL_rowZan(iLp1))

                                        '出力判定
                                        Dim bShowSyain As Boolean = True
                                        Dim bShowNisugata As Boolean = True
                                        Dim bShowTanka As Boolean = True
                                        ' The three display flags start True for every detail row.
                                        ' HyojiHantei receives the whole array and the row index,
                                        ' and the flags are then passed to AddRowMeisai.
                                        Call HyojiHantei(tanpin_CompL_rowZan, iLp1, bShowSyain, bShowNisugata, bShowTanka)

                                        '明細行出力
                                        iRet = AddRowMeisai(tanpin_CompL_rowZan(iLp1), bShowSyain, bShowNisugata, bShowTanka, strErrMsg)
                                        If iRet < 0 Then
                                            Exit Function
                                        End If

                                    Next iLp1

                                    '計行出力
                                    iRet = AddRowKei(True, strErrMsg)
                                    If iRet < 0 Then
                                        Exit Function
                                    End If
                                End If

                            Next
                        ElseIf CompL_rowZan.Length <> 0 Then
                            '製品単位帳票の場合
                            '取得したデータを使ってスプレッドに出力する
                            For iLp1 As Integer = 0 To CompL_rowZan.Length - 1
                                '加算項目設定。
                                Call AddKei_HasseiSur(CompL_rowZan(iLp1))

                                '出力判定
                                Dim bShowSyain As Boolean = True
                                Dim bShowNisugata As Boolean = True
                                Dim bShowTanka As Boolean = True
                                Call HyojiHantei(CompL_rowZan, iLp1, bShowSyain, bShowNisugata, bShowTanka)

                                '明細行出力
                                iRet = AddRowMeisai(CompL_rowZan(iLp1), bShowSyain, bShowNisugata, bShowTanka, strErrMsg)
                                If iRet < 0 Then
                                    Exit Function
                                End If

                            Next iLp1

                        End If

                        '計行出力
                        iRet = AddRowKei(False, strErrMsg)
                        If iRet < 0 Then
                            Exit Function
                        End If

                    End If

                End If

                '---------------------------------------------------------

                'プログレスバーUP
                MDL_LZ12_Main.m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form handle a click on its cancel button before the
                ' check below.
                Application.DoEvents()

                'プログレスバーの「中止」ボタンが押されていないか
                If MDL_LZ12_Main.m_frmSyori.CancelClicked = True Then
                    ' Cancelling ends with this notice, and the sheets already added stay in
                    ' spdMain.
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next iLoop
            ' Every sheet, the template included, gets the same trailing frozen row count.
            For iLoop As Integer = 0 To spdMain.Sheets.Count - 1
                spdMain.Sheets(iLoop).FrozenTrailingRowCount = m_spdRows
            Next

            ' The template is hidden only after all copies exist, since each copy was made from
            ' it.
            Me.spdMain.Sheets(0).Visible = False

            'フォーカスセット
            If spdMain.Sheets.Count > 1 Then
                ' Index 1 is the first generated sheet, because sheet 0 is the hidden template.
                spdMain.ActiveSheetIndex = 1
            End If

            Return 0

        Catch ex As Exception
            Dim objCurrentMthod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace() _
                               .GetFrame(0)                       '現在のメソッド情報
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objCurrentMthod.GetMethod().ReflectedType.ToString _
                      & vbCrLf & objCurrentMthod.GetMethod().Name       '現在のメソッド名

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Function

    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Try
            ' The result stays -255 unless every style registration succeeds and Return 0 is
            ' reached.
            SetSpdDefine = -255

            ' Sheet tabs are needed at the bottom because ShowData makes one tab for each
            ' warehouse/item pair.
            Me.spdMain.TabStripPlacement = TabStripPlacement.Bottom 'シートタブは下に表示し固定化して左に寄せる

            'フォーカス セルの色を設定する (ブロックモードの表示)
            SpdComm.SetFocusIndicator(Me.spdMain)
            'イベントコントロール宣言

            SpdComm.ChangeInputmap(Me.spdMain)

            '参照方法(A1形式)
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1

            '操作モードを全体設定
            spdMain.Sheets(0).OperationMode = OperationMode.Normal

            '行ヘッダー非表示
            spdMain.Sheets(0).RowHeader.Visible = False

            ' Each named-style helper returns non-zero on failure and fills strErrMsg, which the
            ' Finally block then shows.
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then : Exit Function : End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then : Exit Function : End If
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then : Exit Function : End If
            ' The general currency style has 0 decimals. The unit price and quantity styles below
            ' take their decimal places from FK01 settings, and all share the same ±99999999999999
            ' range.
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then : Exit Function : End If
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then : Exit Function : End If
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then : Exit Function : End If

            ' Columns DataType through MeiSeq are hidden as one range. The double-click handler
            ' still reads the DataType text.
            spdMain.Sheets(0).Columns(enmCol.DataType, enmCol.MeiSeq).Visible = False
            ' vbCr & vbLf splits the header into two lines, and every clone gets these labels
            ' because ShowData copies sheet 0.
            spdMain.Sheets(0).Columns(enmCol.KenSur).Label = "検収" & vbCr & vbLf & "引取"
            spdMain.Sheets(0).Columns(enmCol.MessonSur).Label = "滅失" & vbCr & vbLf & "全損"
            spdMain.Sheets(0).Columns(enmCol.KenSebSur).Label = "検収" & vbCr & vbLf & "整備"
            spdMain.Sheets(0).Columns(enmCol.SebSur).Label = "整備" & vbCr & vbLf & "完了"

            spdMain.Sheets(0).Columns(enmCol.KasiKanou).Label = "貸出" & vbCr & vbLf & "可能数"



            Return 0

        Catch ex As Exception
            Dim objCurrentMthod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace() _
                               .GetFrame(0)                       '現在のメソッド情報
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & objCurrentMthod.GetMethod().ReflectedType.ToString _
                      & vbCrLf & objCurrentMthod.GetMethod().Name       '現在のメソッド名

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Function

    '追加行数


    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        ' Adds m_spdRows formatted rows to the end of the active sheet. It returns 0 on success
        ' and -255 otherwise, with the text in PO_ErrMsg for the caller to show.
        Dim iRet As Integer
        Dim iLastRow As Integer

        Try
            AddSpdRow = -255
            PO_ErrMsg = ""


            Dim csMain As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

            ' The old row count is the index of the first new row.
            iLastRow = csMain.RowCount

            'スプレット行追加、書式設定など
            csMain.RowCount = csMain.RowCount + m_spdRows

            ' The whole new block gets the text style first, and specific columns are then given
            ' their own styles.
            csMain.Cells(iLastRow, 0, csMain.RowCount - 1, csMain.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            ' This equals iLastRow. For example, RowCount 10 with m_spdRows 2 gives rows 10 and
            ' 11, and only row 10 gets the numeric styles below.
            Dim iRow As Integer = csMain.RowCount - m_spdRows

            csMain.Cells(iRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
            csMain.Cells(iRow, enmCol.Tanka).StyleName = C_STYLENAME_TANKA
            csMain.Cells(iRow, enmCol.KasiSur).StyleName = C_STYLENAME_SUR
            csMain.Cells(iRow, enmCol.UriSur).StyleName = C_STYLENAME_SUR
            csMain.Cells(iRow, enmCol.KenSur).StyleName = C_STYLENAME_SUR '検収数-引取
            csMain.Cells(iRow, enmCol.MessonSur).StyleName = C_STYLENAME_SUR '検収数-滅失全損
            csMain.Cells(iRow, enmCol.KenSebSur).StyleName = C_STYLENAME_SUR '検収数-整備
            csMain.Cells(iRow, enmCol.SebSur).StyleName = C_STYLENAME_SUR '整備完了数

            csMain.Cells(iRow, enmCol.SirSur).StyleName = C_STYLENAME_SUR
            csMain.Cells(iRow, enmCol.NyuSyuSur).StyleName = C_STYLENAME_SUR
            csMain.Cells(iRow, enmCol.ZanSur).StyleName = C_STYLENAME_SUR
            csMain.Cells(iRow, enmCol.ZanMiseibi).StyleName = C_STYLENAME_SUR
            csMain.Cells(iRow, enmCol.KasiKanou).StyleName = C_STYLENAME_SUR '貸出可能数

            '罫線描画

            iRet = SpdWriteKeisen(False, iLastRow, 0, m_spdRows, csMain.ColumnCount, True, False, False, False)
            ' A negative border result returns -255, and PO_ErrMsg is left empty.
            If iRet < 0 Then
                '想定外
                Exit Try
            End If

            csMain = Nothing

            ' The result is set to 0 only after the rows are styled and the borders are drawn.
            AddSpdRow = 0

        Catch ex As Exception
            Dim objCurrentMthod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace() _
                               .GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & objCurrentMthod.GetMethod().ReflectedType.ToString _
                   & vbCrLf & objCurrentMthod.GetMethod().Name

        End Try

    End Function

End Class

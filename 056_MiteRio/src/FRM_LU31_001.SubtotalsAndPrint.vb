' Builds subtotal and carry-forward rows in the form's spread and writes the customer ledger to an
' Excel template through VBReport. PrintData_S walks one balance row per SEQSK_CD from m_dsZan and
' selects that customer's detail rows. PrintData_T walks every detail row of m_ds in one sorted
' pass and breaks on TOKSK_CD. Both call MakeNewPage for each customer and emit detail, slip-total
' and customer-total rows through PrintRowMeisai and PrintRowKei. Running totals are kept in the
' shared m_denKei (slip) and m_tokKei (customer); each slip break calls CalcAddTokKei and then
' re-initializes m_denKei with m_tokKei.UriCurrentZan as its start. Functions return 0 on success
' and -255 on failure.
Imports System.Text
Imports AdvanceSoftware.VBReport
Partial Public Class FRM_LU31_001
    Inherits FRM_COM01_001
#Region "定数"
#End Region

#Region "変数"
#End Region

#Region "データセットを使う変数"

#End Region

#Region "コントロール"
#End Region

#Region "小計表示"
    ''' <summary>
    ''' Fills the last C_SPD_ROWS rows after AddSpdRow with a total. The first row uses enmCol1
    ''' columns and the second uses enmCol2 columns. PI_AllKei True draws the customer total from
    ''' m_tokKei; False draws the slip subtotal from m_denKei. Errors come back in PO_ErrMsg with
    ''' -255 and are not shown here.
    ''' </summary>
    Private Function AddRowKei(PI_AllKei As Boolean, ByRef PO_ErrMsg As String) As Integer
        '----------------------------------------------------------------------
        '機能    小計行を生成する
        '引数    PI_AllKei       IN      総合計フラグ
        '        PO_ErrMsg       OUT     エラーの場合メッセージ返却
        '返り値  異常：-255  正常:0 
        '備考    
        '----------------------------------------------------------------------
        Dim wRowIdx As Integer
        Dim wKei As KeiStruct
        Dim RtnCd As Integer = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                ' On failure PO_ErrMsg keeps what AddSpdRow set, and RtnCd stays -255.
                If AddSpdRow(PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' Top row of the added block; the two-row layout writes to wRowIdx and wRowIdx +
                ' 1. Example: 10 rows and C_SPD_ROWS 2 give wRowIdx 8, so rows 8 and 9 are filled.
                wRowIdx = .RowCount - C_SPD_ROWS

                '小計行色つけ
                If PI_AllKei Then
                    ' Colours every column from wRowIdx down to the last row.
                    .Cells(wRowIdx, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                    .Cells(wRowIdx, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                Else
                    .Cells(wRowIdx, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = Color.Blue
                End If

                If PI_AllKei Then
                    wKei = m_tokKei
                Else
                    wKei = m_denKei   '得意先内小計
                End If

                .Cells(wRowIdx, enmCol1.DataType).Value = wKei.DataType  '05 は日付の"目"で"06"は日付の無い"合"

                ' Tax, outstanding amount, clear date and sales amounts are filled only for the
                ' customer total or for type "5" subtotals. Type "6" subtotals get the deposit
                ' amount below instead.
                If PI_AllKei Or wKei.DataType = "5" Then  '日付の"目"
                    '課税ありの場合は税計算処理（増減額合計で処理）
                    If Not wKei.TaxProcFl = genmTaxProcFl.Nasi Then
                        ' Tax is sales tax plus adjustment tax. For in-slip taxation it is wrapped
                        ' in parentheses, e.g. UriZei 800 and GenZei -100 give "(700)"; otherwise
                        ' the cell shows "700".
                        If wKei.TaxProcFl = genmTaxProcFl.DenUti Then
                            '伝票内課税の場合()で囲う
                            .Cells(wRowIdx, enmCol1.Zei).Value = "(" & Format(wKei.UriZei + wKei.GenZei, "#,##0") & ")"
                        Else
                            .Cells(wRowIdx, enmCol1.Zei).Value = Format(wKei.UriZei + wKei.GenZei, "#,##0")
                        End If
                    End If

                    If wKei.MiKesiKin <> 0 Then
                        ' A zero amount is left blank.
                        .Cells(wRowIdx + 1, enmCol2.MiKesiKin).Value = wKei.MiKesiKin
                    End If

                    If wKei.Genkake_Fl = FKDef.genmGenKakeFl.Kake Then
                        '現掛
                        '消込予定日が他にある場合は"他"をつける
                        If wKei.ExistOtherKesiYmd Then
                            ' "他" is appended when ExistOtherKesiYmd reports more than one
                            ' scheduled clear date behind this total.
                            .Cells(wRowIdx, enmCol1.KesiYmd).Value = Com06.Com06_DayFmt(wKei.KesiYmd) & "他"
                        Else
                            .Cells(wRowIdx, enmCol1.KesiYmd).Value = Com06.Com06_DayFmt(wKei.KesiYmd)
                        End If
                    End If
                End If

                If Not PI_AllKei Then
                    .Cells(wRowIdx + 1, enmCol2.HinNm).Value = ChrW(&HFF0A) & ChrW(&H3000) & wKei.KeiNm & " (" & wKei.DenNo & ")計" & ChrW(&H3000) & ChrW(&HFF0A)
                Else
                    .Cells(wRowIdx + 1, enmCol2.HinNm).Value = ChrW(&HFF0A) & ChrW(&H3000) & wKei.KeiNm & "計" & ChrW(&H3000) & ChrW(&HFF0A)
                End If

                If PI_AllKei Or wKei.DataType = "5" Then  '日付の"目"
                    ' The sales column shows tax-included sums for in-slip taxation and
                    ' tax-excluded sums otherwise. The UriZeikomi column always recomputes
                    ' tax-excluded plus tax.
                    If wKei.TaxProcFl = genmTaxProcFl.DenUti Then    '伝票内課税

                        .Cells(wRowIdx + 1, enmCol2.UriKin).Value = wKei.UriZeikomi + wKei.GenZeikomi

                    Else

                        .Cells(wRowIdx + 1, enmCol2.UriKin).Value = wKei.UriZeiOff + wKei.GenZeiOff

                    End If

                    ' Example: UriZeiOff 10000, GenZeiOff -1000, UriZei 1000 and GenZei -100 give
                    ' 9900.
                    .Cells(wRowIdx + 1, enmCol2.UriZeikomi).Value = (wKei.UriZeiOff + wKei.GenZeiOff) + (wKei.UriZei + wKei.GenZei)

                End If

                ' The deposit is shown sign-flipped, so a stored UriNykKin of -5000 displays as
                ' 5000. The balance below adds UriNykKin as stored, e.g. start 10000 +
                ' tax-included 3300 + (-5000) = 8300.
                If PI_AllKei Or wKei.DataType = "6" Then  '日付の"合"
                    '入金額
                    .Cells(wRowIdx + 1, enmCol2.NykKin).Value = wKei.UriNykKin * -1
                End If

                '売掛残高
                .Cells(wRowIdx + 1, enmCol2.UriZandaka).Value = wKei.UriStartZan + wKei.UriZeikomi + wKei.UriNykKin

                'データNo
                'ワーク出力項目
                .Cells(wRowIdx + 1, enmCol2.DataNo).Value = wKei.DataNo

            End With

            ' Reached only when every cell write succeeded.
            RtnCd = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message gives this class and method name after the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try
        Return RtnCd
    End Function
#End Region

#Region "繰越行追加"
    ''' <summary>
    ''' Appends a spread block for the customer's carry-forward line. It has a blank data type, a
    ''' label pushed right by fourteen ideographic spaces before "【繰越】", m_tokKei.UriStartZan in the
    ''' balance column, and DataNo 0. m_tokKei must already hold the current customer.
    ''' </summary>
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        '----------------------------------------------------------------------
        '機能    繰越行を生成する
        '引数    PO_ErrMsg       OUT     エラーの場合メッセージ返却
        '返り値  異常：-255  正常:0 
        '備考    
        '----------------------------------------------------------------------
        Dim wRowIdx As Integer
        Dim RtnCd As Integer = -255
        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                If AddSpdRow(PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' Same top-row calculation as AddRowKei.
                wRowIdx = .RowCount - C_SPD_ROWS

                'ワーク出力項目
                .Cells(wRowIdx, enmCol1.DataType).Value = ""

                .Cells(wRowIdx + 1, enmCol2.HinNm).Value = ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) _
                    & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & ChrW(&H3000) & "【繰越】"

                ' Only the balance column is filled; the amount columns stay empty.
                .Cells(wRowIdx + 1, enmCol2.UriZandaka).Value = m_tokKei.UriStartZan

                'データNo
                'ワーク出力項目
                .Cells(wRowIdx + 1, enmCol2.DataNo).Value = 0

            End With

            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try
        Return RtnCd
    End Function
#End Region

#Region "線を書く"
    ''' <summary>
    ''' Draws borders on a spread range of PI_RowCount rows by PI_ColCoount columns starting at
    ''' (PI_TopRow, PI_LeftCol). An outer side is drawn only when its flag is set. With PI_Kei, top
    ''' and bottom use style 13; otherwise top uses 1 and bottom uses 6. Left and right always use
    ''' 6. Errors are shown in a message box here, and the caller only gets -255.
    ''' </summary>
    Private Function SpdWriteKeisen(PI_Kei As Boolean, PI_TopRow As Integer, PI_LeftCol As Integer,
                                    PI_RowCount As Integer, PI_ColCoount As Integer,
                                    PI_LineTop As Boolean, PI_LineLeft As Boolean, PI_LineRight As Boolean, PI_LineBottom As Boolean) As Integer
        Dim wEmsg As String = ""
        Dim RtnCd As Integer = -255
        Try
            ' A side whose flag is off stays Nothing and is handed to ComplexBorder as Nothing.
            Dim TopBorder As FarPoint.Win.ComplexBorderSide = Nothing
            Dim LeftBorder As FarPoint.Win.ComplexBorderSide = Nothing
            Dim RightBorder As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BottomBorder As FarPoint.Win.ComplexBorderSide = Nothing


            With spdMain.ActiveSheet

                Dim aRange As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                '線を定義する
                If PI_LineTop Then
                    If PI_Kei Then
                        TopBorder = New FarPoint.Win.ComplexBorderSide(CType(13, FarPoint.Win.ComplexBorderSideStyle))
                    Else
                        TopBorder = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If
                If PI_LineLeft Then
                    LeftBorder = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineRight Then
                    RightBorder = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineBottom Then
                    If PI_Kei Then
                        BottomBorder = New FarPoint.Win.ComplexBorderSide(CType(13, FarPoint.Win.ComplexBorderSideStyle))
                    Else
                        BottomBorder = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If

                ' Argument order is left, top, right, bottom.
                .SetOutlineBorder(aRange, New FarPoint.Win.ComplexBorder(LeftBorder, TopBorder, RightBorder, BottomBorder))

                '内枠定義
                Dim InsideBorder As FarPoint.Win.ComplexBorderSide = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))

                ' Inner lines use style 1 in the first (left) position only; the other three inner
                ' sides are Nothing.
                .SetInsideBorder(aRange, New FarPoint.Win.ComplexBorder(InsideBorder, CType(Nothing, FarPoint.Win.ComplexBorderSide), CType(Nothing, FarPoint.Win.ComplexBorderSide), CType(Nothing, FarPoint.Win.ComplexBorderSide)))

            End With

            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wEmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If wEmsg <> "" Then
                MessageBox.Show(wEmsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCd
    End Function
#End Region

#Region "データ印刷"

#Region "得意先単位 処理"
    ''' <summary>
    ''' Prints one page group per balance row of m_dsZan. Each customer gets a new page, a
    ''' carry-forward row, slip details and/or slip subtotals depending on m_Joken.DenKei, and a
    ''' customer total. PI_ForExcel goes to MakeNewPage, which then renames the output sheet to the
    ''' customer code. Cancelling or any print failure leaves -255 and shows wEmsg.
    ''' </summary>
    Private Function PrintData_S(PI_ForExcel As Boolean) As Integer
        Dim wEmsg As String = ""
        Dim dtWork As DataTable
        Dim dtWorkZan As DataTable
        Dim drWork() As DataRow
        Dim RtnCd As Integer = -255
        Try

            dtWork = m_ds.Tables(0)
            dtWorkZan = m_dsZan.Tables(0)

            With XlsxReport1

                'フォームの明細件数プログレスバーの最大値を決定する
                m_frmSyori.SetBarValue(dtWorkZan.Rows.Count, 0, 0)

                '帳票ファイル名を設定する
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                '複数のレポートファイルを出力するレポート作成開始
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)

                '１つのレポートファイル内に複数のページを出力する
                .Report.File()

                '↓ページの開始のコマンドが出力されるが日付などはここで出力される（帳票にその項目がなくても）。
                'シート名指定の場合はここで指定
                .Page.Start(m_Design_ShtNm, "1")

                '1ページ目のタイトル行も印刷する様に設定
                .Page.Repeat(1, m_Design_PageRow)

                ' MakeNewPage increments m_outPageCount and skips the page break only when it
                ' becomes 1. Resetting it here makes the first printed customer use the page
                ' opened above.
                m_xlsOutRowCount = 0 'エクセル出力行数初期化      
                m_outPageCount = 0 '出力ページ数を初期化する

                ' The progress maximum is this row count. CountUp runs once per iteration,
                ' including for skipped customers.
                For ii As Integer = 0 To dtWorkZan.Rows.Count - 1
                    Dim DR2 As DataRow = dtWorkZan.Rows(ii)

                    '--------------------------------------------
                    'Dataviewにより配列取得
                    '
                    'ＳＯＲＴ
                    '得意先、得意先枝番、伝票日付、伝票番号、データNo、行番号
                    'そして集計区分、データNo
                    '--------------------------------------------
                    drWork = Nothing
                    ' With chkGenbaJun, rows are ordered by TOKSK_CD and GENBA_CD before the date;
                    ' otherwise date order comes first. The filter matches this balance row's
                    ' SEQSK_CD as a quoted string.
                    If m_Joken.chkGenbaJun Then
                        drWork = dtWork.Select("SEQSK_CD = '" & DR2("SEQSK_CD") & "' ",
                                               "TOKSK_CD, GENBA_CD, DEN_YMD, SORT_KEY, DEN_NO, DATA_NO, LINE_NO, GYO_SYU_FL")
                    Else
                        drWork = dtWork.Select("SEQSK_CD = '" & DR2("SEQSK_CD") & "' ",
                                               "DEN_YMD, SORT_KEY, DEN_NO, DATA_NO, LINE_NO, GYO_SYU_FL")
                    End If

                    'データがない得意先除外（更新日付も新しくない）追加(2015/09/24)
                    If m_Joken.Jogai_Hassei0 And (drWork Is Nothing OrElse drWork.Length = 0) Then
                        ' With Jogai_Hassei0 set, a customer without detail rows is dropped before
                        ' HanteiJogai is asked.
                        GoTo nextCount
                    End If

                    ' Tells HanteiJogai whether this customer has any detail rows.
                    Dim sKanJoken As Boolean
                    If drWork Is Nothing Then
                        sKanJoken = False
                    ElseIf drWork.Length = 0 Then
                        sKanJoken = False
                    Else
                        sKanJoken = True
                    End If

                    '除外判定
                    If HanteiJogai(DR2, sKanJoken, wEmsg) Then
                        GoTo nextCount
                    End If

                    ' Loads the customer into m_tokKei from balance row DR2 before MakeNewPage and
                    ' PrintRowKurikosi, both of which read it.
                    m_tokKei.Initialize(False, DR2, 0)

                    '新ページに出力（繰越行は必ず出力)　繰越計算は 得意先ブレイク時に行われているはず！
                    If MakeNewPage(PI_ForExcel, wEmsg) < 0 Then Exit Try

                    '繰越行を出力
                    If PrintRowKurikosi(wEmsg) < 0 Then Exit Try

                    ' A customer with no detail rows still gets a carry-forward row and, through
                    ' nextTok, a customer total.
                    If drWork Is Nothing OrElse drWork.Length = 0 Then
                        m_denKei.Initialize(True, Nothing, 0)
                        GoTo nextTok
                    End If

                    ' Primes the first slip with the opening balance. The loop re-initializes it
                    ' at ix = 0 after calling CalcAddTokKei.
                    m_denKei.Initialize(True, drWork(0), m_tokKei.UriStartZan)

                    ' A row with the same DATA_TYPE and DATA_NO as the previous row is another
                    ' line of the same slip; any change starts a new slip.
                    For ix As Integer = 0 To drWork.Length - 1

                        Dim wDr1 As DataRow
                        wDr1 = Nothing
                        wDr1 = drWork(ix)

                        Dim wDr1_Pre As DataRow = Nothing


                        If ix <> 0 Then
                            wDr1_Pre = drWork(ix - 1)
                        End If

                        '=======================================
                        'DataNo値が前行と同一ならスキップ
                        '=======================================
                        If ix <> 0 _
                            AndAlso (CStr(wDr1_Pre("DATA_TYPE")) = CStr(wDr1("DATA_TYPE")) _
                            And CStr(wDr1_Pre("DATA_NO")) = CStr(wDr1("DATA_NO"))) Then
                            ' For a continuation line, Denpyo mode prints nothing and other modes
                            ' print it through PrintRowMeisai. Either way control jumps to
                            ' OK_NEXT2, so the line is still added to the slip total. A print
                            ' failure falls through to Exit Try.
                            If m_Joken.DenKei = DenpyoKei.Denpyo OrElse PrintRowMeisai(wDr1, wEmsg) >= 0 Then
OK_NEXT1:
                                GoTo OK_NEXT2
                            End If
                            Exit Try
                        End If


                        '=======================================
                        '伝票内合計行出力(ブレイク時)
                        '=======================================
                        If ix <> 0 Then
                            ' At ix = 0 no slip precedes, so a subtotal is printed only at later
                            ' breaks, and never in Meisai mode.
                            If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                If PrintRowKei(False, wEmsg) < 0 Then Exit Try
                            End If
                        End If
                        '伝票内合計計算（ブレイク時）、入力時リセット
                        CalcAddTokKei()
                        ' Order matters here. CalcAddTokKei runs while m_denKei still holds the
                        ' finished slip, and only then does the new slip start from
                        ' m_tokKei.UriCurrentZan.
                        m_denKei.Initialize(True, wDr1, m_tokKei.UriCurrentZan)

                        '=======================================
                        '伝票内明細行出力
                        '=======================================
                        If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                            If PrintRowMeisai(wDr1, wEmsg) < 0 Then Exit Try
                        End If
' Both the first line of a slip and its continuation lines reach the slip accumulation here.
OK_NEXT2:
                        '--------------------------------------
                        '伝票計計算
                        '--------------------------------------
                        CalcAddDenKei(wDr1)
                    Next

                    '=======================================
                    '伝票内合計行出力
                    '=======================================
                    If m_Joken.DenKei <> DenpyoKei.Meisai Then
                        ' Closes the customer's last slip after the loop.
                        If PrintRowKei(False, wEmsg) < 0 Then Exit Try

                    End If

' Also the jump target for customers without detail rows.
nextTok:
                    '得意先小計エリアクリア
                    CalcAddTokKei()

                    '=======================================
                    '得意先小計行出力
                    '=======================================
                    If PrintRowKei(True, wEmsg) < 0 Then Exit Try

' Skipped customers still advance the progress bar and check for cancel.
nextCount:
                    'プログレスバーカウントアップ
                    m_frmSyori.CountUp(0)
                    '処理中断の確認
                    Application.DoEvents() 'メッセージがある場合かならずメッセージの処理を行うメソッドを呼ぶ

                    ' A cancel leaves RtnCd at -255; Finally still ends the report and shows the
                    ' message.
                    If m_frmSyori.CancelClicked Then
                        wEmsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next


                .Page.End()
                .Report.End()

            End With

            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wEmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Ends the page and report on every exit path, including cancel and exceptions. Any
            ' exception from these calls is ignored so the message box below is still reached.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If wEmsg <> "" Then
                MessageBox.Show(wEmsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCd
    End Function
#End Region

#Region "得意先単位 処理"
    ''' <summary>
    ''' Single-pass variant. All rows of m_ds are sorted with TOKSK_CD first, and a change of
    ''' TOKSK_CD closes the previous customer and opens a new page. No carry-forward row is printed,
    ''' and the progress bar counts detail rows rather than customers.
    ''' </summary>
    Private Function PrintData_T(PI_ForExcel As Boolean) As Integer
        Dim wEmsg As String = ""
        Dim dtWork As DataTable
        Dim drWork() As DataRow
        Dim RtnCd As Integer = -255
        Try

            dtWork = m_ds.Tables(0)


            With XlsxReport1

                'フォームの明細件数プログレスバーの最大値を決定する
                m_frmSyori.SetBarValue(dtWork.Rows.Count, 0, 0)
                '帳票ファイル名を設定する
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                '複数のレポートファイルを出力するレポート作成開始
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), C_XLS_SHEET_NM)

                '１つのレポートファイル内に複数のページを出力する
                .Report.File()

                '↓ページの開始のコマンドが出力されるが日付などはここで出力される（帳票にその項目がなくても）。
                'シート名指定の場合はここで指定
                .Page.Start(m_Design_ShtNm, "1")

                '1ページ目のタイトル行も印刷する様に設定
                .Page.Repeat(1, m_Design_PageRow)

                m_xlsOutRowCount = 0 'エクセル出力行数初期化
                m_outPageCount = 0 '出力ページ数を初期化する

                '--------------------------------------------
                'Dataviewにより配列取得
                '
                'ＳＯＲＴ
                '得意先、得意先枝番、伝票日付、伝票番号、データNo、行番号
                'そして集計区分、データNo
                '--------------------------------------------
                drWork = Nothing
                If m_Joken.chkGenbaJun Then
                    ' An empty filter selects every row.
                    drWork = dtWork.Select("",
                                           "TOKSK_CD, GENBA_CD, DEN_YMD, SORT_KEY, DEN_NO, DATA_NO, LINE_NO, GYO_SYU_FL")
                Else
                    drWork = dtWork.Select("",
                                           "TOKSK_CD,  DEN_YMD, SORT_KEY, DEN_NO, DATA_NO, LINE_NO, GYO_SYU_FL")
                End If

                ' Customer fields are set from the first row here; the loop sets them again at ix
                ' = 0.
                m_tokKei.Initialize(False, Nothing, 0)

                m_tokKei.SeqskCd = Trim(drWork(0)("TOKSK_CD"))
                m_tokKei.SeqskRm = Trim(drWork(0)("TOKSK_RM"))
                m_tokKei.TaxProcFl = drWork(0)("TAX_PROC_FL")
                m_tokKei.KeiNm = Trim(drWork(0)("TOKSK_RM"))
                m_tokKei.TokskNm1 = Trim(drWork(0)("TOKSK_NM1"))
                m_tokKei.TokskNm2 = Trim(drWork(0)("TOKSK_NM2"))
                m_denKei.Initialize(True, drWork(0), m_tokKei.UriStartZan)

                For ix As Integer = 0 To drWork.Length - 1
                    Dim wDr1 As DataRow = drWork(ix)

                    '=======================================
                    '改ページ判定
                    '=======================================
                    If ix = 0 OrElse CStr(drWork(ix - 1)("TOKSK_CD")) <> CStr(wDr1("TOKSK_CD")) Then
                        ' At a customer change, the previous customer's last slip subtotal
                        ' (skipped in Meisai mode) and its customer total are printed before
                        ' m_tokKei is reset.
                        If ix <> 0 Then
                            '合計行出力
                            If m_Joken.DenKei <> DenpyoKei.Meisai Then
                                If PrintRowKei(False, wEmsg) < 0 Then Exit Try
                            End If
                            CalcAddTokKei()     'ブレイク時出力してから次の開始残を計算
                            If PrintRowKei(True, wEmsg) < 0 Then Exit Try
                        End If

                        ' Reads m_tokKei.UriCurrentZan before the reset on the next line. At a
                        ' break the new slip therefore starts from the previous customer's current
                        ' balance; at ix = 0 it uses whatever the Initialize before the loop left.
                        m_denKei.Initialize(True, wDr1, m_tokKei.UriCurrentZan)

                        m_tokKei.Initialize(False, Nothing, 0)
                        m_tokKei.SeqskCd = Trim(drWork(ix)("TOKSK_CD"))
                        m_tokKei.SeqskRm = Trim(drWork(ix)("TOKSK_RM"))
                        m_tokKei.TaxProcFl = drWork(ix)("TAX_PROC_FL")
                        m_tokKei.KeiNm = Trim(drWork(ix)("TOKSK_RM"))
                        m_tokKei.TokskNm1 = Trim(drWork(ix)("TOKSK_NM1"))
                        m_tokKei.TokskNm2 = Trim(drWork(ix)("TOKSK_NM2"))

                        ' MakeNewPage prints the new customer's code and names, so it must come
                        ' after the field assignments above.
                        If MakeNewPage(PI_ForExcel, wEmsg) < 0 Then Exit Try
                    End If

                    '=======================================
                    'DataNo値が前行と同一ならスキップ
                    '=======================================
                    If ix <> 0 _
                        AndAlso (CStr(drWork(ix - 1)("DATA_TYPE")) = CStr(wDr1("DATA_TYPE")) _
                        And CStr(drWork(ix - 1)("DATA_NO")) = CStr(wDr1("DATA_NO"))) Then
                        '--------------------------------------
                        '伝票計計算 先に処理
                        '--------------------------------------
                        CalcAddDenKei(wDr1)

                        ' Unlike PrintData_S, the continuation line is added to the slip total
                        ' before it is printed, and the jump goes straight to the progress update.
                        If m_Joken.DenKei = DenpyoKei.Denpyo OrElse PrintRowMeisai(wDr1, wEmsg) >= 0 Then
OK_NEXT1:
                            GoTo OK_NEXT2
                        End If
                        Exit Try
                    End If


                    '=======================================
                    '伝票内合計行出力(ブレイク時)
                    '=======================================
                    If ix <> 0 _
                            AndAlso m_Joken.DenKei <> DenpyoKei.Meisai _
                                AndAlso CStr(drWork(ix - 1)("TOKSK_CD")) = CStr(wDr1("TOKSK_CD")) Then
                        '伝票内合計行出力
                        If PrintRowKei(False, wEmsg) < 0 Then Exit Try
                    End If
                    '伝票内合計計算（ブレイク時）、入力時リセット
                    CalcAddTokKei()
                    ' The slip subtotal above is printed only when TOKSK_CD is unchanged, because
                    ' on a change the break block has already printed it. CalcAddTokKei then runs
                    ' before m_denKei is re-initialized from UriCurrentZan.
                    m_denKei.Initialize(True, wDr1, m_tokKei.UriCurrentZan)

                    '伝票内明細行出力
                    '--------------------------------------
                    '伝票計計算
                    '--------------------------------------
                    CalcAddDenKei(wDr1)

                    ' CalcAddDenKei has already run, so the new slip's first line is counted even
                    ' in Denpyo mode, where it is not printed.
                    If m_Joken.DenKei <> DenpyoKei.Denpyo Then
                        If PrintRowMeisai(wDr1, wEmsg) < 0 Then Exit Try

                    End If
OK_NEXT2:

                    'プログレスバーカウントアップ
                    m_frmSyori.CountUp(1)
                    '処理中断の確認
                    Application.DoEvents() 'メッセージがある場合かならずメッセージの処理を行うメソッドを呼ぶ
                    ' Cancel is checked once per detail row.
                    If m_frmSyori.CancelClicked Then
                        wEmsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' After the loop, the last customer's slip subtotal and customer total are
                ' printed.
                If m_Joken.DenKei <> DenpyoKei.Meisai Then
                    If PrintRowKei(False, wEmsg) < 0 Then Exit Try
                End If

                '得意先計エリアクリア
                CalcAddTokKei()
                '得意先計行出力
                If PrintRowKei(True, wEmsg) < 0 Then Exit Try

                .Page.End()
                .Report.End()

            End With

            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wEmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Same cleanup as PrintData_S: page and report are ended on every exit path, and
            ' errors from these calls are ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If wEmsg <> "" Then
                MessageBox.Show(wEmsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCd
    End Function
#End Region

#Region "新しいページを作成する"
    ''' <summary>
    ''' Opens a page for the customer in m_tokKei and fills the template's "**" placeholder cells
    ''' with company, condition, creation date and customer data. PI_ReplaceKaiSheetNm also writes
    ''' the customer code into the sheet-name placeholder. Errors come back through PO_ErrMsg.
    ''' </summary>
    Private Function MakeNewPage(PI_ReplaceKaiSheetNm As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim wYyyyymmdd As String

        Dim RtnCd As Integer = -255
        Try
            PO_ErrMsg = ""
            ' The first call after a caller resets the counter to 0 reuses the page from
            ' Page.Start; every later call breaks to a new page.
            m_outPageCount += 1

            With XlsxReport1
                'ページ区切りとページの開始
                If m_outPageCount <> 1 Then
                    .Page.Next(True)    '改ページする
                End If

                ' Title rows 1 to m_Design_PageRow repeat on each page.
                .Page.Repeat(1, m_Design_PageRow)

                '共通項目
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**規格・型番名称", 0, 0).Value = gstrKIKAKU_TITLE

                ' The invariant culture keeps the "yyyy/MM/dd" slashes whatever the machine's
                ' regional settings are; "作成" is appended.
                wYyyyymmdd = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "作成"
                'ページタイトル帳票ファイルの作成日
                .Cell("**作成日", 0, 0).Value = wYyyyymmdd
                '得意先情報
                .Cell("**得意先コード", 0, 0).Value = m_tokKei.SeqskCd
                .Cell("**得意先名１、２", 0, 0).Value = m_tokKei.TokskNm1 & " " & m_tokKei.TokskNm2


                '消込出力の場合のみ
                If m_Joken.chkKesikomi Then
                    ' These titles are written only when clearing output is selected; otherwise
                    ' the placeholders stay unfilled.
                    .Cell("**未消込額タイトル", 0, 0).Value = "未消込額"
                    .Cell("**消込入金日タイトル", 0, 0).Value = "消込入金日"
                End If

                '項目仮のタイトル追加
                .Cell("**売掛残高タイトル", 0, 0).Value = "売掛残高"

                '得意先単位の場合、シート名再置き換え
                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_tokKei.SeqskCd
                End If

                ' The row offset restarts at 0, so PrintKeisen draws its first box from
                ' m_Design_StartRow on the new page.
                m_xlsOutRowCount = 0

            End With

            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try
        Return RtnCd
    End Function

#End Region

#Region "EXCEL PRINT KEISEN"

    ''' <summary>
    ''' Draws thin black lines around one record block of m_Design_Rows rows by m_Design_Cols
    ''' columns, starting at column 1 and row m_Design_StartRow + m_xlsOutRowCount - 1. Example:
    ''' StartRow 5, m_xlsOutRowCount 3, Rows 2 and Cols 10 cover rows 7 to 8 and columns 1 to 10.
    ''' Errors are shown here, and -255 is returned.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim wEmsg As String = ""
        Dim RtnCd As Integer = -255
        Try

            With XlsxReport1
                Dim wStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim wColor As xlColor = xlColor.Black

                ' Right lines across the whole block.
                .Pos(1,
                     m_Design_StartRow + m_xlsOutRowCount - 1,
                     1 + m_Design_Cols - 1,
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineRight(wStyle, wColor)

                ' Top edge on the first row of the block only.
                .Pos(1,
                     m_Design_StartRow + m_xlsOutRowCount - 1,
                     1 + m_Design_Cols - 1,
                     m_Design_StartRow + m_xlsOutRowCount - 1) _
                .Attr.LineTop(wStyle, wColor)

                ' Bottom edge on the last row of the block only.
                .Pos(1,
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1),
                     1 + m_Design_Cols - 1,
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineBottom(wStyle, wColor)

                ' Left edge along column 1.
                .Pos(1,
                     m_Design_StartRow + m_xlsOutRowCount - 1,
                     1,
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                    .Attr.LineLeft(wStyle, wColor)

                ' Right edge along the last column, drawn again after the other sides.
                .Pos(1 + m_Design_Cols - 1,
                     m_Design_StartRow + m_xlsOutRowCount - 1,
                     1 + m_Design_Cols - 1,
                     m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)) _
                            .Attr.LineRight(wStyle, wColor)
            End With

            RtnCd = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wEmsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If wEmsg <> "" Then
                MessageBox.Show(wEmsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCd
    End Function

#End Region

#End Region

#Region "VBReport"
    ''' <summary>
    ''' Hands every VBReport error event, together with the report object, to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

End Class

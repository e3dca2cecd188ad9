' Turns the grouped journal entries in g_SiwakeByKessan into a printed list by filling named cells
' of an Excel template through a VBReport CellReport, then shows the result in a preview dialog.
' ReportOut owns the whole run: it resets the report engine, shows a progress dialog with a cancel
' button, opens one template sheet per group, and calls ReportOut_SetOneLine once per entry at a
' growing row offset. Return_OpeLogDetail builds the operation-log text from the same global
' output settings. The SubControlSet routines keep the form's radio buttons, buttons and check
' boxes consistent with those globals.
Option Strict Off
Option Explicit On

Partial Public Class FRM_F21_001
    Inherits MiteRio.FRM_COM01_001

    'ｴｸｾﾙレポート出力関連

#Region "メンバー定数宣言"

    '処理中ダイアログに表示する画面名称
    'Excel出力関連
#End Region

    ''' <summary>
    ''' Processing states of the screen: initial load failed, list output running, list output
    ''' finished.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0                '初期処理が正常に処理できなかった場合
        BeforeSiwake = 1       '一覧出力中
        AfterSiwake = 2           '一覧出力終了
    End Enum
    ''' <summary>
    ''' Template layout figures: rows 1 to 64 make up one page block, a page holds 54 detail rows,
    ''' and each entry takes 2 rows, so 27 entries fit on a page.
    ''' </summary>
    Private Enum RptDesign As Integer
        Page_StartRow = 1
        Page_EndRow = 64
        Dtl_RowCnt = 54
        Dtl_Dansuu = 2
    End Enum

    ''' <summary>
    ''' Progress-bar state handed to FRM_COM09_001.ShowProgress as step number, current value and
    ''' maximum; m_Step_MakeXls holds one of these for the Excel step.
    ''' </summary>
    Private Structure typStepInfo
        Public StepNo As Integer
        Public PbrVal As Integer
        Public PbrMax As Integer
    End Structure


#Region "メンバー変数宣言"
    'Excelテンプレート関連

#End Region

#Region "エクセル出力関連関数"

    ''' <summary>
    ''' Returns 0 on success, -100 when the user cancels, and -255 on any other failure, with
    ''' PO_ErrMsg holding the reason in both failure cases.
    ''' </summary>
    Private Function ReportOut(ByRef PO_ErrMsg As String) As Integer
        Dim nReturn As Integer = -255   '関数戻り値
        ' Row offset from the first detail row on the current page; it rises by Dtl_Dansuu per
        ' entry and goes back to 0 at every page break and every new group.
        Dim nRowPosGap As Integer = 0
        Dim Frm As FRM_COM09_001 = Nothing

        Try
            PO_ErrMsg = ""

            ' The existing engine is disposed and a new one created, so pages or state from an
            ' earlier run cannot carry into this report.
            XlsxReport1.Dispose()
            XlsxReport1 = New AdvanceSoftware.VBReport.CellReport
            Frm = New FRM_COM09_001(Me, True, C_NOTICE_MAKE_XLS)
            With m_Step_MakeXls
                Frm.ShowProgress(.StepNo, .PbrVal, .PbrMax)
            End With

            'エクセルテンプレートのファイル存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' Leaving the Try here keeps nReturn at -255, and the Finally block still closes
                ' the progress dialog.
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & _
                                    "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If
            '雛形ファイル名を指定してレポートエンジンを起動する
            XlsxReport1.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            'エクセルテンプレートの開始
            XlsxReport1.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_GAMEN_NAME)
            ' Index 0 of g_SiwakeByKessan is skipped, and index 0 of each Siwake array is skipped
            ' too, so real data starts at index 1; a group whose array has only element 0 gets a
            ' page with no detail lines.
            XlsxReport1.Report.File()

            For nNo_Kessan As Integer = 1 To g_SiwakeByKessan.Length - 1
                nRowPosGap = 0
                'ページスタート
                Try
                    ' Each group starts a fresh copy of the list sheet, so every group begins on a
                    ' page of its own.
                    XlsxReport1.Page.Start(C_LIST_FORMAT_SHEETNAME, "1")
                Catch ex As Exception
                    PO_ErrMsg = "弥生仕訳作成リストのデザインファイル" & vbNewLine & _
                                "　" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & vbNewLine & _
                                "内に、シート名「弥生仕訳作成リスト」が存在しないか破損しているため、" & vbNewLine & _
                                "処理を行えません。"
                    ' Returning from inside the Catch still runs the outer Finally, so the engine
                    ' is ended and the dialog is closed before -255 reaches the caller.
                    Return nReturn
                End Try

                For nNo_Siwake As Integer = 1 To g_SiwakeByKessan(nNo_Kessan).Siwake.Length - 1
                    ' With 2 rows per entry the offset reaches 54 after 27 entries; the 28th entry
                    ' then forces a page break and is written at offset 0 of the new page.
                    If nRowPosGap >= 54 Then
                        XlsxReport1.Page.Next(True)   '改ページ
                        nRowPosGap = 0
                    End If
                    ' At the top of every page the 64-row template block is repeated and the
                    ' processing time is stamped, so each page carries its own header.
                    If nRowPosGap = 0 Then
                        With Me.XlsxReport1
                            .Page.Repeat(RptDesign.Page_StartRow, RptDesign.Page_EndRow)
                            .Cell("**処理日時").Value = m_sSyoriTime
                        End With
                    End If

                    ' A failed line leaves the Try with nReturn still -255 and the message set by
                    ' ReportOut_SetOneLine.
                    If ReportOut_SetOneLine(g_SiwakeByKessan(nNo_Kessan).Siwake(nNo_Siwake), nRowPosGap, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If
                    nRowPosGap = nRowPosGap + RptDesign.Dtl_Dansuu
                    With m_Step_MakeXls
                        ' PbrVal is never reset here, so it keeps counting from whatever value the
                        ' caller put in m_Step_MakeXls.
                        .PbrVal += 1
                        Frm.ShowProgress(.StepNo, .PbrVal, .PbrMax)
                    End With

                    'プログレスバーの画面描画
                    System.Windows.Forms.Application.DoEvents()
                    ' DoEvents lets the dialog repaint and register a click on its cancel button,
                    ' which is checked once after each entry is written.
                    If Frm.CancelClicked = True Then
                        nReturn = -100                  '処理中止のリターンコード
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next
                'ページの終了
                XlsxReport1.Page.Next(True)   '改ページ
                ' Page.Next before Page.End closes the last, partly filled page of the group so it
                ' appears in the output.
                XlsxReport1.Page.End()
            Next

            'テンプレートの終了
            XlsxReport1.Report.End()

            'プレビュー画面表示
            Dim frmPrv As New FRM_COM01_Preview(C_GAMEN_NAME, gstrMyTmpDirNm & "\弥生仕訳作成", "", True)
            Try
                ' The preview is modal, so the method does not return until the user closes it,
                ' and the dialog is disposed even if showing it throws.
                frmPrv.SetDocument(XlsxReport1.GetDocument(C_GAMEN_NAME))
                frmPrv.ShowDialog(Me)

            Finally
                'メモリ解放
                frmPrv.Dispose()
            End Try

            'フォームを閉じる
            Frm.Close()
            ' Setting Frm to Nothing stops the Finally block from closing the dialog a second
            ' time.
            Frm = Nothing

            nReturn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Try
        Finally
            ' The Finally block ends the page and report again on every path, including the
            ' success path where they are already ended; any error from that is ignored so it
            ' cannot hide the real result.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            Try
                If Frm IsNot Nothing Then
                    Frm.Close()
                    Frm = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return nReturn
    End Function

    ''' <summary>
    ''' Writes one entry into the cells whose template tags match each field, shifted down
    ''' PI_RowPosGap rows and not shifted across. It returns 0 on success, or -255 with an exception
    ''' message built the same way as in ReportOut.
    ''' </summary>
    Private Function ReportOut_SetOneLine(ByRef PI_SiwakeRec As gtypSiwakeRec, ByVal PI_RowPosGap As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim nReturn As Integer = -255   '関数戻り値
        Dim sMemoAbbreviation As String '仕訳メモ略記

        Try
            PO_ErrMsg = ""

            With Me.XlsxReport1
                .Cell("**識別ﾌﾗｸﾞ", 0, PI_RowPosGap).Value = PI_SiwakeRec.SIKIBETU_FL       '識別フラグ
                .Cell("**伝票日付", 0, PI_RowPosGap).Value = ToYMDFormat(PI_SiwakeRec.DENPYO_YMD, FORMAT_DATE_TYPE.SLASH_YMD)       '伝票日付
                ' Only the last six characters of a longer voucher number are printed, so
                ' "12345678" appears as "345678"; a Nothing value throws here and takes the -255
                ' path.
                If PI_SiwakeRec.DENPYO_NO.Length > 6 Then
                    .Cell("**伝票番号", 0, PI_RowPosGap).Value = Microsoft.VisualBasic.Right(PI_SiwakeRec.DENPYO_NO, 6)    '伝票番号(六桁計上)
                Else
                    .Cell("**伝票番号", 0, PI_RowPosGap).Value = PI_SiwakeRec.DENPYO_NO    '伝票番号
                End If
                .Cell("**借方部門", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_BMN    '借方部門
                .Cell("**貸方部門", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_BMN    '貸方部門
                .Cell("**借方科目", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_KMK    '借方科目
                .Cell("**貸方科目", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_KMK    '貸方科目
                .Cell("**借方補助", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_HJO    '借方補助
                .Cell("**貸方補助", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_HJO    '貸方補助
                .Cell("**借方金額", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_GAK    '借方金額
                .Cell("**貸方金額", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_GAK    '貸方金額
                .Cell("**借方消費税", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEI    '借方消費税
                .Cell("**貸方消費税", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEI    '貸方消費税
                .Cell("**借方税区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KARI_ZEIKBN      '借方税区分
                .Cell("**貸方税区分", 0, PI_RowPosGap).Value = PI_SiwakeRec.KASI_ZEIKBN      '貸方税区分
                .Cell("**摘要", 0, PI_RowPosGap).Value = PI_SiwakeRec.TEKIYOU    '摘要
                ' When Com06_StrCut returns something other than the full memo, the text was cut,
                ' and an ellipsis is added to show that.
                sMemoAbbreviation = Com06_StrCut(PI_SiwakeRec.MEMO, 40, "L", False)
                If sMemoAbbreviation <> PI_SiwakeRec.MEMO Then
                    sMemoAbbreviation = sMemoAbbreviation & "･･･"
                End If
                .Cell("**仕訳メモ", 0, PI_RowPosGap).Value = sMemoAbbreviation '仕訳メモ(40バイトで略記)
                .Cell("**番号", 0, PI_RowPosGap).Value = PI_SiwakeRec.BANGOU    '番号
                .Cell("**期日", 0, PI_RowPosGap).Value = PI_SiwakeRec.KIJITU    '期日
                .Cell("**取引ﾀｲﾌﾟ", 0, PI_RowPosGap).Value = PI_SiwakeRec.TORI_TYPE    '取引タイプ
                .Cell("**生成元", 0, PI_RowPosGap).Value = PI_SiwakeRec.SEISEIMOTO    '生成元
                .Cell("**付箋1", 0, PI_RowPosGap).Value = PI_SiwakeRec.FUSEN1    '付箋1
                .Cell("**付箋2", 0, PI_RowPosGap).Value = PI_SiwakeRec.FUSEN2    '付箋2
                .Cell("**調整", 0, PI_RowPosGap).Value = PI_SiwakeRec.TYOUSEI    '調整
                .Cell("**決算", 0, PI_RowPosGap).Value = PI_SiwakeRec.KESSAN    '決算
            End With
            nReturn = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Try
        Finally
        End Try
        Return nReturn
    End Function

#End Region

    '-------------------------------------------------------------------------------
    ' 機能      : 操作ログの作成
    ' 返り値    : 操作ログの内容
    '-------------------------------------------------------------------------------
    Private Function Return_OpeLogDetail() As String
        ' Builds text such as "出力区分: 未転記分, 出力期間: from ～ to, 売上: 伝票転記, ..." from the current
        ' globals. A value that matches no Case leaves its label with nothing after it.
        Dim sRtnOpeLogDetail As String = ""

        sRtnOpeLogDetail = sRtnOpeLogDetail & "出力区分: "
        Select Case g_nOutKbn
            Case genmOutKbn.Mi
                sRtnOpeLogDetail = sRtnOpeLogDetail & "未転記分"
            Case genmOutKbn.Sumi
                sRtnOpeLogDetail = sRtnOpeLogDetail & "転記済分"
        End Select
        sRtnOpeLogDetail = sRtnOpeLogDetail & ", 出力期間: "
        sRtnOpeLogDetail = sRtnOpeLogDetail & g_sDenYmdFr
        sRtnOpeLogDetail = sRtnOpeLogDetail & " ～ "
        sRtnOpeLogDetail = sRtnOpeLogDetail & g_sDenYmdTo
        sRtnOpeLogDetail = sRtnOpeLogDetail & ", 売上: "
        Select Case g_nUriTenkiKbn
            Case genmTenkiKbn.Denpyo
                sRtnOpeLogDetail = sRtnOpeLogDetail & "伝票転記"
            Case genmTenkiKbn.DayGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "日別転記"
            Case genmTenkiKbn.ToriskGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "得意先別転記"
            Case genmTenkiKbn.Gokei
                sRtnOpeLogDetail = sRtnOpeLogDetail & "合計転記"
            Case genmTenkiKbn.None
                sRtnOpeLogDetail = sRtnOpeLogDetail & "出力なし"
        End Select
        sRtnOpeLogDetail = sRtnOpeLogDetail & ", 入金: "
        Select Case g_nNykTenkiKbn
            Case genmTenkiKbn.Denpyo
                sRtnOpeLogDetail = sRtnOpeLogDetail & "伝票転記"
            Case genmTenkiKbn.DayGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "日別転記"
            Case genmTenkiKbn.ToriskGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "得意先別転記"
            Case genmTenkiKbn.Gokei
                sRtnOpeLogDetail = sRtnOpeLogDetail & "合計転記"
            Case genmTenkiKbn.None
                sRtnOpeLogDetail = sRtnOpeLogDetail & "出力なし"
        End Select
        sRtnOpeLogDetail = sRtnOpeLogDetail & ", 仕入: "
        Select Case g_nSirTenkiKbn
            Case genmTenkiKbn.Denpyo
                sRtnOpeLogDetail = sRtnOpeLogDetail & "伝票転記"
            Case genmTenkiKbn.DayGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "日別転記"
            Case genmTenkiKbn.ToriskGrp
                ' For purchases and payments the per-party grouping is labelled by supplier, while
                ' for sales and receipts it is labelled by customer.
                sRtnOpeLogDetail = sRtnOpeLogDetail & "仕入先別転記"
            Case genmTenkiKbn.Gokei
                sRtnOpeLogDetail = sRtnOpeLogDetail & "合計転記"
            Case genmTenkiKbn.None
                sRtnOpeLogDetail = sRtnOpeLogDetail & "出力なし"
        End Select
        sRtnOpeLogDetail = sRtnOpeLogDetail & ", 支払: "
        Select Case g_nShaTenkiKbn
            Case genmTenkiKbn.Denpyo
                sRtnOpeLogDetail = sRtnOpeLogDetail & "伝票転記"
            Case genmTenkiKbn.DayGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "日別転記"
            Case genmTenkiKbn.ToriskGrp
                sRtnOpeLogDetail = sRtnOpeLogDetail & "仕入先別転記"
            Case genmTenkiKbn.Gokei
                sRtnOpeLogDetail = sRtnOpeLogDetail & "合計転記"
            Case genmTenkiKbn.None
                sRtnOpeLogDetail = sRtnOpeLogDetail & "出力なし"
        End Select
        Return sRtnOpeLogDetail
    End Function

    ''' <summary>
    ''' When a settlement setting other than Nasi is chosen, the settlement date field is enabled
    ''' and the receipt, purchase and payment grouping options are locked to "none". Sales options
    ''' are left alone.
    ''' </summary>
    Private Sub SubKessanControlSet()
        Me.txtKessanYmd.Enabled = (g_nKessan <> genmKessan.Nasi)
        Me.radNykTenkiKbn_Denpyo.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radNykTenkiKbn_DayGrp.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radNykTenkiKbn_ToriskGrp.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radNykTenkiKbn_Gokei.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radSirTenkiKbn_Denpyo.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radSirTenkiKbn_DayGrp.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radSirTenkiKbn_ToriskGrp.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radSirTenkiKbn_Gokei.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radShaTenkiKbn_Denpyo.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radShaTenkiKbn_DayGrp.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radShaTenkiKbn_ToriskGrp.Enabled = (g_nKessan = genmKessan.Nasi)
        Me.radShaTenkiKbn_Gokei.Enabled = (g_nKessan = genmKessan.Nasi)
        If g_nKessan <> genmKessan.Nasi Then
            ' The radio button and the matching global are both set, so the value the report reads
            ' agrees with what the screen shows.
            Me.radNykTenkiKbn_None.Checked = True
            g_nNykTenkiKbn = genmTenkiKbn.None

            Me.radSirTenkiKbn_None.Checked = True
            g_nSirTenkiKbn = genmTenkiKbn.None

            Me.radShaTenkiKbn_None.Checked = True
            g_nShaTenkiKbn = genmTenkiKbn.None
        End If
    End Sub

    Private Sub SubControlSet_Uri()
        ' The summary-text button only makes sense per voucher, so it is enabled only for the
        ' Denpyo mode. The compound-entry check box is cleared before it is hidden, so a hidden
        ' box is never left checked.
        Me.btnUriTekiyou.Enabled = (g_nUriTenkiKbn = genmTenkiKbn.Denpyo)
        With Me.chkUriFukugou
            If g_nUriTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub

    Private Sub SubControlSet_Nyk()
        ' Same rule as the sales controls, applied to the receipt settings.
        Me.btnNykTekiyou.Enabled = (g_nNykTenkiKbn = genmTenkiKbn.Denpyo)
        With Me.chkNykFukugou
            If g_nNykTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub

    Private Sub SubControlSet_Sir()
        ' Same rule as the sales controls, applied to the purchase settings.
        Me.btnSirTekiyou.Enabled = (g_nSirTenkiKbn = genmTenkiKbn.Denpyo)
        With Me.chkSirFukugou
            If g_nSirTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub

    Private Sub SubControlSet_Sha()
        ' Same rule as the sales controls, applied to the payment settings.
        Me.btnShaTekiyou.Enabled = (g_nShaTenkiKbn = genmTenkiKbn.Denpyo)
        With Me.chkShaFukugou
            If g_nShaTenkiKbn = genmTenkiKbn.None Then
                .Checked = False
                .Visible = False
            Else
                .Visible = True
            End If
        End With
    End Sub

#Region "非表示にするコントロール操作"
#End Region

#Region "その他共通処理関数"
#End Region


End Class

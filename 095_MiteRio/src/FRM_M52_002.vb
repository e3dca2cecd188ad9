' Lists product master records in a paged report built from an xlsx design template, and exports
' chosen product columns to an xlsx workbook or a delimited Shift_JIS text file. On load, the form
' reads the design sheet name and the start, per-item and page row counts from its INI section,
' falling back to the class constants; the design tab lets the user reset, apply and save them.
' Every output path first calls SetJoken to copy the code range and in-use checkbox into
' m_clsHin.m_Joken, then calls GetHin. Each path creates the shared m_frmSyori progress dialog,
' checks its cancel flag after each step and closes it in Finally, where one MessageBox shows any
' gathered error or stop message.
Option Explicit On
Option Strict On

Imports MiteRio.MDL_M52_Main
Imports System.IO
Imports OfficeOpenXml


Public Class FRM_M52_002

    ''' <summary>
    ''' Default first sheet row of the record area; Load uses it when the StartRow INI value is
    ''' missing or not numeric, and btnSyukkaVal_Click restores it.
    ''' </summary>
    Private Const C_XLS_ROW_START As Integer = 6
    ''' <summary>
    ''' Default number of sheet rows one product takes; ReportPrint moves both its sheet-row and
    ''' cell-offset counters down by this amount per record.
    ''' </summary>
    Private Const C_XLS_ROW_ITEM As Integer = 3
    ''' <summary>
    ''' Default page limit: once the next record's sheet row reaches this value, ReportPrint starts
    ''' a new page.
    ''' </summary>
    Private Const C_XLS_ROW_PAGE As Integer = 68
    ''' <summary>
    ''' Default name of the design sheet that each report page is built from.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "商品リスト"

    ''' <summary>
    ''' Holds its own leading backslash because btnExcel_Click appends it straight to gstrXlsDirNm,
    ''' unlike the design template path, which adds "\" itself.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    Private Const C_WK_TXTFILE_NM As String = "\wk_商品.txt"
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_商品Exp.txt"
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Set only in Load; when it stays Nothing, Load drops the second tab and disables btnExcel.
    ''' </summary>
    Private m_ExcelType As Type = Nothing 'Excelのインストール確認

    ''' <summary>
    ''' Layout used by ReportPrint: sheet name, first record row, rows per record and page row
    ''' limit. Set in Load from the INI or the constants, and replaced by btnDesignTekiyou_Click.
    ''' </summary>
    Private m_DesignSheetNm As String
    Private m_DesignStartRow As Integer
    Private m_DesignItemRow As Integer
    Private m_DesignPageRow As Integer

    ''' <summary>
    ''' Shared by ReportPrint, MakeTxt and MakeExcel_Direct; each assigns a new dialog here and its
    ''' Finally closes and clears it, so only one of these runs may use it at a time.
    ''' </summary>
    Private m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Design template file name, built in Load from gstrPgID and gstrPgNm and resolved under
    ''' gstrXlsDirNm by ReportPrint and btnDesignXls_Click.
    ''' </summary>
    Public m_ExcelTemplateNm As String


    ''' <summary>
    ''' Sets shortcut keys, detects Excel, clears the code range and loads the four layout settings
    ''' into both the members and the design-tab controls.
    ''' </summary>
    Private Sub FRM_M52_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Dim strIniVal As String = ""
        Try
            '****** ファンクションキー関連設定 ******
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            '****** ファンクションキー関連設定 ******
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' GetTypeFromProgID returns Nothing rather than throwing when the ProgID is not
            ' registered, which is the signal tested below.
            m_ExcelType = System.Type.GetTypeFromProgID("Excel.Application")
            If m_ExcelType Is Nothing Then
                ' Index 1 is the second tab page in designer order; removing it hides the design
                ' settings when Excel is absent, and the Excel export button is disabled with it.
                TabControl1.TabPages.RemoveAt(1)
                btnExcel.Enabled = False
            End If

            ' Each code box is emptied and CdCheck is then called on it, so both ends of the range
            ' start blank; SetJoken later passes whatever text they hold to the filter.
            txtCd1.Text = ""
            txtCd1.CdCheck()
            txtCd2.Text = ""
            txtCd2.CdCheck()
            ' Checked by default, so SetJoken sets the SiyoKbn filter unless the user clears the
            ' box.
            chkSiyoKbn.Checked = True

            ' A return of 0 from Com05_IniGet is taken as a successful read from the section named
            ' after this form; any other return falls back to the constant.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SheetName", strIniVal) = 0 Then
                m_DesignSheetNm = strIniVal
            Else
                m_DesignSheetNm = C_XLS_SHEET_NM
            End If
            txtDesignSheetNm.Text = m_DesignSheetNm

            ' The value is used only when the read succeeded and IsNumeric accepts it; CInt then
            ' rounds, so "6.5" becomes 6, while "abc" falls back to C_XLS_ROW_START.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "StartRow", strIniVal) = 0 _
                And IsNumeric(strIniVal) = True Then
                m_DesignStartRow = CInt(strIniVal)
            Else
                m_DesignStartRow = C_XLS_ROW_START
            End If
            ' Each loaded value is also shown on the design tab so the user sees what the next
            ' report will use.
            txtDesignStartRow.Value = m_DesignStartRow

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ItemRow", strIniVal) = 0 _
                And IsNumeric(strIniVal) = True Then
                m_DesignItemRow = CInt(strIniVal)
            Else
                m_DesignItemRow = C_XLS_ROW_ITEM
            End If
            txtDesignItemRow.Value = m_DesignItemRow

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "PageRow", strIniVal) = 0 _
                And IsNumeric(strIniVal) = True Then
                m_DesignPageRow = CInt(strIniVal)
            Else
                m_DesignPageRow = C_XLS_ROW_PAGE
            End If
            txtDesignPageRow.Value = m_DesignPageRow

            Me.ActiveControl = txtCd1
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message ends with the
            ' declaring type and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod().ReflectedType.ToString() & vbCrLf &
                    st.GetMethod().Name
        Finally
            ' The message box sits in Finally so every path reaches one display point; an empty
            ' message shows nothing.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Escape is routed through btnOK_Click, so it closes the form the same way as the OK button;
    ''' Handled stops further handling of the key.
    ''' </summary>
    Private Sub FRM_M52_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, btnOK.Click
        Close()

    End Sub

    ''' <summary>
    ''' The preview and print buttons both log the code range first and then share ReportPrint,
    ''' which differs between them only in its final step.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        FK01_WriteOpeLog("プレビュー", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
        ReportPrint(True)
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        FK01_WriteOpeLog("印刷", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
        ReportPrint(False)
    End Sub

    ''' <summary>
    ''' Builds the report from the design template: checks the template, sets the filter, loads
    ''' records, writes each record into template cells with paging, then shows or prints the
    ''' document. Any Exit Sub inside Try still runs Finally, which ends the report, closes the
    ''' progress dialog and shows strMsg.
    ''' </summary>
    Protected Sub ReportPrint(PI_IsPreview As Boolean)
        Dim strMsg As String = ""
        Dim lngRcount As Integer = 0

        Dim frmPreview As FRM_COM01_Preview = Nothing

        Dim dataList As List(Of CLS_M52_Hin.gtypHin)

        Try
            ' Any nonzero result from Com05_CheckFileExist is handled as a missing template; no
            ' progress dialog exists yet on this path.
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                'テンプレートが無い
                strMsg = "デザインファイルがありません" & vbCrLf &
                         "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            Else
                ' SetBarValue gets 1 as its first argument while the record count is unknown; the
                ' value is reset to dataList.Count before the per-record CountUp(1) calls.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
                m_frmSyori.SetBarValue(1, 0, 0)

                ' Must run before GetHin, since it fills the m_Joken filter that GetHin reads
                ' through m_clsHin.
                SetJoken()


                dataList = New List(Of CLS_M52_Hin.gtypHin)
                ' A negative count means GetHin failed and left its reason in strMsg; a count of
                ' 15 is treated as no data, and both end the run through Finally.
                lngRcount = m_clsHin.GetHin(dataList, strMsg)
                If lngRcount < 0 Then
                    '失敗
                    Exit Sub
                ElseIf lngRcount = 15 Then
                    strMsg = "出力するデータがありません"
                    Exit Sub
                End If

                m_frmSyori.CountUp(0)
                ' DoEvents lets the dialog process a pending Cancel click before CancelClicked is
                ' read.
                Application.DoEvents()
                'キャンセル
                If m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    Exit Sub
                End If

                If lngRcount = 15 Then
                    strMsg = "出力するデータがありません"
                    Exit Sub
                End If

                ' Local alias for the XlsxReport1 component on this form; Finally still calls
                ' XlsxReport1 directly.
                Dim XlsReport As AdvanceSoftware.VBReport.CellReport = XlsxReport1

                ' The bar is resized to one step per record before the loop begins.
                m_frmSyori.SetBarValue(dataList.Count, 0, 0)

                '商品情報取得
                Dim Rowcnt As Integer
                ' The report opens the template from gstrXlsDirNm and starts under the document
                ' name "商品登録", which GetDocument uses again after the loop, so both names must
                ' stay equal.
                XlsReport.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                XlsReport.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "商品登録")
                XlsReport.Report.File()

                ' The sheet named by m_DesignSheetNm is the page source, so the sheet name saved
                ' on the design tab must exist in the template.
                XlsReport.Page.Start(m_DesignSheetNm, "1")

                ' The first page is prepared before the loop; later pages are added inside it when
                ' the row limit is reached.
                XlsReport.Page.Repeat(1)
                Dim startRow, excelRow As Integer
                excelRow = 0
                startRow = m_DesignStartRow
                ' With the defaults 6, 3 and 68, record k sits at sheet row 6 + 3k and cell offset
                ' 3k. Record 21 would reach row 69, which is at least 68, so records 0 to 20 fill
                ' page one and record 21 opens page two at offset 0.
                For Rowcnt = 0 To dataList.Count - 1

                    If Rowcnt <> 0 Then
                        startRow = startRow + m_DesignItemRow
                        excelRow = excelRow + m_DesignItemRow
                    End If
                    ' Record 0 never breaks, so the first record always lands on the first page
                    ' whatever the row settings.
                    If Rowcnt <> 0 And startRow >= m_DesignPageRow Then
                        startRow = m_DesignStartRow
                        ' Page.Next moves to a new page and Repeat is called with the page row
                        ' limit; both counters then restart, so the new page's first record sits
                        ' at the start row with offset 0.
                        XlsReport.Page.Next(True)
                        XlsReport.Page.Repeat(1, m_DesignPageRow)
                        startRow = m_DesignStartRow
                        excelRow = 0
                    End If

                    ' Cells are named by the "**" markers in the template and addressed by offset
                    ' 0 across and excelRow down from that marker; formats are set before values
                    ' so each price takes gstrFmtTankaSyosuDisp.
                    XlsReport.Cell("**[販売]標準原価単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]標準仕入単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]標準売上単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]売上単価１", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]売上単価２", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]売上単価３", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]売上単価４", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[販売]最終仕入単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価

                    XlsReport.Cell("**[ﾚﾝﾀﾙ]標準原価単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[ﾚﾝﾀﾙ]標準売上単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[ﾚﾝﾀﾙ]売上単価１", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[ﾚﾝﾀﾙ]売上単価２", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[ﾚﾝﾀﾙ]売上単価３", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**[ﾚﾝﾀﾙ]売上単価４", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価

                    XlsReport.Cell("**滅失単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価
                    XlsReport.Cell("**在庫単価", 0, excelRow).Attr.Format = gstrFmtTankaSyosuDisp '単価

                    ' Weight uses the global weight display format, and the acquisition price uses
                    ' a fixed thousands-separated integer format.
                    XlsReport.Cell("**単位重量", 0, excelRow).Attr.Format = gstrFmtJurSyosuDisp '重量
                    XlsReport.Cell("**取得価格", 0, excelRow).Attr.Format = "#,##0" '金額


                    ' Plain fields are copied straight from the record; the code fields further
                    ' down that need display names go through GetValListNm instead.
                    XlsReport.Cell("**商品コード", 0, excelRow).Value = dataList(Rowcnt).CD
                    XlsReport.Cell("**商品カナ", 0, excelRow).Value = dataList(Rowcnt).KM
                    XlsReport.Cell("**品名", 0, excelRow).Value = dataList(Rowcnt).NM1
                    XlsReport.Cell("**商品略名", 0, excelRow).Value = dataList(Rowcnt).RM
                    XlsReport.Cell("**事業所コード", 0, excelRow).Value = dataList(Rowcnt).JIGYOU_CD
                    XlsReport.Cell("**事業所略名", 0, excelRow).Value = dataList(Rowcnt).JIGYOU_RM
                    XlsReport.Cell("**商品分類１コード", 0, excelRow).Value = dataList(Rowcnt).HIN_BNR_CD1
                    XlsReport.Cell("**商品分類１名", 0, excelRow).Value = dataList(Rowcnt).HIN_BNR_NM1
                    XlsReport.Cell("**商品分類２コード", 0, excelRow).Value = dataList(Rowcnt).HIN_BNR_CD2
                    XlsReport.Cell("**商品分類２名", 0, excelRow).Value = dataList(Rowcnt).HIN_BNR_NM2
                    XlsReport.Cell("**商品分類３コード", 0, excelRow).Value = dataList(Rowcnt).HIN_BNR_CD3
                    XlsReport.Cell("**商品分類３名", 0, excelRow).Value = dataList(Rowcnt).HIN_BNR_NM3
                    XlsReport.Cell("**整備分類コード", 0, excelRow).Value = dataList(Rowcnt).SEIBI_BNR_CD
                    XlsReport.Cell("**整備分類名", 0, excelRow).Value = dataList(Rowcnt).SEIBI_BNR_NM

                    ' GetValListNm turns the stored code, converted with CStr, into its display
                    ' name from the matching m_list table, so the sheet shows names rather than
                    ' codes.
                    XlsReport.Cell("**在庫管理要否", 0, excelRow).Value = GetValListNm(m_listZaikoYouhi, CStr(dataList(Rowcnt).ZAIKO_YOUHI))
                    XlsReport.Cell("**掛率使用要否", 0, excelRow).Value = GetValListNm(m_listKakerituYouhi, CStr(dataList(Rowcnt).KAKERITU_YOUHI))

                    XlsReport.Cell("**商品種別", 0, excelRow).Value = dataList(Rowcnt).HIN_SYU_RM
                    XlsReport.Cell("**商品区分１", 0, excelRow).Value = dataList(Rowcnt).HIN_KBN1
                    XlsReport.Cell("**商品区分２", 0, excelRow).Value = dataList(Rowcnt).HIN_KBN2
                    XlsReport.Cell("**商品区分３", 0, excelRow).Value = dataList(Rowcnt).HIN_KBN3
                    XlsReport.Cell("**商品区分４", 0, excelRow).Value = dataList(Rowcnt).HIN_KBN4
                    XlsReport.Cell("**商品区分５", 0, excelRow).Value = dataList(Rowcnt).HIN_KBN5

                    XlsReport.Cell("**課税区分売上", 0, excelRow).Value = dataList(Rowcnt).KAZEI_URIRM
                    XlsReport.Cell("**課税区分仕入", 0, excelRow).Value = dataList(Rowcnt).KAZEI_SIRRM

                    XlsReport.Cell("**棚卸評価法", 0, excelRow).Value = GetValListNm(m_listTanaHou, CStr(dataList(Rowcnt).TANA_HOU))
                    XlsReport.Cell("**販売原価計算法", 0, excelRow).Value = GetValListNm(m_listGenkaHou, CStr(dataList(Rowcnt).GENKA_HOU))
                    XlsReport.Cell("**自社/他社フラグ", 0, excelRow).Value = GetValListNm(m_listJisyaTasyaFl, CStr(dataList(Rowcnt).JISYA_TASYA_FL))
                    XlsReport.Cell("**保証日数", 0, excelRow).Value = dataList(Rowcnt).HOSYO_NISSU
                    XlsReport.Cell("**遊休有効区分", 0, excelRow).Value = GetValListNm(m_listIdleValidKbn, CStr(dataList(Rowcnt).IDLE_VALID_FL))
                    XlsReport.Cell("**標準整備日数", 0, excelRow).Value = dataList(Rowcnt).SEIBI_NISSU

                    XlsReport.Cell("**[販売]標準原価単価", 0, excelRow).Value = dataList(Rowcnt).HGEN_TNK_NUKI
                    XlsReport.Cell("**[販売]標準仕入単価", 0, excelRow).Value = dataList(Rowcnt).HSIR_TNK_NUKI
                    XlsReport.Cell("**[販売]標準売上単価", 0, excelRow).Value = dataList(Rowcnt).HURI_TNK_NUKI
                    XlsReport.Cell("**[販売]売上単価１", 0, excelRow).Value = dataList(Rowcnt).URI_TNK1_NUKI
                    XlsReport.Cell("**[販売]売上単価２", 0, excelRow).Value = dataList(Rowcnt).URI_TNK2_NUKI
                    XlsReport.Cell("**[販売]売上単価３", 0, excelRow).Value = dataList(Rowcnt).URI_TNK3_NUKI
                    XlsReport.Cell("**[販売]売上単価４", 0, excelRow).Value = dataList(Rowcnt).URI_TNK4_NUKI

                    XlsReport.Cell("**[基本]標準原価単価", 0, excelRow).Value = dataList(Rowcnt).HGEN_TNK_NUKI_KIHON
                    XlsReport.Cell("**[基本]標準売上単価", 0, excelRow).Value = dataList(Rowcnt).HURI_TNK_NUKI_KIHON
                    XlsReport.Cell("**[基本]売上単価１", 0, excelRow).Value = dataList(Rowcnt).URI_TNK1_NUKI_KIHON
                    XlsReport.Cell("**[基本]売上単価２", 0, excelRow).Value = dataList(Rowcnt).URI_TNK2_NUKI_KIHON
                    XlsReport.Cell("**[基本]売上単価３", 0, excelRow).Value = dataList(Rowcnt).URI_TNK3_NUKI_KIHON
                    XlsReport.Cell("**[基本]売上単価４", 0, excelRow).Value = dataList(Rowcnt).URI_TNK4_NUKI_KIHON

                    XlsReport.Cell("**[ﾚﾝﾀﾙ_一括]標準原価単価", 0, excelRow).Value = dataList(Rowcnt).HGEN_TNK_NUKI_RENT
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_一括]標準売上単価", 0, excelRow).Value = dataList(Rowcnt).HURI_TNK_NUKI_RENT
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_一括]売上単価１", 0, excelRow).Value = dataList(Rowcnt).URI_TNK1_NUKI_RENT
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_一括]売上単価２", 0, excelRow).Value = dataList(Rowcnt).URI_TNK2_NUKI_RENT
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_一括]売上単価３", 0, excelRow).Value = dataList(Rowcnt).URI_TNK3_NUKI_RENT
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_一括]売上単価４", 0, excelRow).Value = dataList(Rowcnt).URI_TNK4_NUKI_RENT

                    XlsReport.Cell("**[ﾚﾝﾀﾙ_日]標準原価単価", 0, excelRow).Value = dataList(Rowcnt).HGEN_TNK_NUKI_HI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_日]標準売上単価", 0, excelRow).Value = dataList(Rowcnt).HURI_TNK_NUKI_HI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_日]売上単価１", 0, excelRow).Value = dataList(Rowcnt).URI_TNK1_NUKI_HI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_日]売上単価２", 0, excelRow).Value = dataList(Rowcnt).URI_TNK2_NUKI_HI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_日]売上単価３", 0, excelRow).Value = dataList(Rowcnt).URI_TNK3_NUKI_HI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_日]売上単価４", 0, excelRow).Value = dataList(Rowcnt).URI_TNK4_NUKI_HI

                    XlsReport.Cell("**[ﾚﾝﾀﾙ_月]標準原価単価", 0, excelRow).Value = dataList(Rowcnt).HGEN_TNK_NUKI_TUKI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_月]標準売上単価", 0, excelRow).Value = dataList(Rowcnt).HURI_TNK_NUKI_TUKI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_月]売上単価１", 0, excelRow).Value = dataList(Rowcnt).URI_TNK1_NUKI_TUKI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_月]売上単価２", 0, excelRow).Value = dataList(Rowcnt).URI_TNK2_NUKI_TUKI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_月]売上単価３", 0, excelRow).Value = dataList(Rowcnt).URI_TNK3_NUKI_TUKI
                    XlsReport.Cell("**[ﾚﾝﾀﾙ_月]売上単価４", 0, excelRow).Value = dataList(Rowcnt).URI_TNK4_NUKI_TUKI

                    XlsReport.Cell("**滅失単価", 0, excelRow).Value = dataList(Rowcnt).MESSON_TNK_NUKI
                    XlsReport.Cell("**在庫単価", 0, excelRow).Value = dataList(Rowcnt).ZAIKO_TNK_NUKI
                    XlsReport.Cell("**単位", 0, excelRow).Value = dataList(Rowcnt).TANI_NM
                    XlsReport.Cell("**得意先コード", 0, excelRow).Value = dataList(Rowcnt).TOKSK_CD
                    XlsReport.Cell("**得意先略名", 0, excelRow).Value = dataList(Rowcnt).TOKSK_RM
                    XlsReport.Cell("**仕入先コード", 0, excelRow).Value = dataList(Rowcnt).SIRSK_CD
                    XlsReport.Cell("**仕入先略名", 0, excelRow).Value = dataList(Rowcnt).SIRSK_RM
                    XlsReport.Cell("**備考", 0, excelRow).Value = dataList(Rowcnt).BIKOU
                    ' Any value other than genmSiyoKbn.SiyoOn prints as 使用しない.
                    If dataList(Rowcnt).SIYO_KBN = genmSiyoKbn.SiyoOn Then
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用する"
                    Else
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用しない"
                    End If
                    XlsReport.Cell("**備考2", 0, excelRow).Value = dataList(Rowcnt).BIKOU2
                    If dataList(Rowcnt).SIYO_KBN = genmSiyoKbn.SiyoOn Then
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用する"
                    Else
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用しない"
                    End If
                    XlsReport.Cell("**備考3", 0, excelRow).Value = dataList(Rowcnt).BIKOU3
                    If dataList(Rowcnt).SIYO_KBN = genmSiyoKbn.SiyoOn Then
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用する"
                    Else
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用しない"
                    End If
                    XlsReport.Cell("**[付属品]商品コード１", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_1
                    XlsReport.Cell("**[付属品]商品コード２", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_2
                    XlsReport.Cell("**[付属品]商品コード３", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_3
                    XlsReport.Cell("**[付属品]商品コード４", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_4
                    XlsReport.Cell("**[付属品]商品コード５", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_5
                    XlsReport.Cell("**[付属品]商品コード６", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_6
                    XlsReport.Cell("**[付属品]商品コード７", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_7
                    XlsReport.Cell("**[付属品]商品コード８", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_8
                    XlsReport.Cell("**[付属品]商品コード９", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_9
                    XlsReport.Cell("**[付属品]商品コード10", 0, excelRow).Value = dataList(Rowcnt).HIN_CD_ACCESSORY_10

                    XlsReport.Cell("**[付属品]付属数１", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_1
                    XlsReport.Cell("**[付属品]付属数２", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_2
                    XlsReport.Cell("**[付属品]付属数３", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_3
                    XlsReport.Cell("**[付属品]付属数４", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_4
                    XlsReport.Cell("**[付属品]付属数５", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_5
                    XlsReport.Cell("**[付属品]付属数６", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_6
                    XlsReport.Cell("**[付属品]付属数７", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_7
                    XlsReport.Cell("**[付属品]付属数８", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_8
                    XlsReport.Cell("**[付属品]付属数９", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_9
                    XlsReport.Cell("**[付属品]付属数10", 0, excelRow).Value = dataList(Rowcnt).SUR_ACCESSORY_10

                    ' The expense and debit-account cells are filled only when gunyMIHARAI_OPTION
                    ' is Ari. gunyKAIKEI_SOFT then picks which of three field sets supplies the
                    ' same three cells, and any other setting leaves them untouched.
                    If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                        XlsReport.Cell("**諸経費区分", 0, excelRow).Value = dataList(Rowcnt).SYOKEIHI_FL

                        Select Case gunyKAIKEI_SOFT
                            Case genmKaikeiSoft.Bugyo_i
                                XlsReport.Cell("**借方科目", 0, excelRow).Value = dataList(Rowcnt).BUGYO_KARI_KMK
                                XlsReport.Cell("**借方補助使用", 0, excelRow).Value = dataList(Rowcnt).BUGYO_KARI_HJO_FL
                                XlsReport.Cell("**借方補助", 0, excelRow).Value = dataList(Rowcnt).BUGYO_KARI_HJO
                            Case genmKaikeiSoft.Yayoi
                                XlsReport.Cell("**借方科目", 0, excelRow).Value = dataList(Rowcnt).YAYOI_KARI_KMK
                                XlsReport.Cell("**借方補助使用", 0, excelRow).Value = dataList(Rowcnt).YAYOI_KARI_HJO_FL
                                XlsReport.Cell("**借方補助", 0, excelRow).Value = dataList(Rowcnt).YAYOI_KARI_HJO
                            Case genmKaikeiSoft.Daijin
                                XlsReport.Cell("**借方科目", 0, excelRow).Value = dataList(Rowcnt).DAIJIN_KARI_KMK
                                XlsReport.Cell("**借方補助使用", 0, excelRow).Value = dataList(Rowcnt).DAIJIN_KARI_HJO_FL
                                XlsReport.Cell("**借方補助", 0, excelRow).Value = dataList(Rowcnt).DAIJIN_KARI_HJO
                        End Select
                    End If

                    XlsReport.Cell("**単位重量", 0, excelRow).Value = dataList(Rowcnt).TANI_JUR
                    XlsReport.Cell("**金額端数区分", 0, excelRow).Value = GetValListNm(m_listKngHsuFl, CStr(dataList(Rowcnt).KNG_HSU_FL))
                    XlsReport.Cell("**画像パス", 0, excelRow).Value = dataList(Rowcnt).GAZO_PATH
                    XlsReport.Cell("**コメント", 0, excelRow).Value = dataList(Rowcnt).COMMENT
                    XlsReport.Cell("**単品管理", 0, excelRow).Value = GetValListNm(m_listTanpinFl, CStr(dataList(Rowcnt).TANPIN_FL))

                    XlsReport.Cell("**機材タイプ", 0, excelRow).Value = GetValListNm(m_listKizaiFl, CStr(dataList(Rowcnt).KIZAI_FL))
                    XlsReport.Cell("**伝票印刷", 0, excelRow).Value = GetValListNm(m_listNouhinPrinFl, CStr(dataList(Rowcnt).NOUHIN_PRIN_FL))
                    If dataList(Rowcnt).SIYO_KBN = genmSiyoKbn.SiyoOn Then
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用する"
                    Else
                        XlsReport.Cell("**使用区分", 0, excelRow).Value = "使用しない"
                    End If
                    XlsReport.Cell("**登録日時", 0, excelRow).Value = dataList(Rowcnt).TRK_YMD
                    XlsReport.Cell("**更新日時", 0, excelRow).Value = dataList(Rowcnt).MNT_YMD
                    XlsReport.Cell("**入力担当者コード", 0, excelRow).Value = dataList(Rowcnt).INPMAN
                    XlsReport.Cell("**入力担当者略名", 0, excelRow).Value = dataList(Rowcnt).INPMAN_RM
                    XlsReport.Cell("**更新回数", 0, excelRow).Value = dataList(Rowcnt).CNTER


                    ' One progress step per record; a cancel exits with the report still open, and
                    ' Finally ends it.
                    m_frmSyori.CountUp(1)
                    Application.DoEvents()
                    'キャンセル
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        Exit Sub
                    End If
                Next

                ' Page and report are ended before GetDocument hands the finished document to the
                ' preview form.
                XlsReport.Page.End()
                XlsReport.Report.End()

                ' The preview form gets a title and a path under gstrMyTmpDirNm; the document is
                ' fetched by the name given to Report.Start.
                frmPreview = New FRM_COM01_Preview("商品登録", gstrMyTmpDirNm & "\商品登録", "", True)
                frmPreview.SetDocument(XlsxReport1.GetDocument("商品登録"))
                ' Preview shows the form modally over this one; printing sends the document
                ' straight to the printer without showing it. The form is disposed either way.
                If PI_IsPreview = True Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
                frmPreview.Dispose()
                frmPreview = Nothing

                XlsReport = Nothing
            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod().ReflectedType.ToString() & vbCrLf &
                    st.GetMethod().Name
        Finally
            ' Restored on every exit path, including early exits and exceptions.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Ends the page and report again for runs that left the loop early; on the normal path
            ' they are already ended, so any error here is ignored.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            ' Closing the dialog is wrapped so a failure there cannot keep strMsg from the message
            ' box below.
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Initialize runs first so that a SiyoKbn value from an earlier run does not stay set when the
    ''' checkbox is cleared, since SiyoKbn is only assigned when the box is checked. The code range
    ''' is copied as typed, including empty text.
    ''' </summary>
    Private Sub SetJoken()
        With m_clsHin
            .m_Joken.Initialize()
            .m_Joken.Cd1 = txtCd1.Text
            .m_Joken.Cd2 = txtCd2.Text
            If chkSiyoKbn.Checked = True Then
                .m_Joken.SiyoKbn = defFindSiyoKbn.SiyoOn
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns every report component error except FileNotOpenError into an exception carrying the
    ''' error number and message.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        If XlsxReport1.ErrorNo <> AdvanceSoftware.VBReport.ErrorNo.FileNotOpenError Then
            Throw New Exception("ﾚﾎﾟｰﾄ出力ｴﾗｰ(" & XlsxReport1.ErrorNo.ToString & ")" & vbCrLf &
                        XlsxReport1.ErrorMessage)
        End If
    End Sub
    ''' <summary>
    ''' Opens the design template with the application registered for its extension; the path is the
    ''' same one ReportPrint checks.
    ''' </summary>
    Private Sub btnDesignXls_Click(sender As Object, e As EventArgs) Handles btnDesignXls.Click
        'デザインファイルを開く
        Process.Start(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
    End Sub
    ''' <summary>
    ''' Resets only the design-tab controls; the members and the INI keep their values until the
    ''' apply-and-save button is pressed.
    ''' </summary>
    Private Sub btnSyukkaVal_Click(sender As Object, e As EventArgs) Handles btnSyukkaVal.Click
        '出荷時の値に戻す
        txtDesignSheetNm.Text = C_XLS_SHEET_NM
        txtDesignStartRow.Value = C_XLS_ROW_START
        txtDesignItemRow.Value = C_XLS_ROW_ITEM
        txtDesignPageRow.Value = C_XLS_ROW_PAGE

    End Sub

    ''' <summary>
    ''' Copies the design-tab values into the members used by ReportPrint and writes the four keys
    ''' that Load reads, so the layout holds for this session and later ones. The sheet name is
    ''' trimmed, and an empty value is stored as is.
    ''' </summary>
    Private Sub btnDesignTekiyou_Click(sender As Object, e As EventArgs) Handles btnDesignHozon.Click
        '適用と保存
        m_DesignSheetNm = Trim(txtDesignSheetNm.Text)
        m_DesignStartRow = CInt(txtDesignStartRow.Value)
        m_DesignItemRow = CInt(txtDesignItemRow.Value)
        m_DesignPageRow = CInt(txtDesignPageRow.Value)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SheetName", m_DesignSheetNm)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "StartRow", CStr(m_DesignStartRow))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ItemRow", CStr(m_DesignItemRow))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PageRow", CStr(m_DesignPageRow))


    End Sub

    ''' <summary>
    ''' Handles both export buttons and branches on the sender's Name, so renaming either button
    ''' changes which path runs; sender must be a Button for the CType casts.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click, btnText.Click
        Dim strMsg As String = ""
        Dim frmPrint As FRM_FK09_001 = Nothing

        Try
            ' The list template path joins C_LST_FMT_FILENM, which carries its own backslash, and
            ' this check gates both the Excel and the text exports.
            If Com05_CheckFileExist(gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strMsg = "テンプレートファイルがありません" & vbCrLf &
                         "(" & gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If

            ' The dialog is created for Excel or text output, and CreateKoumokuList then fills its
            ' column list before it is shown.
            If CType(sender, Button).Name = "btnExcel" Then
                'Exceｌ
                frmPrint = New FRM_FK09_001(defMstOutListType.Excel, "商品")
            Else
                'テキスト
                frmPrint = New FRM_FK09_001(defMstOutListType.Text, "商品")
            End If

            '出力項目セット
            CreateKoumokuList(frmPrint.m_List)

            ' Only an OK result continues; the dialog then holds the chosen file name and the
            ' selected columns and, for text, the title, delimiter and quote settings.
            If frmPrint.ShowDialog = Windows.Forms.DialogResult.OK Then
                '既存ファイル削除
                Try
                    ' File.Delete does not throw when the file is absent, so an exception here
                    ' means an existing file could not be removed, for example because it is open,
                    ' and the export stops.
                    System.IO.File.Delete(frmPrint.m_FileName)
                Catch ex As Exception
                    strMsg = "既存ファイルの削除に失敗しました" & vbCrLf &
                             ex.Message
                    Exit Sub
                End Try

                If CType(sender, Button).Name = "btnExcel" Then
                    'Exceｌ

                    'ログ出力
                    FK01_WriteOpeLog("エクセル", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                    ' MakeExcel_Direct opens the saved workbook itself, so no completion message
                    ' is shown on this path, unlike the text path.
                    If MakeExcel_Direct(frmPrint.m_SelCol, frmPrint.m_FileName, strMsg) < 0 Then
                        Exit Sub
                    End If
                Else
                    'ログ出力
                    FK01_WriteOpeLog("テキスト", "商品コード: " & txtCd1.Text & " ～ " & txtCd2.Text)
                    ' A negative return carries its reason in strMsg, which Finally displays.
                    If MakeTxt(frmPrint.m_SelCol, frmPrint.m_FileName, frmPrint.m_ColTitle, frmPrint.m_Kugiri, frmPrint.m_Kakomi, strMsg) < 0 Then
                        Exit Sub
                    Else
                        MessageBox.Show("出力しました", "商品登録", MessageBoxButtons.OK)
                    End If
                End If

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod().ReflectedType.ToString() & vbCrLf &
                    st.GetMethod().Name
        Finally
            ' The dialog is disposed on every path, after its results have been read.
            If frmPrint IsNot Nothing Then
                frmPrint.Dispose()
                frmPrint = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

    End Sub

    ''' <summary>
    ''' Fills the column catalog offered by the export dialog. Each entry has a header label, the
    ''' DataSet column name the exporters read and an Excel type. The exporters special-case some
    ''' columns by matching JpnColNm against literal labels, so changing a label such as 金額端数区分 or
    ''' 使用区分 here sends that column to the generic formatting.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of gtypMstListKoumoku))

        ' One work entry is reused for every column; Initialize is called before each one is
        ' filled and added.
        Dim wk As gtypMstListKoumoku = New gtypMstListKoumoku
        With PO_KoumokuList
            .Clear()

            wk.Initialize()
            wk.JpnColNm = "商品コード"
            wk.SqlColNm = "HIN_CD"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "カナ"
            wk.SqlColNm = "HIN_KM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "品名"
            wk.SqlColNm = "HIN_NM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "商品略名"
            wk.SqlColNm = "HIN_RM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "機材タイプ"
            wk.SqlColNm = "KIZAI_FL"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "在庫管理要否"
            wk.SqlColNm = "ZAIKO_YOUHI"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "単品管理"
            wk.SqlColNm = "TANPIN_FL"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "伝票印刷"
            wk.SqlColNm = "NOUHIN_PRIN_FL"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "自社/他社フラグ"
            wk.SqlColNm = "JISYA_TASYA_FL"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "保証日数"
            wk.SqlColNm = "HOSYO_NISSU"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "遊休有効区分"
            wk.SqlColNm = "IDLE_VALID_FL"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "標準整備日数"
            wk.SqlColNm = "SEIBI_NISSU"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "商品種別名"
            wk.SqlColNm = "HIN_SYU_RM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            ' Classification labels come from the gstrHIN_BNR globals, so their header text
            ' depends on configuration.
            wk.JpnColNm = gstrHIN_BNR1 & "コード"
            wk.SqlColNm = "HIN_BNR_CD1"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_BNR1 & "名"
            wk.SqlColNm = "HIN_BNR_NM1"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_BNR2 & "コード"
            wk.SqlColNm = "HIN_BNR_CD2"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_BNR2 & "名"
            wk.SqlColNm = "HIN_BNR_NM2"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_BNR3 & "コード"
            wk.SqlColNm = "HIN_BNR_CD3"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_BNR3 & "名"
            wk.SqlColNm = "HIN_BNR_NM3"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "整備分類コード"
            wk.SqlColNm = "SEIBI_BNR_CD"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "整備分類名"
            wk.SqlColNm = "SEIBI_BNR_NM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "単位"
            wk.SqlColNm = "TANI_NM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "単位重量"
            wk.SqlColNm = "TANI_JUR"
            ' Marked xlGeneral with a format string, so MakeTxt formats it with FormatStr and
            ' MakeExcel_Direct writes it as a Decimal in a number-formatted column.
            wk.XlsDataType = defMstListExcelFormat.xlGeneral

            wk.SyosuKeta = gKetaJUR_SYOSU_DISP
            wk.FormatStr = gstrFmtJurSyosuDisp

            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "画像パス"
            wk.SqlColNm = "GAZO_PATH"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "コメント"
            wk.SqlColNm = "COMMENT"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            ' Category labels come from the gstrHIN_KBN globals, so none of them collides with the
            ' literal labels the exporters match.
            wk.JpnColNm = gstrHIN_KBN1
            wk.SqlColNm = "HIN_KBN1"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_KBN2
            wk.SqlColNm = "HIN_KBN2"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_KBN3
            wk.SqlColNm = "HIN_KBN3"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_KBN4
            wk.SqlColNm = "HIN_KBN4"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = gstrHIN_KBN5
            wk.SqlColNm = "HIN_KBN5"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "事業所コード"
            wk.SqlColNm = "JIGYOU_CD"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "事業所略名"
            wk.SqlColNm = "JIGYOU_RM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "金額端数区分"
            wk.SqlColNm = "KNG_HSU_FL"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "掛率使用要否"
            wk.SqlColNm = "KAKERITU_YOUHI"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "販売原価計算法"
            wk.SqlColNm = "GENKA_HOU"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "棚卸評価法"
            wk.SqlColNm = "TANA_HOU"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "課税区分売上"
            wk.SqlColNm = "KAZEI_URIRM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "課税区分仕入"
            wk.SqlColNm = "KAZEI_SIRRM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "得意先コード"
            wk.SqlColNm = "TOKSK_CD"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "得意先略名"
            wk.SqlColNm = "TOKSK_RM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "仕入先コード"
            wk.SqlColNm = "SIRSK_CD"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "仕入先略名"
            wk.SqlColNm = "SIRSK_RM"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "備考"
            wk.SqlColNm = "BIKOU"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "備考2"
            wk.SqlColNm = "BIKOU2"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "備考3"
            wk.SqlColNm = "BIKOU3"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            ' Same condition and accounting-software switch as the report, so the exported
            ' accounting columns match what ReportPrint fills.
            If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                wk.Initialize()
                wk.JpnColNm = "諸経費区分"
                wk.SqlColNm = "SYOKEIHI_FL"
                wk.XlsDataType = defMstListExcelFormat.xlGeneral
                wk.checked = False
                .Add(wk)

                Select Case gunyKAIKEI_SOFT
                    Case genmKaikeiSoft.Bugyo_i
                        wk.Initialize()
                        wk.JpnColNm = "借方科目"
                        wk.SqlColNm = "BUGYO_KARI_KMK"
                        wk.XlsDataType = defMstListExcelFormat.xlText
                        wk.checked = False
                        .Add(wk)

                        wk.Initialize()
                        wk.JpnColNm = "借方補助使用"
                        wk.SqlColNm = "BUGYO_KARI_HJO_FL"
                        wk.XlsDataType = defMstListExcelFormat.xlGeneral
                        wk.checked = False
                        .Add(wk)

                        wk.Initialize()
                        wk.JpnColNm = "借方補助"
                        wk.SqlColNm = "BUGYO_KARI_HJO"
                        wk.XlsDataType = defMstListExcelFormat.xlText
                        wk.checked = False
                        .Add(wk)

                    Case genmKaikeiSoft.Yayoi
                        wk.Initialize()
                        wk.JpnColNm = "借方科目"
                        wk.SqlColNm = "YAYOI_KARI_KMK"
                        wk.XlsDataType = defMstListExcelFormat.xlText
                        wk.checked = False
                        .Add(wk)

                        wk.Initialize()
                        wk.JpnColNm = "借方補助使用"
                        wk.SqlColNm = "YAYOI_KARI_HJO_FL"
                        wk.XlsDataType = defMstListExcelFormat.xlGeneral
                        wk.checked = False
                        .Add(wk)

                        wk.Initialize()
                        wk.JpnColNm = "借方補助"
                        wk.SqlColNm = "YAYOI_KARI_HJO"
                        wk.XlsDataType = defMstListExcelFormat.xlText
                        wk.checked = False
                        .Add(wk)

                    Case genmKaikeiSoft.Daijin
                        wk.Initialize()
                        wk.JpnColNm = "借方科目"
                        wk.SqlColNm = "DAIJIN_KARI_KMK"
                        wk.XlsDataType = defMstListExcelFormat.xlText
                        wk.checked = False
                        .Add(wk)

                        wk.Initialize()
                        wk.JpnColNm = "借方補助使用"
                        wk.SqlColNm = "DAIJIN_KARI_HJO_FL"
                        wk.XlsDataType = defMstListExcelFormat.xlGeneral
                        wk.checked = False
                        .Add(wk)

                        wk.Initialize()
                        wk.JpnColNm = "借方補助"
                        wk.SqlColNm = "DAIJIN_KARI_HJO"
                        wk.XlsDataType = defMstListExcelFormat.xlText
                        wk.checked = False
                        .Add(wk)

                End Select
            End If

            ' Price columns share one builder so every price gets the same type, decimal digits
            ' and format.
            .Add(SetTankaListItem("[販売] 標準原価単価", "HGEN_TNK_NUKI"))
            .Add(SetTankaListItem("[販売] 標準売上単価", "HURI_TNK_NUKI"))
            .Add(SetTankaListItem("[販売] 売上単価１", "URI_TNK1_NUKI"))
            .Add(SetTankaListItem("[販売] 売上単価２", "URI_TNK2_NUKI"))
            .Add(SetTankaListItem("[販売] 売上単価３", "URI_TNK3_NUKI"))
            .Add(SetTankaListItem("[販売] 売上単価４", "URI_TNK4_NUKI"))
            .Add(SetTankaListItem("[販売] 標準仕入単価", "HSIR_TNK_NUKI"))

            .Add(SetTankaListItem("[基本] 基本料原単価", "HGEN_TNK_NUKI_KIHON"))
            .Add(SetTankaListItem("[基本] 基本料単価", "HURI_TNK_NUKI_KIHON"))
            .Add(SetTankaListItem("[基本] 売上単価１", "URI_TNK1_NUKI_KIHON"))
            .Add(SetTankaListItem("[基本] 売上単価２", "URI_TNK2_NUKI_KIHON"))
            .Add(SetTankaListItem("[基本] 売上単価３", "URI_TNK3_NUKI_KIHON"))
            .Add(SetTankaListItem("[基本] 売上単価４", "URI_TNK4_NUKI_KIHON"))

            .Add(SetTankaListItem("[一括] 標準原価単価", "HGEN_TNK_NUKI_RENT"))
            .Add(SetTankaListItem("[一括] 標準売上単価", "HURI_TNK_NUKI_RENT"))
            .Add(SetTankaListItem("[一括] 売上単価１", "URI_TNK1_NUKI_RENT"))
            .Add(SetTankaListItem("[一括] 売上単価２", "URI_TNK2_NUKI_RENT"))
            .Add(SetTankaListItem("[一括] 売上単価３", "URI_TNK3_NUKI_RENT"))
            .Add(SetTankaListItem("[一括] 売上単価４", "URI_TNK4_NUKI_RENT"))

            .Add(SetTankaListItem("[日] 標準原価単価", "HGEN_TNK_NUKI_HI"))
            .Add(SetTankaListItem("[日] 標準売上単価", "HURI_TNK_NUKI_HI"))
            .Add(SetTankaListItem("[日] 売上単価１", "URI_TNK1_NUKI_HI"))
            .Add(SetTankaListItem("[日] 売上単価２", "URI_TNK2_NUKI_HI"))
            .Add(SetTankaListItem("[日] 売上単価３", "URI_TNK3_NUKI_HI"))
            .Add(SetTankaListItem("[日] 売上単価４", "URI_TNK4_NUKI_HI"))

            .Add(SetTankaListItem("[月] 標準原価単価", "HGEN_TNK_NUKI_TUKI"))
            .Add(SetTankaListItem("[月] 標準売上単価", "HURI_TNK_NUKI_TUKI"))
            .Add(SetTankaListItem("[月] 売上単価１", "URI_TNK1_NUKI_TUKI"))
            .Add(SetTankaListItem("[月] 売上単価２", "URI_TNK2_NUKI_TUKI"))
            .Add(SetTankaListItem("[月] 売上単価３", "URI_TNK3_NUKI_TUKI"))
            .Add(SetTankaListItem("[月] 売上単価４", "URI_TNK4_NUKI_TUKI"))

            .Add(SetTankaListItem("滅失・全損原単価", "MESSON_GEN_TNK_NUKI"))
            .Add(SetTankaListItem("滅失・全損単価", "MESSON_TNK_NUKI"))
            .Add(SetTankaListItem("在庫単価", "ZAIKO_TNK_NUKI"))

            ' Accessory codes and quantities each have their own builder, giving ten text columns
            ' and ten numeric columns.
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード１", "HIN_CD_ACCESSORY_1"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード２", "HIN_CD_ACCESSORY_2"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード３", "HIN_CD_ACCESSORY_3"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード４", "HIN_CD_ACCESSORY_4"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード５", "HIN_CD_ACCESSORY_5"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード６", "HIN_CD_ACCESSORY_6"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード７", "HIN_CD_ACCESSORY_7"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード８", "HIN_CD_ACCESSORY_8"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード９", "HIN_CD_ACCESSORY_9"))
            .Add(Set_HinCdAccessory_ListItem("[付属品] 商品コード10", "HIN_CD_ACCESSORY_10"))

            .Add(Set_SurAccessory_ListItem("[付属品] 付属数１", "SUR_ACCESSORY_1"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数２", "SUR_ACCESSORY_2"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数３", "SUR_ACCESSORY_3"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数４", "SUR_ACCESSORY_4"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数５", "SUR_ACCESSORY_5"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数６", "SUR_ACCESSORY_6"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数７", "SUR_ACCESSORY_7"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数８", "SUR_ACCESSORY_8"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数９", "SUR_ACCESSORY_9"))
            .Add(Set_SurAccessory_ListItem("[付属品] 付属数10", "SUR_ACCESSORY_10"))

            ' The label 使用区分 is matched in both exporters, which write a display name instead of
            ' the raw SIYO_KBN value.
            wk.Initialize()
            wk.JpnColNm = "使用区分"
            wk.SqlColNm = "SIYO_KBN"
            wk.XlsDataType = defMstListExcelFormat.xlGeneral
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "登録日時"
            wk.SqlColNm = "TRK_YMD"
            wk.XlsDataType = defMstListExcelFormat.xlGeneral
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "更新日時"
            wk.SqlColNm = "MNT_YMD"
            wk.XlsDataType = defMstListExcelFormat.xlGeneral
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "入力担当者コード"
            wk.SqlColNm = "INPMAN"
            wk.XlsDataType = defMstListExcelFormat.xlText
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "入力担当者略名"
            wk.SqlColNm = "INPMAN_RM"
            wk.XlsDataType = defMstListExcelFormat.xlGeneral
            wk.checked = False
            .Add(wk)

            wk.Initialize()
            wk.JpnColNm = "更新回数"
            wk.SqlColNm = "CNTER"
            wk.XlsDataType = defMstListExcelFormat.xlGeneral
            wk.checked = False
            .Add(wk)
        End With

    End Sub

    ''' <summary>
    ''' Builds a price column: xlGeneral with gKetaTANKA_SYOSU_DISP digits and
    ''' gstrFmtTankaSyosuDisp, the same format the report applies to price cells.
    ''' </summary>
    Private Function SetTankaListItem(PI_JpnColNm As String, PI_SqlColNm As String) As gtypMstListKoumoku
        Dim SetItem As gtypMstListKoumoku = New gtypMstListKoumoku
        SetItem.Initialize()
        SetItem.JpnColNm = PI_JpnColNm
        SetItem.SqlColNm = PI_SqlColNm
        SetItem.XlsDataType = defMstListExcelFormat.xlGeneral

        SetItem.SyosuKeta = gKetaTANKA_SYOSU_DISP
        SetItem.FormatStr = gstrFmtTankaSyosuDisp

        SetItem.checked = False
        Return SetItem
    End Function

    ''' <summary>
    ''' Accessory product codes are text, so the Excel export writes them as trimmed strings in an
    ''' "@" column.
    ''' </summary>
    Private Function Set_HinCdAccessory_ListItem(PI_JpnColNm As String, PI_SqlColNm As String) As gtypMstListKoumoku
        Dim SetItem As gtypMstListKoumoku = New gtypMstListKoumoku
        SetItem.Initialize()
        SetItem.JpnColNm = PI_JpnColNm
        SetItem.SqlColNm = PI_SqlColNm
        SetItem.XlsDataType = defMstListExcelFormat.xlText
        SetItem.checked = False
        Return SetItem
    End Function

    ''' <summary>
    ''' Accessory quantities are numeric with the quantity digits and format, so MakeExcel_Direct
    ''' writes them as Decimal values.
    ''' </summary>
    Private Function Set_SurAccessory_ListItem(PI_JpnColNm As String, PI_SqlColNm As String) As gtypMstListKoumoku
        Dim SetItem As gtypMstListKoumoku = New gtypMstListKoumoku
        SetItem.Initialize()
        SetItem.JpnColNm = PI_JpnColNm
        SetItem.SqlColNm = PI_SqlColNm
        SetItem.XlsDataType = defMstListExcelFormat.xlGeneral
        SetItem.SyosuKeta = gKetaSUR_SYOSU_DISP
        SetItem.FormatStr = gstrFmtSurSyosuDisp
        SetItem.checked = False
        Return SetItem
    End Function

    ''' <summary>
    ''' Writes the selected columns to a Shift_JIS text file, one line per product, with an optional
    ''' header line. Returns 0 on success and -255 on failure or cancel, with the reason in
    ''' PO_ErrMsg. Values that need display names go through GetValListNm; other columns become
    ''' formatted numbers or trimmed, quoted text.
    ''' </summary>
    Private Function MakeTxt(ByRef PI_OutList As List(Of gtypMstListKoumoku), ByRef PI_FileNm As String,
                        ByRef PI_ColTitle As Boolean, ByRef PI_Kugiri As String, ByRef PI_Kakomi As String,
                         ByRef PO_ErrMsg As String) As Integer
        Dim lngRcount As Integer
        Dim UtiWk As String = ""
        Dim dataset As DataSet = Nothing

        ' Set first so every Exit Function and the Catch path return -255.
        MakeTxt = -255

        Try
            PO_ErrMsg = ""


            ' Same dialog setup, filter and fetch order as ReportPrint: SetJoken must precede
            ' GetHin.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()

            dataset = New DataSet

            ' This overload fills a DataSet, unlike ReportPrint's list, and columns are read by
            ' name from its first table.
            lngRcount = m_clsHin.GetHin(dataset, "", PO_ErrMsg)


            If lngRcount < 0 Then
                '失敗
                Exit Function
            ElseIf lngRcount = 15 Then
                'データなし
                PO_ErrMsg = "出力するデータがありません"
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            'キャンセル
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Opens with append False, so the file is overwritten, and encodes with Shift_JIS; the
            ' Using block closes it on every exit, including a cancel.
            Using sw As StreamWriter = New StreamWriter(PI_FileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))

                Dim Rowcnt, colcnt As Integer
                Dim strSql As String = ""
                ' The header line joins the JpnColNm values with PI_Kugiri and no quoting; with a
                ' comma and two columns it reads 商品コード,品名.
                If PI_ColTitle = True Then
                    UtiWk = ""
                    For colcnt = 0 To PI_OutList.Count - 1
                        If colcnt <> 0 Then
                            UtiWk = UtiWk & PI_Kugiri
                        End If
                        UtiWk = UtiWk & PI_OutList(colcnt).JpnColNm
                    Next
                    sw.WriteLine(UtiWk)
                End If
                With dataset.Tables(0)
                    m_frmSyori.SetBarValue(.Rows.Count, 0, 0)
                    ' Columns come out in the order of PI_OutList, with the delimiter placed
                    ' before every column except the first.
                    For Rowcnt = 0 To .Rows.Count - 1
                        UtiWk = ""
                        For colcnt = 0 To PI_OutList.Count - 1
                            If colcnt <> 0 Then
                                UtiWk = UtiWk & PI_Kugiri
                            End If
                            strSql = PI_OutList(colcnt).SqlColNm
                            ' Columns that need display names are picked by their Japanese label,
                            ' so the labels here must match those set in CreateKoumokuList.
                            Select Case PI_OutList(colcnt).JpnColNm
                                Case "金額端数区分"
                                    UtiWk = UtiWk & GetValListNm(m_listKngHsuFl, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "掛率使用要否"
                                    UtiWk = UtiWk & GetValListNm(m_listKakerituYouhi, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "在庫管理要否"
                                    UtiWk = UtiWk & GetValListNm(m_listZaikoYouhi, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "棚卸評価法"
                                    UtiWk = UtiWk & GetValListNm(m_listTanaHou, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "販売原価計算法"
                                    UtiWk = UtiWk & GetValListNm(m_listGenkaHou, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "自社/他社フラグ"
                                    UtiWk = UtiWk & GetValListNm(m_listJisyaTasyaFl, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "遊休有効区分"
                                    UtiWk = UtiWk & GetValListNm(m_listIdleValidKbn, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "単品管理"
                                    UtiWk = UtiWk & GetValListNm(m_listTanpinFl, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "機材タイプ"
                                    UtiWk = UtiWk & GetValListNm(m_listKizaiFl, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "伝票印刷"
                                    UtiWk = UtiWk & GetValListNm(m_listNouhinPrinFl, CStr(.Rows(Rowcnt).Item(strSql)))
                                Case "使用区分"
                                    ' 使用区分 becomes fixed text here, while MakeExcel_Direct looks
                                    ' it up in m_listSiyoKbn.
                                    If CInt(.Rows(Rowcnt).Item(strSql)) = genmSiyoKbn.SiyoOn Then
                                        UtiWk = UtiWk & "使用する"
                                    Else
                                        UtiWk = UtiWk & "使用しない"
                                    End If
                                Case Else
                                    ' Numeric columns go through Format with their FormatStr, and
                                    ' a null is formatted as 0, so the field never comes out
                                    ' empty.
                                    If PI_OutList(colcnt).XlsDataType = defMstListExcelFormat.xlGeneral Then
                                        If .Rows(Rowcnt).IsNull(strSql) = False Then
                                            UtiWk = UtiWk &
                                                    Format(.Rows(Rowcnt).Item(strSql), PI_OutList(colcnt).FormatStr)
                                        Else
                                            UtiWk = UtiWk &
                                                    Format(0, PI_OutList(colcnt).FormatStr)
                                        End If
                                    Else
                                        ' Text is trimmed, each CRLF pair becomes a space, and the
                                        ' result is wrapped in PI_Kakomi. With a double quote as
                                        ' PI_Kakomi, " ab" & vbCrLf & "cd " becomes "ab cd" in
                                        ' quotes, and a null becomes two quote characters.
                                        If .Rows(Rowcnt).IsNull(strSql) = False Then
                                            UtiWk = UtiWk & PI_Kakomi &
                                                    Replace(Trim(CStr(.Rows(Rowcnt).Item(strSql))),
                                                    vbCrLf, " ") & PI_Kakomi
                                        Else
                                            UtiWk = UtiWk & PI_Kakomi & PI_Kakomi
                                        End If
                                    End If

                            End Select
                        Next
                        sw.WriteLine(UtiWk)


                        ' One progress step per written line; on cancel the Using block closes the
                        ' writer, so the file keeps the lines written so far.
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        'キャンセル
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Function
                        End If
                    Next
                End With

            End Using

            ' Disposed here on success; Finally repeats this only when an early exit left the
            ' DataSet set.
            dataset.Dispose()
            dataset = Nothing

            MakeTxt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod().ReflectedType.ToString() & vbCrLf &
                    st.GetMethod().Name
        Finally
            If dataset IsNot Nothing Then
                dataset.Dispose()
                dataset = Nothing
            End If
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' Writes the selected columns into a new workbook with one sheet, with the header in row 1 and
    ''' one product per row from row 2, then saves and opens it. Returns 0 on success and -255 on
    ''' failure or cancel, with the reason in PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcel_Direct(ByRef PI_OutList As List(Of gtypMstListKoumoku),
                                      ByRef PI_FileNm As String,
                                      ByRef PO_ErrMsg As String) As Integer

        Dim lngRcount As Integer
        Dim dataset As DataSet = Nothing
        Dim i As Integer
        Dim xlsPack As ExcelPackage = Nothing

        ' Holds the failure value until every step up to the save has succeeded.
        MakeExcel_Direct = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            SetJoken()

            dataset = New DataSet

            lngRcount = m_clsHin.GetHin(dataset, "", PO_ErrMsg)
            If lngRcount < 0 Then
                '失敗
                Exit Function
            ElseIf lngRcount = 15 Then
                'データなし
                PO_ErrMsg = "出力するデータがありません"
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            'キャンセル
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '出力先
            Dim newFile = New FileInfo(PI_FileNm)
            ' A FileInfo caches file state, so after the delete a fresh one is made for the
            ' package.
            If newFile.Exists Then
                newFile.Delete()
                newFile = New FileInfo(PI_FileNm)
            End If
            ' The package is bound to the target file, but nothing is written there until Save.
            xlsPack = New ExcelPackage(newFile)
            Dim xlsSheet = xlsPack.Workbook.Worksheets.Add("Sheet1")

            Dim ColCount As Integer

            '項目名
            Dim rowCount As Integer = 1
            ' List index i maps to sheet column i + 1, since worksheet cells are 1-based; each
            ' column gets its font and either a number format or "@" for text.
            For i = 0 To PI_OutList.Count - 1

                xlsSheet.Cells(rowCount, (1 + i)).Value = PI_OutList(i).JpnColNm
                xlsSheet.Column(1 + i).Style.Font.Name = "Meiryo UI"

                ' A numeric format applies only to xlGeneral columns that carry a FormatStr; every
                ' other column is set to text.
                If PI_OutList(i).XlsDataType = defMstListExcelFormat.xlGeneral AndAlso PI_OutList(i).FormatStr <> "" Then
                    xlsSheet.Column(1 + i).Style.Numberformat.Format = PI_OutList(i).FormatStr
                Else
                    xlsSheet.Column(1 + i).Style.Numberformat.Format = "@"
                End If
            Next
            rowCount += 1

            'データ
            For lngRcount = 0 To dataset.Tables(0).Rows.Count - 1

                With dataset.Tables(0).Rows(lngRcount)

                    For ColCount = 0 To PI_OutList.Count - 1
                        Dim strSQL As String = PI_OutList(ColCount).SqlColNm

                        Select Case PI_OutList(ColCount).JpnColNm
                            Case "金額端数区分"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listKngHsuFl, CStr(.Item(strSQL)))
                            Case "掛率使用要否"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listKakerituYouhi, CStr(.Item(strSQL)))
                            Case "在庫管理要否"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listZaikoYouhi, CStr(.Item(strSQL)))
                            Case "棚卸評価法"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listTanaHou, CStr(.Item(strSQL)))
                            Case "販売原価計算法"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listGenkaHou, CStr(.Item(strSQL)))
                            Case "自社/他社フラグ"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listJisyaTasyaFl, CStr(.Item(strSQL)))
                            Case "遊休有効区分"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listIdleValidKbn, CStr(.Item(strSQL)))
                            Case "単品管理"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listTanpinFl, CStr(.Item(strSQL)))
                            Case "機材タイプ"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listKizaiFl, CStr(.Item(strSQL)))
                            Case "伝票印刷"
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listNouhinPrinFl, CStr(.Item(strSQL)))
                            Case "使用区分"
                                ' Here 使用区分 goes through m_listSiyoKbn, unlike the fixed strings
                                ' in MakeTxt.
                                xlsSheet.Cells(rowCount, (1 + ColCount)).Value = GetValListNm(m_listSiyoKbn, CStr(.Item(strSQL)))
                            Case Else
                                ' Numeric columns are written as Decimal values so the column
                                ' number format applies, and a null becomes 0.
                                If PI_OutList(ColCount).XlsDataType = defMstListExcelFormat.xlGeneral And PI_OutList(ColCount).FormatStr <> "" Then
                                    If .IsNull(strSQL) = False Then
                                        xlsSheet.Cells(rowCount, (1 + ColCount)).Value = CDec(.Item(strSQL))
                                    Else
                                        xlsSheet.Cells(rowCount, (1 + ColCount)).Value = 0
                                    End If
                                Else
                                    If .IsNull(strSQL) = False Then
                                        ' Text is trimmed and each CRLF pair becomes a space, as
                                        ' in MakeTxt but without quote characters; a null becomes
                                        ' an empty string.
                                        xlsSheet.Cells(rowCount, (1 + ColCount)).Value = Replace(CStr(.Item(strSQL)).Trim, vbCrLf, " ")
                                    Else
                                        xlsSheet.Cells(rowCount, (1 + ColCount)).Value = ""
                                    End If
                                End If

                        End Select

                    Next
                End With
                rowCount += 1

                m_frmSyori.CountUp(1)
                Application.DoEvents()
                'キャンセル
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ' Column widths are fitted after all rows are written; the workbook is then saved and
            ' opened with its associated application.
            xlsSheet.Cells.AutoFitColumns()
            xlsPack.Save()
            Process.Start(PI_FileNm)

            dataset.Dispose()
            dataset = Nothing

            MakeExcel_Direct = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                    st.GetMethod().ReflectedType.ToString() & vbCrLf &
                    st.GetMethod().Name
        Finally
            If dataset IsNot Nothing Then
                dataset.Dispose()
                dataset = Nothing
            End If
            Try
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            ' The package is disposed on every path; since Save runs only after the last row, a
            ' cancel or error leaves no workbook written by this call.
            If xlsPack IsNot Nothing Then
                xlsPack.Dispose()
                xlsPack = Nothing
            End If

        End Try
    End Function
End Class

' Lets the user set a period, product range, group code and warehouse, then totals stock movements
' into a grid and can print or export the result. btnSearch_Click checks the input with
' FncErrCheck and loads m_Joken and m_ds through GetZanItiranData. ShowData then copies the hidden
' template sheet 0 into one Spread sheet per non-empty table. F10 runs PrintCommon, which sets the
' page design fields and calls PrintData, KaiPage and PrintKeisen to fill a VBReport template. F11
' exports the grid, and SubChangeMode enables F10 and F11 only after a search succeeds.
' Double-clicking a row starts the LZ12 program; window geometry and options go to the ini file
' when the form opens and closes.
Option Explicit On

Public Class FRM_LZ13_001
    Inherits FRM_COM01_001
    ''' <summary>
    ''' Screen states used by SubChangeMode, which decides from them which function keys are usable
    ''' and where focus goes.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum
    ''' <summary>
    ''' Each member's value is the Spread column index it fills, from 0 for HinCd_Hihyoji up to 16
    ''' for Sur_KasiKanou, so the enum and the designer column order must change together.
    ''' </summary>
    Private Enum enmCol
        HinCd_Hihyoji   'Sheet2にのみ存在
        GrpCd
        GrpNm
        HinCd
        HinNm
        KanriNo
        Sur_Zan_Start
        Sur_Rental
        Sur_Sales
        Sur_Kensyu
        Sur_Messon
        Sur_Sir
        Sur_Nyuuko
        Sur_Syukko
        Sur_Zan_End
        Sur_Miseibi
        Sur_KasiKanou
        ListEnd
    End Enum

    ''' <summary>
    ''' Named Spread styles registered by SetSpdDefine and applied per cell by ShowData; the names
    ''' must match between the two methods.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    ''' <summary>
    ''' Program ID of the ledger program opened by double-click. It is used for the permission
    ''' lookup, the already-running check, the entry check and the C14_ACTIVE_PG polling.
    ''' </summary>
    Private Const C_URIDAI_PGID As String = "LZ12"
    Private Const C_URIDAI_EXENAME As String = "FkHb_LZ12.exe"

    Private Const C_XLS_SHEET_NM As String = "営業在庫一覧表"
    ''' <summary>
    ''' Page layout of the VBReport template: detail rows start at row 9, each record takes 1 row, a
    ''' page is 45 rows high, and the normal design sheet is 13 columns wide.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 13
    Private Const C_DSN_PAGEROW As Integer = 45

    ''' <summary>
    ''' Design sheet and width used instead of the normal ones when single-item display is on; it is
    ''' one column wider for the management number.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_TANPIN As String = "営業在庫一覧表_単品"
    Private Const C_DSN_COLS_TANPIN As Integer = 14

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"


    ''' <summary>
    ''' Last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' Permission level for the LZ12 program. It is read in the constructor and checked before a
    ''' double-click may launch that program.
    ''' </summary>
    Private m_nKyokaKbn_Zaidai As Integer
    ''' <summary>
    ''' Full path of the LZ12 executable, built once in the constructor from the exe directory.
    ''' </summary>
    Private m_exePath_Zaidai As String

    ''' <summary>
    ''' Condition text printed in the report header. PrintCommon builds it as one line and
    ''' SubF11Syori as several lines, each rebuilding it from empty.
    ''' </summary>
    Dim m_prtJoken As New Text.StringBuilder
    ''' <summary>
    ''' Pages started so far in PrintData; 0 means the first page's header cells have not been
    ''' filled yet.
    ''' </summary>
    Dim m_outPageCount As Integer
    ''' <summary>
    ''' Detail rows already written on the current page. It is added to m_Design_StartRow to find
    ''' the sheet row, and KaiPage resets it to 0 on each new page.
    ''' </summary>
    Dim m_xlsOutRowCount As Integer

    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Layout values copied from the constants by PrintCommon before PrintData runs; PrintData,
    ''' KaiPage and PrintKeisen all read them.
    ''' </summary>
    Dim m_Design_StartRow As Integer
    Dim m_Design_Rows As Integer
    Dim m_Design_Cols As Integer
    Dim m_Design_PageRow As Integer
    Dim m_Design_ShtNm As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' strErrMsg is filled by a failing call or by the Catch; the Finally shows it and aborts
        ' the dialog, so an error here leaves the form unusable.
        Dim strErrMsg As String = ""
        Dim wstrVisible As String = ""


        Try
            Me.Text = Me.lblFrmTitle.Text
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' A stored Maximized state maximizes the form. Any other state except Minimized
            ' restores the saved size and position, and a stored Minimized restores nothing. Each
            ' value is applied only if the ini read succeeds and is not empty.
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", wstrVisible) = 0 And wstrVisible <> "" Then
                If wstrVisible = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wstrVisible <> CStr(FormWindowState.Minimized) Then
                    If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", wstrVisible) = 0 And wstrVisible <> "" Then
                        Me.Width = CInt(wstrVisible)
                    End If
                    If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", wstrVisible) = 0 And wstrVisible <> "" Then
                        Me.Height = CInt(wstrVisible)
                    End If
                    If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", wstrVisible) = 0 And wstrVisible <> "" Then
                        Me.Top = CInt(wstrVisible)
                    End If
                    If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", wstrVisible) = 0 And wstrVisible <> "" Then
                        Me.Left = CInt(wstrVisible)
                    End If
                End If
            End If

            ' Preview stays on unless the ini explicitly holds "0", so a missing or unreadable key
            ' defaults to preview.
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", wstrVisible) = 0 And wstrVisible = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If
            ' Template file name is built from the program ID and name; PrintCommon checks that it
            ' exists in gstrXlsDirNm before printing.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' Initialize comes first so that ReadIni can overlay the saved options on the
            ' defaults; ReadIni's return value is not checked here.
            m_Joken.Initialize()
            ReadIni()

            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message, and strErrMsg is still empty here, so a failure
            ' only stops the rest of the setup without a second message.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' A failed permission lookup fills strErrMsg, so the Finally below shows it and sets
            ' DialogResult to Abort.
            If FK01_GetKengen(C_URIDAI_PGID, gstrInpMan, Me.m_nKyokaKbn_Zaidai, strErrMsg) <> 0 Then
                Exit Sub
            End If

            COM05_PathBuild(gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Zaidai)


            ' The third report type's caption is built at run time from the product classification
            ' title, and index 1 is the default selection.
            Me.cboTyohyo.Items.Item(2).Text = gstrHIN_BNR1 & "別商品順"
            Me.Label8.Text = gstrHIN_BNR1
            Me.cboTyohyo.SelectedIndex = 1
            Me.chkTanpinOn.Checked = False
            ' The handler is called directly so that chkAddHinKei is locked even when Checked was
            ' already False and no change event is raised.
            chkTanpinOn_CheckedChanged(Nothing, Nothing)

            ' Period defaults to the current month: the start is day 01 of today's yyyyMM, and the
            ' end is the same yyyyMM with day 99 passed through COM06_99toDD.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            Me.txtKikanTo.Text = COM06_99toDD(Me.txtKikanFr.Text.Substring(0, 6) & "99")

            ' Clearing each code box and calling CdCheck also refreshes its name label to match
            ' the empty code.
            Me.txtHinCdFr.Text = ""
            txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()
            Me.txtBnrCd.Text = ""
            Me.lblBnrNm.Text = ""
            Me.txtBnrCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1


            ' Warehouse code comes from the saved conditions in m_Joken rather than starting
            ' empty.
            Me.txtSoukoCd.Text = m_Joken.SoukoCd
            Me.txtSoukoCd.CdCheck()

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#Region "フォームロード時処理"
    Private Sub FRM_LZ13_001_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try
            ' The form registers itself as an active program before it is shown; a negative result
            ' skips the setup, and the Finally then switches to InitErr if a message was returned.
            If FK01_UpdateActivePG(gstrPgID, MyBase.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If
            SetShortcuts(Me, Me.GcShortcut1, Nothing, True)
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
#End Region

#Region "フォームクロース時処理"
    Private Sub FRM_LZ13_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        FK01_WriteOpeLog("終了", "")

        ' CStr of the enum gives its number, which is the same form the constructor compares
        ' against. When maximized or minimized, the normal size and position are saved.
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))

        ' Preview is saved as "1" or "0" to match the constructor, which turns preview off only
        ' for "0".
        If Me.chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If


        ' The search options held in m_Joken are saved last, through WriteIni.
        WriteIni()
    End Sub
#End Region

#Region "キーダウン処理"
    Private Sub FRM_LZ13_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a drop-down is open, so the key reaches the drop-down instead of
        ' starting a search.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        ' The form is disabled while a search or output runs; this check keeps F1 from starting a
        ' second search during that time.
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "スプレッド書式設定"
    ''' <summary>
    ''' Prepares sheet 0 as a hidden, empty template that ShowData copies for every result sheet.
    ''' Returns 0 on success or -255 on failure, and shows any message itself.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""

        Try
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)

            With spdMain.Sheets(0)
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .RowHeader.Visible = False

                ' Each AddNamedStyle call reports failure through a non-zero return and strErrMsg;
                ' Exit Try skips the success return, so the function ends with -255.
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                    Exit Try
                End If
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then
                    Exit Try
                End If

                ' Quantity style ranges from -9,999,999 to 9,999,999 with gKetaSUR_SYOSU_DISP
                ' decimals. The integer style allows 14 digits and no decimals.
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                    Exit Try
                End If
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then
                    Exit Try
                End If

                ' The hidden code and group columns still hold data: the double-click handler
                ' reads product and group codes from them.
                With spdMain.Sheets(0)
                    .Columns(enmCol.HinCd_Hihyoji).Visible = False
                    .Columns(enmCol.GrpCd).Visible = False
                    .Columns(enmCol.GrpNm).Visible = False
                    ' Sheet 0 stays hidden with no rows. Result sheets are copies added after it,
                    ' and btnSearch_Click shows sheet 0 only when nothing was added.
                    .Visible = False
                    .RowCount = 0
                    ' Vertical and horizontal alignment are set for the columns from Sur_Rental
                    ' through Sur_Zan_End. Multi-line labels use vbCrLf to put the header text on
                    ' two lines.
                    .Columns(enmCol.Sur_Rental, enmCol.Sur_Zan_End).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
                    .Columns(enmCol.Sur_Rental, enmCol.Sur_Zan_End).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                    .Columns(enmCol.Sur_Rental).Label = "貸出"
                    .Columns(enmCol.Sur_Sales).Label = "売上" & vbCrLf & "(販売)"
                    .Columns(enmCol.Sur_Kensyu).Label = "検収" & vbCrLf & "引取"
                    .Columns(enmCol.Sur_Messon).Label = "滅失" & vbCrLf & "全損"
                    .Columns(enmCol.Sur_KasiKanou).Label = "貸出" & vbCrLf & "可能数"
                End With

            End With

            SetSpdDefine = 0
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        SetSpdDefine = -255
    End Function
#End Region

#Region "一覧画面表示"
    ''' <summary>
    ''' Builds one visible sheet per non-empty table in m_ds by cloning template sheet 0 and filling
    ''' its rows. Returns 0 on success or -255 on failure or cancel, after showing the message.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim wintFncRtn As Integer

        Try
            ' Header text and the KanriNo column's visibility are set on the template first, so
            ' that every clone made below inherits them.
            With spdMain.Sheets(0)
                .Visible = False
                .SheetName = C_XLS_SHEET_NM
                If CInt(m_Joken.HinJun) = CInt(HinNarabi.Cd) Then
                    .ColumnHeader.Cells(0, enmCol.HinCd).Text = "商品コード"
                Else
                    .ColumnHeader.Cells(0, enmCol.HinCd).Text = "商品カナ"
                End If

                .ColumnHeader.Cells(0, enmCol.HinNm).Text = "商品名"
                .ColumnHeader.Cells(0, enmCol.KanriNo).Text = gstrKIKAKU_TITLE
                If m_Joken.TanpinOn Then
                    .Columns(enmCol.KanriNo).Visible = True
                Else
                    .Columns(enmCol.KanriNo).Visible = False
                End If

            End With

            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)
            wintFncRtn = 0
            ' wintFncRtn counts the sheets added. After btnSearch_Click has removed every sheet
            ' but the template, the nth added sheet sits at index n, which is why it is used as
            ' the sheet index below.
            For wintIdx As Integer = 0 To m_ds.Tables.Count - 1
                If m_ds.Tables(wintIdx).Rows.Count <> 0 Then

                    wintFncRtn += 1
                    Dim wspdsheet As FarPoint.Win.Spread.SheetView = Nothing
                    ' The template is cloned by serializing sheet 0 to XML and loading it back as
                    ' a new SheetView, so every clone gets the styles, headers and hidden columns.
                    wspdsheet = CType(FarPoint.Win.Serializer.LoadObjectXml( _
                               GetType(FarPoint.Win.Spread.SheetView), _
                                  FarPoint.Win.Serializer.GetObjectXml( _
                                      spdMain.Sheets(0), _
                                   "CopySheet"), _
                               "CopySheet"), FarPoint.Win.Spread.SheetView)

                    If wspdsheet Is Nothing Then
                        strErrMsg = "シートのコピーに失敗しました"
                        Exit Try
                    End If

                    ' Grouped reports name each sheet after the first row's GROUP_NM. The
                    ' product-only report uses a full-width space, and both names go through
                    ' SpdComm.CheckSameSheetNm against the sheets already in spdMain.
                    If CInt(m_Joken.Tyohyo) <> CInt(TyohyoSyu.Hin) Then
                        wspdsheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, CStr(m_ds.Tables(wintIdx).Rows(0)("GROUP_NM")), False, 0)
                    Else
                        wspdsheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, "　", False, 0)
                    End If

                    wspdsheet.Visible = True
                    spdMain.Sheets.Add(wspdsheet)

                    With spdMain.Sheets(wintFncRtn)
                        With m_ds.Tables(wintIdx)
                            Dim intRowCnt As Integer = 0
                            For nRow As Integer = 0 To .Rows.Count - 1
                                ' One row is appended at the end for each data row, and intRowCnt
                                ' is the index of that new last row.
                                spdMain.Sheets(wintFncRtn).AddRows(spdMain.Sheets(wintFncRtn).RowCount, 1)
                                intRowCnt = spdMain.Sheets(wintFncRtn).RowCount - 1
                                ' The cells are set in enmCol order, and ListEnd matches the 17
                                ' columns set in the designer.
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.HinCd_Hihyoji, intRowCnt, enmCol.HinNm).StyleName = C_STYLENAME_TEXT
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.KanriNo).StyleName = C_STYLENAME_TEXT
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Zan_Start, intRowCnt, enmCol.Sur_KasiKanou).StyleName = C_STYLENAME_SUR

                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.HinCd_Hihyoji).Text = .Rows(nRow).Item("HIN_CD_HIHYOJI").ToString
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.GrpCd).Text = .Rows(nRow).Item("GROUP_CD").ToString
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.GrpNm).Text = .Rows(nRow).Item("GROUP_NM").ToString
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.HinCd).Text = .Rows(nRow).Item("HIN_CD").ToString
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.HinNm).Text = .Rows(nRow).Item("HIN_NM").ToString
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.KanriNo).Text = .Rows(nRow).Item("KANRI_NO").ToString
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Zan_Start).Value = .Rows(nRow).Item("SUR_ZAN_ZEN")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Rental).Value = .Rows(nRow).Item("SUR_URI_REN")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Sales).Value = .Rows(nRow).Item("SUR_URI_URI")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Kensyu).Value = .Rows(nRow).Item("SUR_KENSYU")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Messon).Value = .Rows(nRow).Item("SUR_MESSON")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Sir).Value = .Rows(nRow).Item("SUR_SIR")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Nyuuko).Value = .Rows(nRow).Item("SUR_NYU")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Syukko).Value = .Rows(nRow).Item("SUR_SYU")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Zan_End).Value = .Rows(nRow).Item("SUR_ZAN_KON")
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_Miseibi).Value = .Rows(nRow).Item("SUR_MISEIBI")
                                ' Available quantity is derived, not read: SUR_ZAN_KON minus
                                ' SUR_MISEIBI, so 12 on hand with 3 not yet serviced shows 9. A
                                ' DBNull in either column makes CDec throw, which lands in the
                                ' Catch.
                                spdMain.Sheets(wintFncRtn).Cells(intRowCnt, enmCol.Sur_KasiKanou).Value = CDec(.Rows(nRow).Item("SUR_ZAN_KON")) - CDec(.Rows(nRow).Item("SUR_MISEIBI"))

                                ' With single-item display on, rows whose HIN_CD is empty are
                                ' shaded light blue across every column.
                                If m_Joken.TanpinOn Then
                                    If CStr(.Rows(nRow).Item("HIN_CD")) = "" Then
                                        spdMain.Sheets(wintFncRtn).Cells(intRowCnt, 0, intRowCnt, spdMain.Sheets(wintFncRtn).ColumnCount - 1).BackColor = gcolorLightBlue
                                    End If
                                End If
                            Next

                            ' On the last table of a grouped report, the final two rows are frozen
                            ' at the bottom and coloured as totals. For example, with 10 rows,
                            ' rows 8 and 9 are coloured.
                            If (CInt(m_Joken.Tyohyo) <> CInt(TyohyoSyu.Hin)) And (wintIdx = m_ds.Tables.Count - 1) Then
                                '個数行が2行目に表示されて集計行のフォントを変える
                                '商品コード毎集計で2行目に表示される集計
                                spdMain.Sheets(wintFncRtn).FrozenTrailingRowCount = 2
                                spdMain.Sheets(wintFncRtn).Cells(spdMain.Sheets(wintFncRtn).RowCount - 2, 0, spdMain.Sheets(wintFncRtn).RowCount - 1, spdMain.Sheets(wintFncRtn).ColumnCount - 1).BackColor = gcolorGokeiBack
                                spdMain.Sheets(wintFncRtn).Cells(spdMain.Sheets(wintFncRtn).RowCount - 2, 0, spdMain.Sheets(wintFncRtn).RowCount - 1, spdMain.Sheets(wintFncRtn).ColumnCount - 1).ForeColor = gcolorGokeiFore

                            Else
                                '通常の集計行
                                spdMain.Sheets(wintFncRtn).FrozenTrailingRowCount = 1
                                spdMain.Sheets(wintFncRtn).Cells(spdMain.Sheets(wintFncRtn).RowCount - 1, 0, spdMain.Sheets(wintFncRtn).RowCount - 1, spdMain.Sheets(wintFncRtn).ColumnCount - 1).BackColor = gcolorGokeiBack
                                spdMain.Sheets(wintFncRtn).Cells(spdMain.Sheets(wintFncRtn).RowCount - 1, 0, spdMain.Sheets(wintFncRtn).RowCount - 1, spdMain.Sheets(wintFncRtn).ColumnCount - 1).ForeColor = gcolorGokeiFore
                            End If

                        End With
                    End With
                End If

                ' Progress advances once per table, empty or not. DoEvents lets the progress form
                ' process its cancel button before CancelClicked is checked.
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ShowData = 0
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ShowData = -255
    End Function
#End Region

#Region "一覧クリック時処理"
    ''' <summary>
    ''' Opens the LZ12 program for the clicked row with a command line built from the row and the
    ''' current conditions. It then polls until that program registers its window handle.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strErrMsg As String = ""
        Dim wintFncRtn As Integer
        Dim strCommand As String
        Dim wHwnd As IntPtr
        Dim strGamen As String
        Dim strExeMsg As String
        Dim strGrpCd As String
        Dim wstrHinCd As String
        Dim wintRowMax As Integer = 50
        Dim wintRowCount As Integer
        Dim strKanriNo As String

        strErrMsg = ""

        Try
            ' Without LZ12 permission the double-click silently does nothing.
            If Not FK01_Kengen_CanUse(Me.m_nKyokaKbn_Zaidai) Then
                Exit Sub
            End If

            ' Only the warehouse-by-product report passes the row's group code. An empty hidden
            ' product code ends the handler without launching anything.
            If m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
                strGrpCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.GrpCd).Text)
                wstrHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                If wstrHinCd = "" Then
                    Exit Sub
                End If

            Else
                ' The literal is two double-quote characters, so the command line gets an empty
                ' quoted argument and the later arguments keep their positions.
                strGrpCd = """"""
                wstrHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                If wstrHinCd = "" Then
                    Exit Sub
                End If
            End If
            ' The management number is passed only when its column is shown, which ShowData ties
            ' to the single-item setting; otherwise an empty quoted value is sent.
            If spdMain.ActiveSheet.Columns(enmCol.KanriNo).Visible Then
                strKanriNo = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.KanriNo).Text)
            Else
                strKanriNo = ""
            End If


            ' Disabled before launching; every Exit Sub below still passes through the Finally,
            ' which re-enables the form and resets the cursor.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Argument order: company, input person, terminal, terminal name, the literal 0,
            ' group, product, quoted management number, period start, period end, the HinJun
            ' number, then LZ13.
            strCommand = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & _
                        " 0 " & _
                        strGrpCd & " " & _
                        wstrHinCd & " " & _
                        """" & strKanriNo & """ " & _
                        m_Joken.KikanFr & " " & m_Joken.KikanTo & " " & CInt(m_Joken.HinJun) & "  LZ13"

            ' PG_Hyoji means the ledger is already open, so a second copy is not started.
            wintFncRtn = FK01_FncCheckHyojiPG(C_URIDAI_PGID, wHwnd, strErrMsg)
            If wintFncRtn < 0 Then
                Exit Sub
            ElseIf wintFncRtn = genmKidoSts.PG_Hyoji Then
                MessageBox.Show("商品台帳は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            strGamen = ""
            strExeMsg = ""
            ' A positive result means another terminal already runs the program named in
            ' strExeMsg, and that message replaces strErrMsg. A negative result keeps the message
            ' the call returned.
            wintFncRtn = FK01_FncEntry_PGID(C_URIDAI_PGID, strGamen, strExeMsg, strErrMsg, False)
            If wintFncRtn <> 0 Then
                If wintFncRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strExeMsg & "』 が起動されているため、" & vbCrLf &
                    "この端末で 『商品台帳』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' A Nothing result from Process.Start is treated as a launch failure, and any earlier
            ' text in strErrMsg is added below the failure message.
            If Process.Start(m_exePath_Zaidai, strCommand) Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub

            End If

            ' Polls every 100 ms. Result 0 means the handle row is found; result 15 is retried
            ' until wintRowCount passes 50, about five seconds, and the loop then ends with no
            ' message.
            wintRowCount = 0
            Do
                Threading.Thread.Sleep(100)
                wintFncRtn = ReadPgHandle(C_URIDAI_PGID, strErrMsg)
                If wintFncRtn = 0 Then
                    Exit Do
                ElseIf wintFncRtn = 15 Then
                    wintRowCount = wintRowCount + 1
                    If wintRowCount <= wintRowMax Then
                        'OK
                    Else
                        Exit Do
                    End If
                Else
                    ' Any other result means ReadPgHandle has already shown its own message, so
                    ' strErrMsg is cleared to avoid showing it twice.
                    strErrMsg = ""
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "残一覧DataSetへのデータ取得"
    ''' <summary>
    ''' Copies the screen conditions into m_Joken and rebuilds m_ds through GetData, which ShowData
    ''' and PrintData then read. Returns 0 on success or -255 on failure or cancel.
    ''' </summary>
    Private Function GetZanItiranData() As Integer
        Dim strErrMsg As String = ""
        Dim wretFncRet As Integer = -255

        Try
            ' The combo index is stored as the report type, so the combo's item order must match
            ' the TyohyoSyu values.
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            m_Joken.TanpinOn = Me.chkTanpinOn.Checked
            m_Joken.HinKeiOn = Me.chkAddHinKei.Checked

            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)
            m_Joken.HinCdFr = Trim(Me.txtHinCdFr.Text)
            m_Joken.HinCdTo = Trim(Me.txtHinCdTo.Text)
            m_Joken.BnrCd = Trim(Me.txtBnrCd.Text)
            m_Joken.SoukoCd = Me.txtSoukoCd.Text

            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous result set is disposed before a new DataSet is created, so m_ds never
            ' keeps tables from an earlier search.
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            ' GetData reports failure with a negative return and fills strErrMsg, which the
            ' Finally shows.
            If GetData(strErrMsg) < 0 Then
                Exit Try
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            wretFncRet = 0
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        GetZanItiranData = wretFncRet
    End Function

#End Region

#Region "PrintData(Excel出力)"
    ''' <summary>
    ''' Fills the VBReport template from every non-empty table in m_ds, page by page. PI_ForExcel
    ''' decides whether group names are written to the sheet-name cell on each group's first page.
    ''' Returns 0 or -255.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""
        Dim dt As DataTable

        Dim Xls1 As AdvanceSoftware.VBReport.CellReport
        Dim intRowStart As Integer

        Const D0 As Integer = -255
        PrintData = D0

        Try
            Xls1 = XlsxReport1

            m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

            ' Report.Start, Report.File and Page.Start must come in this order before any cell is
            ' written. The page starts from the design sheet chosen by PrintCommon.
            Xls1.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            Xls1.Report.Start(, C_XLS_SHEET_NM)
            Xls1.Report.File()

            Xls1.Page.Start(m_Design_ShtNm, "1")
            ' Page.Repeat is given rows 1 to m_Design_PageRow, the same page height that KaiPage
            ' measures against.
            Xls1.Page.Repeat(1, m_Design_PageRow)

            m_xlsOutRowCount = 0

            m_outPageCount = 0
            For nTable As Integer = 0 To m_ds.Tables.Count - 1
                dt = m_ds.Tables(nTable)
                If dt.Rows.Count <> 0 Then
                    ' The first non-empty table fills the header of the page already started. Each
                    ' later table calls KaiPage with a forced break, so every group begins on a
                    ' new page with its own group code and name.
                    If m_outPageCount = 0 Then
                        m_outPageCount = 1
                        Xls1.Cell("**会社コード").Value = gstrKaiCd
                        Xls1.Cell("**会社略名").Value = gstrKaiRyk
                        Xls1.Cell("**条件").Value = m_prtJoken.ToString
                        Xls1.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                        Xls1.Cell("**グループコード").Value = dt.Rows(0).Item("GROUP_CD")
                        Xls1.Cell("**グループ略名").Value = dt.Rows(0).Item("GROUP_NM")

                        If CInt(m_Joken.HinJun) = CInt(HinNarabi.Cd) Then
                            Xls1.Cell("**商品コードタイトル").Value = "商品コード"
                        Else
                            Xls1.Cell("**商品コードタイトル").Value = "商品カナ"
                        End If
                        Xls1.Cell("**商品名タイトル").Value = "商品名"
                        Xls1.Cell("**規格タイトル").Value = gstrKIKAKU_TITLE

                        If PI_ForExcel Then
                            Xls1.Cell("**エクセル出力時改シート名").Value = dt.Rows(0).Item("GROUP_NM")
                        End If

                    Else
                        KaiPage(CStr(dt.Rows(0).Item("GROUP_CD")), CStr(dt.Rows(0).Item("GROUP_NM")), True, PI_ForExcel)

                    End If

                    For nrow As Integer = 0 To dt.Rows.Count - 1
                        ' This call breaks only when the current page is full; the sheet-name cell
                        ' is not rewritten on such breaks.
                        KaiPage(CStr(dt.Rows(nrow).Item("GROUP_CD")), CStr(dt.Rows(nrow).Item("GROUP_NM")), False, False)
                        ' intRowStart is the row offset handed to each named cell; because every
                        ' record is one design row, the offset equals the rows already written on
                        ' this page.
                        intRowStart = m_xlsOutRowCount

                        'Vb-reportの設定(明細)
                        Xls1.Cell("**繰越数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**仕入数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**貸出数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**売上(販売)", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**検収引取数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**滅失全損数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**入庫数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**出庫数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**残高数量", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**未整備残数", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp
                        Xls1.Cell("**貸出可能数", 0, intRowStart).Attr.Format = gstrFmtSurSyosuDisp

                        Xls1.Cell("**商品コード", 0, intRowStart).Value = dt.Rows(nrow).Item("HIN_CD")
                        Xls1.Cell("**商品名", 0, intRowStart).Value = dt.Rows(nrow).Item("HIN_NM")
                        Xls1.Cell("**単品管理番号", 0, intRowStart).Value = dt.Rows(nrow).Item("KANRI_NO")

                        Xls1.Cell("**繰越数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_ZAN_ZEN")
                        Xls1.Cell("**仕入数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_SIR")
                        Xls1.Cell("**貸出数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_URI_REN")
                        Xls1.Cell("**売上(販売)", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_URI_URI")
                        Xls1.Cell("**検収引取数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_KENSYU")
                        Xls1.Cell("**滅失全損数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_MESSON")
                        Xls1.Cell("**入庫数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_NYU")
                        Xls1.Cell("**出庫数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_SYU")
                        Xls1.Cell("**残高数量", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_ZAN_KON")
                        Xls1.Cell("**未整備残数", 0, intRowStart).Value = dt.Rows(nrow).Item("SUR_MISEIBI")
                        ' Available quantity is computed the same way as on screen: closing
                        ' balance minus not-yet-serviced quantity.
                        Xls1.Cell("**貸出可能数", 0, intRowStart).Value = CDec(dt.Rows(nrow).Item("SUR_ZAN_KON")) - CDec(dt.Rows(nrow).Item("SUR_MISEIBI"))

                        ' The product-only report bolds only the last row of each table. Grouped
                        ' reports bold the last row of each table, except the final table, where
                        ' the last two rows are bolded.
                        If CInt(m_Joken.Tyohyo) = CInt(TyohyoSyu.Hin) Then
                            If nrow = dt.Rows.Count - 1 Then
                                'Vb-reportの設定(集計)
                                With Xls1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                                    .Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.FontBold
                                End With
                            End If
                        Else
                            If (nTable = m_ds.Tables.Count - 1 AndAlso nrow >= dt.Rows.Count - 2) _
                            OrElse (nTable <> m_ds.Tables.Count - 1 AndAlso nrow = dt.Rows.Count - 1) Then
                                'Vb-reportの設定(集計)
                                With Xls1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                                    .Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.FontBold
                                End With
                            End If
                        End If

                        ' Borders are drawn for every record; a failure there stops the output
                        ' with -255, and PrintKeisen shows its own message.
                        If PrintKeisen() < 0 Then
                            Exit Try
                        End If

                        ' The page row offset advances only after the record and its borders are
                        ' done, so KaiPage sees the next free row.
                        m_xlsOutRowCount += m_Design_Rows
                    Next

                End If

                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' Ending the page and report on success finishes the document that SubF10Syori then
            ' takes with GetDocument.
            Xls1.Page.End()
            Xls1.Report.End()
            Xls1 = Nothing

            Const D9 As Integer = 0
            PrintData = D9
            Exit Function
        Catch ex As Exception

            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' On failure or cancel this closes the report; any exception from ending it is ignored
            ' so that the message below is still shown.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

#Region "改ページ処理"
    ''' <summary>
    ''' 改ページを行う入力された改行制御がTrueの場合必ず改ページ
    ''' </summary>
    ''' <returns>改ページ実行有無</returns>
    ''' <remarks></remarks>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String,
                             ByVal PI_MustKaiPage As Boolean,
                             ByVal PI_ReplaceKaiSheetNm As Boolean) _
                                                                As Boolean
        ' NowRow is the template row the next record would start on. With start row 9, the break
        ' happens when NowRow reaches 45, at offset 36, so a page holds 36 detail rows.
        Dim NowRow As Integer

        KaiPage = False
        NowRow = m_xlsOutRowCount + m_Design_StartRow


        ' The second test matters only for multi-row records. With one row per record it is
        ' already covered by the NowRow >= 45 test.
        If PI_MustKaiPage = True Or NowRow >= m_Design_PageRow Or (NowRow + (m_Design_Rows - 1)) > m_Design_PageRow Then

            With Me.XlsxReport1
                ' A new page repeats the design rows and writes the whole header again, with the
                ' given group code and name in place of the earlier group's.
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken.ToString
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                .Cell("**グループコード").Value = PI_GroupCd
                .Cell("**グループ略名").Value = PI_GroupRm

                If CInt(m_Joken.HinJun) = CInt(HinNarabi.Cd) Then
                    .Cell("**商品コードタイトル").Value = "商品コード"
                Else
                    .Cell("**商品コードタイトル").Value = "商品カナ"
                End If

                .Cell("**商品名タイトル").Value = "商品名"
                .Cell("**規格タイトル").Value = gstrKIKAKU_TITLE

                If PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名").Value = PI_GroupRm
                End If
            End With

            ' The offset restarts at 0 so the next record lands on the new page's first detail
            ' row.
            m_xlsOutRowCount = 0
            m_outPageCount += 1
            KaiPage = True
        End If
    End Function

#End Region

#Region "PrintKeisen"
    ''' <summary>
    ''' Draws thin black borders around the record at the current row offset. Returns 0, or -255
    ''' after showing a message.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strErrMsg As String = ""

        Const D0 As Integer = 0
        Const D1 As Integer = -255
        Const D9 As Integer = D0

        Dim Xls1 As AdvanceSoftware.VBReport.CellReport

        PrintKeisen = D1

        Try
            Xls1 = XlsxReport1
            Const BORDERCOLOR As AdvanceSoftware.VBReport.xlColor = AdvanceSoftware.VBReport.xlColor.Black
            Const BORDERSTYLE As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.SolidThin
            ' The right edge is set first on the whole record range, then the top, bottom, left
            ' and right edges of the outer box are drawn.
            With Xls1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 _
                            , m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                .Attr.LineRight(BORDERSTYLE, BORDERCOLOR)
            End With
            With Xls1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 _
                            , m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1)
                .Attr.LineTop(BORDERSTYLE, BORDERCOLOR)
            End With
            With Xls1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1) _
                            , m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                .Attr.LineBottom(BORDERSTYLE, BORDERCOLOR)
            End With
            With Xls1.Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 _
                            , 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                .Attr.LineLeft(BORDERSTYLE, BORDERCOLOR)
            End With
            With Xls1.Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 _
                            , m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1))
                .Attr.LineRight(BORDERSTYLE, BORDERCOLOR)
            End With

            PrintKeisen = D9
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region "VBReportエラー処理"
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' VBReport errors are passed to the shared handler together with this form's report
        ' object.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

#Region "詳細設定ボタン処理"
    ''' <summary>
    ''' Opens the detail-settings dialog. On OK it runs the search again so the grid reflects the
    ''' new settings.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim winput As FRM_LZ13_002 = Nothing
        Dim wresult As DialogResult

        Try
            ' Report type and single-item flag are refreshed from the screen before the dialog
            ' opens, so m_Joken holds the current choices while it is shown.
            m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            m_Joken.TanpinOn = Me.chkTanpinOn.Checked

            winput = New FRM_LZ13_002
            wresult = winput.ShowDialog(Me)

            If wresult = DialogResult.OK Then
                btnSearch_Click(Nothing, Nothing)
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
            ' The form is re-enabled here in case an exception occurs during the dialog.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The dialog is always disposed, whether it returned OK, was cancelled or threw.
            If winput IsNot Nothing Then
                winput.Dispose()
                winput = Nothing
            End If

        End Try
    End Sub
#End Region

#Region "集計ボタン処理"
    ''' <summary>
    ''' Runs the whole search: validation, clearing old sheets, data retrieval, sheet building and
    ''' mode change. A progress form is shown and always closed at the end.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim wintRowMax As Integer
        Dim wFrm As Form
        Dim wHwnd As IntPtr

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' CdCheck refreshes each code box and its name before validation, so FncErrCheck and
            ' m_Joken see the final codes.
            Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.CdCheck()
            Me.txtBnrCd.CdCheck()

            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            FK01_WriteOpeLog("集計", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)

            spdMain.Visible = False

            ' Every sheet except template 0 is removed. RemoveAt(1) is repeated because indexes
            ' shift down: with 4 sheets, index 1 is removed 3 times.
            wintRowMax = spdMain.Sheets.Count - 1
            For i As Integer = 1 To wintRowMax
                spdMain.Sheets.RemoveAt(1)
            Next

            wFrm = Me
            ' The progress form has two captions, one for retrieval and one for display.
            ' GetZanItiranData and ShowData each reset its bar.
            m_frmSyori = New FRM_COM09_001(wFrm, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetZanItiranData() < 0 Then
                Exit Sub
            End If

            ' A DataSet with no tables ends the search with the zero-results message; the grid
            ' stays hidden and the mode is not changed.
            If m_ds.Tables.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            If ShowData() < 0 Then
                Exit Sub
            End If


            ' When result sheets exist, the first one is activated, scrolled to the top-left and
            ' focused on cell 0,0. Otherwise the empty template is shown.
            If spdMain.Sheets.Count > 1 Then
                Me.spdMain.ActiveSheet = spdMain.Sheets(1)
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Center, FarPoint.Win.Spread.HorizontalPosition.Center)
            Else
                spdMain.Sheets(0).Visible = True
                Me.spdMain.ActiveSheet = spdMain.Sheets(0)
            End If

            spdMain.Visible = True

            wHwnd = Me.Handle
            ' The main form is brought to the front before the progress form closes. m_frmSyori is
            ' set to Nothing so that the Finally cleanup skips it.
            FK01_FncToTopGamen(wHwnd, strErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Only this success path switches to Hyoji mode, which is what enables F10 and F11.
            SubChangeMode(MyMode.Hyoji)
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' Any error path still closes the progress form, and errors during that cleanup are
            ' ignored.
            Try
                If m_frmSyori IsNot Nothing Then
                    wHwnd = Me.Handle
                    FK01_FncToTopGamen(wHwnd, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "条件エラーチェック"
    ''' <summary>
    ''' Checks the period and product range, then derives the stock-state options stored in m_Joken.
    ''' Returns 0 if the input is valid, otherwise -255 after showing its own message.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim wretFncRet As Integer = -255

        Try
            ' Both period ends are required. Range checks compare the strings, which follows date
            ' order only while both use the same fixed yyyyMMdd form.
            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                strErrMsg = "期間を指定してください"

            ElseIf Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                strErrMsg = "期間を指定してください"

            ElseIf Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" Then
                If Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                    Me.ActiveControl = Me.txtKikanTo
                    strErrMsg = "期間の範囲指定が不正です"
                End If
            End If

            If strErrMsg = "" Then
                ' A product range is checked only when both ends are filled in, because an empty
                ' end means that side is open.
                If Trim(Me.txtHinCdFr.Text) <> "" And Trim(Me.txtHinCdTo.Text) <> "" Then
                    If Me.txtHinCdFr.Text > Me.txtHinCdTo.Text Then
                        Me.ActiveControl = Me.txtHinCdFr
                        strErrMsg = "商品の範囲指定が不正です"
                    End If
                End If
            End If

            If strErrMsg = "" Then
                m_Joken.Tyohyo = cboTyohyo.SelectedIndex
                m_Joken.TanpinOn = Me.chkTanpinOn.Checked
                ' Single-item display clears Keta. The stock-state filter is reset to NoCheck for
                ' single-item display, for reports other than warehouse-by-product, or when Keta
                ' is set.
                If m_Joken.TanpinOn Then
                    m_Joken.Keta = ""
                End If

                If m_Joken.TanpinOn OrElse m_Joken.Tyohyo <> TyohyoSyu.SoukoHin OrElse m_Joken.Keta <> "" Then
                    m_Joken.Zaiko = ZaikoJotai.NoCheck
                End If

                wretFncRet = 0
                Exit Function
            Else
                ' The form is re-enabled before the message box so the control chosen in
                ' ActiveControl can take focus. strErrMsg is then cleared so the Finally does not
                ' show it again.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
                Exit Try
            End If

            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FncErrCheck = wretFncRet
    End Function
#End Region

#Region "SubChangeMode"
    ''' <summary>
    ''' F5 to F9 are out of use in every mode, and F10 and F11 become usable only in Hyoji. InitErr
    ''' hides the input panel, Init shows it and focuses the report-type combo, and Hyoji shows the
    ''' grid.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = cboTyohyo

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True
                    Me.ActiveControl = spdMain


                ' Reached only by a value outside the three modes. The message is shown, but
                ' m_mode still takes the value.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf &
                       "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            Me.m_mode = PI_Mode
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "ReadPgHandle"
    ''' <summary>
    ''' Checks whether the program PI_PgId has a non-zero window handle recorded for this terminal
    ''' and company. Returns 0 if found, 15 when the query result is Inv, and -255 on error, after
    ''' showing its message.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As String
        Dim dsData As DataSet = Nothing
        Dim ret As Com01Def.Com01Err

        Const D0 As Integer = 0
        Const D15 As Integer = 15
        Const D99 As Integer = -255

        ReadPgHandle = D99
        Try
            PO_ErrMsg = ""

            ' The ID is trimmed before use; an empty ID is rejected without running a query.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSql = ""
            strSql &= "SELECT HWND FROM C14_ACTIVE_PG "

            strSql &= " WHERE"
            strSql &= "   HWND <> 0 AND "
            ' Single quotes are doubled in each value before it is placed in the SQL text.
            strSql &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "

            strSql &= "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql &= "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dsData = New DataSet
            ret = gcnnMain.ExecuteAdapter(strSql, dsData, "")
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf ret = Com01Def.Com01Err.Inv Then
                ReadPgHandle = D15
                Exit Try
            End If

            ReadPgHandle = D0
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "各ファンクションキー押下時の処理"
    ''' <summary>
    ''' These keys do nothing on this screen; SubChangeMode also keeps F5 to F9 out of use.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region

#Region "Excel出力"
    ''' <summary>
    ''' Prints or previews the report. It picks a printer, makes it the default for the run, builds
    ''' the document through PrintCommon, then restores the saved default printer in the Finally.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrMsg As String = ""
        Dim strPrinterKirikae As String = ""
        Dim strDefaultPrinterNm As String
        Dim winput As FRM_COM01_Preview = Nothing
        Dim strAlterPrinterNm As String
        Dim blnWanPrinter As Boolean
        Dim strScrText As String

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)

            ' The printer used last time is read from the ini and passed to Com02_CheckWanPrinter.
            ' When that returns no text, the default printer name it reports is used instead.
            COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinterKirikae)

            strScrText = ""
            blnWanPrinter = False
            strDefaultPrinterNm = ""
            strScrText = Com02_CheckWanPrinter(strPrinterKirikae, strDefaultPrinterNm, blnWanPrinter)
            If strScrText = "" Then
                strScrText = strDefaultPrinterNm
                ' With no printer found, printing stops, but a preview may still open. Exit Try
                ' still runs the Finally, which restores the printer and re-enables the form.
                If Not Me.chkPreview.Checked And strScrText = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。" & "印刷を中止します" & vbCrLf &
                        "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If
            strAlterPrinterNm = strScrText
            FK01_SetDefaultPrinter(strAlterPrinterNm)

            ' PrintCommon is called with PI_ForExcel set to False, so the per-group sheet-name
            ' cell is filled only on a group's first page.
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Try
            End If

            ' The preview form receives the finished VBReport document. It is shown as a dialog
            ' when preview is on, otherwise it prints straight to the selected printer.
            winput = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\" & "営業在庫一覧表", strAlterPrinterNm, True)

            'Vb-Report
            winput.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            If Me.chkPreview.Checked Then
                winput.ShowDialog(Me)
            Else
                winput.PrintDirect()
            End If

            winput.Dispose()
            winput = Nothing


        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' The saved default printer is restored on every path, including errors and the
            ' no-printer exit.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            If winput IsNot Nothing Then
                winput.Dispose()
                winput = Nothing
            End If

            Try
                If m_frmSyori IsNot Nothing Then
                    Dim wHwnd As IntPtr = Me.Handle
                    FK01_FncToTopGamen(wHwnd, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "Excel出力"
    ''' <summary>
    ''' Exports the grid to Excel through SetExceDirectOut together with a multi-line condition
    ''' text. An empty active sheet stops the export with a message before anything is disabled.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)


            ' The condition text is rebuilt from empty with one line per condition: report type,
            ' period, then product range with its name labels.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(Me.cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("期間: " & COM06_DayFmt(m_Joken.KikanFr) & "～" & COM06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)

            SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Dim wHwnd As IntPtr = Me.Handle
                    FK01_FncToTopGamen(wHwnd, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "PrintCommon"
    ''' <summary>
    ''' Checks that the template file exists, sets the layout fields, builds the one-line condition
    ''' text and runs PrintData. Returns 0 or -255 with PO_ErrMsg filled; on failure the progress
    ''' form stays open for the caller's Finally to close.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        Const D0 As Integer = 0
        Const D1 As Integer = -255
        PrintCommon = D1

        Try

            PO_ErrMsg = ""
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf &
                    "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            ' A new progress form is created here. Callers close it in their Finally if this
            ' method fails before doing so itself.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)


            m_prtJoken.Length = 0
            m_prtJoken.Append(Me.cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("期間: " & COM06_DayFmt(m_Joken.KikanFr) & "～" & COM06_DayFmt(m_Joken.KikanTo) & " ")
            m_prtJoken.Append("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)

            ' The layout fields must be set before PrintData, because PrintData, KaiPage and
            ' PrintKeisen read them. Single-item display switches to the 14-column design sheet.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW


            If m_Joken.TanpinOn Then
                m_Design_ShtNm = C_XLS_SHEET_NM_TANPIN
                m_Design_Cols = C_DSN_COLS_TANPIN
            Else
                m_Design_ShtNm = C_XLS_SHEET_NM
                m_Design_Cols = C_DSN_COLS
            End If


            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            Dim wHwnd As IntPtr = Me.Handle
            FK01_FncToTopGamen(wHwnd, PO_ErrMsg)
            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = D0
            Exit Function
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        End Try

    End Function
#End Region

#Region "文字列入力事後イベント"
    ''' <summary>
    ''' When the To code sorts below the From code, it is set equal to From along with its name
    ''' label. An empty To always sorts lower, so it too takes the From value.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As System.EventArgs) Handles txtHinCdFr.Validated
        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblHinRmTo.Text = Me.lblHinRmFr.Text
        End If

    End Sub

#End Region

#Region "Iniファイル読込"
    ''' <summary>
    ''' Loads the saved search options into m_Joken. Returns 0, or -255 after showing a message. A
    ''' non-numeric Zaiko value makes CInt throw, and the flags after it are not read.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim wstrTmp As String = ""
        Const D9 As Integer = 0
        Const CM1 As Integer = -255

        ReadIni = CM1
        Try

            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "Zaiko", wstrTmp) = 0 And wstrTmp <> "" Then
                m_Joken.Zaiko = CInt(wstrTmp)
            End If

            ' Jogai flags and ZaikoYou_All are on only when the ini holds "1"; the SoukoKbn flags
            ' below are on unless it holds "0".
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", wstrTmp) = 0 And wstrTmp = "1" Then
                m_Joken.Jogai_Hassei0 = True
            Else
                m_Joken.Jogai_Hassei0 = False
            End If
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", wstrTmp) = 0 And wstrTmp = "1" Then
                m_Joken.Jogai_EndZan0 = True
            Else
                m_Joken.Jogai_EndZan0 = False
            End If
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", wstrTmp) = 0 And wstrTmp = "1" Then
                m_Joken.Jogai_All0 = True
            Else
                m_Joken.Jogai_All0 = False
            End If

            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", wstrTmp) = 0 And wstrTmp = "0" Then
                m_Joken.SoukoKbn_Jisya = False
            Else
                m_Joken.SoukoKbn_Jisya = True
            End If
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", wstrTmp) = 0 And wstrTmp = "0" Then
                m_Joken.SoukoKbn_ZaikoNotNeed = False
            Else
                m_Joken.SoukoKbn_ZaikoNotNeed = True
            End If
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", wstrTmp) = 0 And wstrTmp = "0" Then
                m_Joken.SoukoKbn_Azuke = False
            Else
                m_Joken.SoukoKbn_Azuke = True
            End If
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", wstrTmp) = 0 And wstrTmp = "0" Then
                m_Joken.SoukoKbn_Azukari = False
            Else
                m_Joken.SoukoKbn_Azukari = True
            End If
            If COM05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", wstrTmp) = 0 And wstrTmp = "1" Then
                m_Joken.ZaikoYou_All = True
            Else
                m_Joken.ZaikoYou_All = False
            End If

            ReadIni = D9
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "Iniファイル書出"
    ''' <summary>
    ''' Saves the m_Joken options that ReadIni reads back. Each flag is written as "1" or "0", and
    ''' Zaiko as its number.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""

        Const D9 As Integer = 0
        Const D1 As Integer = -255

        WriteIni = D1
        Try

            COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Zaiko", CStr(m_Joken.Zaiko))

            If m_Joken.Jogai_Hassei0 Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If m_Joken.Jogai_EndZan0 Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If m_Joken.Jogai_All0 Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If


            If m_Joken.SoukoKbn_Jisya Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Jisya", "0")
            End If
            If m_Joken.SoukoKbn_ZaikoNotNeed Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_ZaikoNotNeed", "0")
            End If
            If m_Joken.SoukoKbn_Azuke Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azuke", "0")
            End If
            If m_Joken.SoukoKbn_Azukari Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "SoukoKbn_Azukari", "0")
            End If
            If m_Joken.ZaikoYou_All Then
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", "1")
            Else
                COM05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoYou_All", "0")
            End If
            WriteIni = D9
            Exit Function

        Catch ex As Exception
            Dim st As New StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "単品表示チェック処理"
    ''' <summary>
    ''' Unchecking single-item display also unchecks and locks chkAddHinKei, so GetZanItiranData can
    ''' set HinKeiOn only while TanpinOn is on.
    ''' </summary>
    Private Sub chkTanpinOn_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkTanpinOn.CheckedChanged
        If chkTanpinOn.Checked Then
            chkAddHinKei.Enabled = True
            chkAddHinKei.BackColor = Color.Transparent
        Else
            chkAddHinKei.Checked = False
            chkAddHinKei.Enabled = False
            chkAddHinKei.BackColor = CtlDef.lockedBackColor
        End If
    End Sub
#End Region

End Class

' Shows the rental history of one product. The user picks a product code, an optional KanriNo and
' a month range. The search fills the RentalSalesQueries tables, and ShowData splits the sorted
' rows into one spread sheet per KanriNo, each with one detail row per record and a coloured total
' row at the end. Sheet 0 of spdMain stays hidden as the styled template that every group sheet is
' cloned from, so printing walks the sheets from index 1. Printing runs PrintCommon → PrintData →
' PrintRowMeisai/KaiPage/border helpers through XlsxReport1, which share m_xlsOutRowCount,
' m_prtJoken and the m_Design_* fields that PrintCommon must set first. Double-clicking an order
' or sales row starts the matching entry program for that record, and window bounds and the
' preview choice are restored in New and saved on close.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.CellType

Imports GrapeCity.Win.Editors.Fields


''' <summary>
''' Derives from FRM_COM01_001; the SubF5Syori to SubF11Syori overrides near the end receive the
''' function-key work, and SubChangeMode switches the matching buttons through the inherited
''' SyoriBtnChg.
''' </summary>
Public Class ProductHistoryForm
    Inherits FRM_COM01_001

    '-----------------------------------------------------------------------------
    ' 定数
    '-----------------------------------------------------------------------------
    ' スプレッドのスタイル名
    Private Const C_STYLENAME_TEXT = "styText"
    ''' <summary>
    ''' These style names are registered on spdMain by SetSpdDefine and assigned to cells by
    ''' AddSpdRow, so both places must use the same constants or a cell would get a style name that
    ''' was never registered.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER = "styTextCenter"
    ''' <summary>
    ''' SetSpdDefine gives KIN a fixed 0 decimal places, while TANKA and SUR take their decimal
    ''' places from FK01.gKetaTANKA_SYOSU_DISP and FK01.gKetaSUR_SYOSU_DISP.
    ''' </summary>
    Private Const C_STYLENAME_KIN = "styKin"
    Private Const C_STYLENAME_TANKA = "styTanka"
    Private Const C_STYLENAME_SUR = "stySur"

    ''' <summary>
    ''' Number of spread rows appended for each record and for each total row. ShowData copies it
    ''' into m_spdRows, and the same value becomes every sheet's frozen trailing row count, so the
    ''' final total row stays pinned at the bottom while scrolling.
    ''' </summary>
    Private Const C_SPD_ROWS = 1

    '遷移先
    Private Const C_JYUINP_PGID = "D06"
    ''' <summary>
    ''' New checks rights for each program ID and joins each exe name to FK01.gstrExeDirNm. On
    ''' double-click, DataType '4' rows open the D06 program and '5' rows open the D11 program.
    ''' </summary>
    Private Const C_JYUINP_EXENAME = "FkHb_D06.exe"

    Private Const C_URIINP_PGID = "D11"
    Private Const C_URIINP_EXENAME = "FkHb_D11.exe"

    ''' <summary>
    ''' Used as the caption of every message box in this form and also as the report name and design
    ''' sheet name given to XlsxReport1, so changing it also changes which template sheet PrintData
    ''' opens.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "商品履歴"

    ''' <summary>
    ''' Report layout: details start at row 9, each record takes 1 row, the block is 12 columns wide
    ''' and row 57 is the last row of a page. With these values KaiPage breaks once m_xlsOutRowCount
    ''' reaches 48 (48 + 9 = 57), so one page holds offsets 0 to 47, which is 48 rows including
    ''' total rows.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 12
    Private Const C_DSN_PAGEROW As Integer = 57

    ' 変換マクロブック関連
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"  'dat → tmp 変換マクロフォルダ
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"       'dat → xls マクロプロシージャ名

    '-----------------------------------------------------------------------------
    ' 列挙定数
    '-----------------------------------------------------------------------------
    ' モード
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the input panel after a failed load, Init shows it with every function key
        ''' off, and Hyoji turns on F10 and F11 and shows the grid; SubChangeMode applies each mode.
        ''' </summary>
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ' スプレッドカラム
    Private Enum enmCol
        ''' <summary>
        ''' Column order must match the 14 columns of the designer sheet. ListEnd equals the column
        ''' count.
        ''' </summary>
        StartYmd = 0
        SakiRm
        HenkYmd
        HenkState
        Syubetu
        Tanka
        Sur
        Kin
        GenbaNm1
        Bikou
        JyuNo
        UriNo
        DataType
        DataNo
        ListEnd
    End Enum

    '-----------------------------------------------------------------------------
    ' 構造体
    '-----------------------------------------------------------------------------
    Structure KeiStruct
        ''' <summary>
        ''' Running state for the KanriNo group that ShowData is building. HinCd, HinRm and KanriNo
        ''' label the total row, KinKei sums the group's amounts, and Kin is a scratch sum that
        ''' AddRowMeisai sets back to 0 after each use.
        ''' </summary>
        Dim HinCd As String                   '商品ＣＤ
        Dim HinNm As String                   '商品名
        Dim KanriNo As String                 '管理№
        Dim HinRm As String                   '商品名
        Dim KinKei As Decimal                 '金額計
        Dim Kin As Decimal                    '金額
        '----------------------------------------------
        Public Sub Initialize()
            ' Called at every key break, so no total carries over from one group into the next.
            HinCd = ""
            HinNm = ""
            KanriNo = ""
            HinRm = ""
            KinKei = 0D
            Kin = 0D
        End Sub
    End Structure

    Structure JokenInzi
        Dim HinCd As String                   '商品ＣＤ
        Dim HinRm As String                   '商品名
        Dim KanriNo As String                 '管理№
        '----------------------------------------------
        Public Sub Initialize()
            HinCd = ""
            HinRm = ""
            KanriNo = ""
        End Sub
    End Structure

    '-----------------------------------------------------------------------------
    ' メンバー変数
    '-----------------------------------------------------------------------------
    Dim m_mode As MyMode
    ''' <summary>
    ''' Shared across ShowData, AddRowMeisai and AddRowHinKei. The group total is right only because
    ''' these run in order: reset, detail rows, then the total row.
    ''' </summary>
    Dim m_hinKei As KeiStruct

    ''' <summary>
    ''' Permission levels filled for the JyuInp and UriInp programs by FK01.FK01_GetKengen in New.
    ''' spdMain_CellDoubleClick opens a program only when FK01_Kengen_CanEdit or
    ''' FK01_Kengen_CanSyokai is true for the matching value.
    ''' </summary>
    Private m_nKyokaKbn_JyuInp As Integer
    Private m_nKyokaKbn_UriInp As Integer
    Private m_nKyokaKbn_KenInp As Integer
    Private m_nKyokaKbn_SebInp As Integer
    ''' <summary>
    ''' Full executable paths built by Com05_PathBuild in New and passed to Process.Start by the
    ''' double-click handler.
    ''' </summary>
    Private m_exePath_JyuInp As String
    Private m_exePath_UriInp As String
    Private m_exePath_KenInp As String
    Private m_exePath_SebInp As String

    ''' <summary>
    ''' Rows per record as set by ShowData. AddSpdRow, AddRowMeisai and the frozen trailing row
    ''' count all read it, so it must be set before any row is added.
    ''' </summary>
    Dim m_spdRows As Integer

    '印刷条件
    Dim m_prtJoken As System.Text.StringBuilder = New System.Text.StringBuilder

    '印刷用
    Dim m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template file name built in New from FK01.gstrPgID and FK01.gstrPgNm. PrintCommon checks for
    ''' it under FK01.gstrXlsDirNm and PrintData opens it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Layout values copied from the C_DSN_* constants by PrintCommon. PrintData, KaiPage,
    ''' PrintRowMeisai and the border helpers read only these fields, so they are zero until
    ''' PrintCommon has run.
    ''' </summary>
    Dim m_Design_StartRow As Integer
    Dim m_Design_Rows As Integer
    Dim m_Design_Cols As Integer
    Dim m_Design_PageRow As Integer
    Dim m_Design_ShtNm As String


    '*******************************************************************************
    '*  処理概要   :   初期処理　(ｲﾍﾞﾝﾄｸﾞﾗｽﾌﾟﾛｼｰｼﾞｬ)
    '*******************************************************************************
    Public Sub New()
        MyBase.New()

        '   この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strWorkVal As String = ""

        ' Any failure below is collected in strErrMsg and shown in Finally, which also sets
        ' DialogResult to Abort; Exit Sub paths pass through the same Finally.
        Try
            Me.Text = lblFrmTitle.Text
            '初期処理中はパネルを非表示にしておく
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'ウィンドウサイズ、位置を復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWorkVal) = 0 And strWorkVal <> "" Then
                ' The stored WindowState is the enum's integer as text. Maximized is restored as
                ' it is. A stored Minimized value restores nothing, not even the size. Any other
                ' value restores width, height, top and left, each only when Com05_IniGet returns
                ' 0 with a non-empty value. A non-numeric value makes CInt throw, which ends the
                ' constructor through the Catch.
                If strWorkVal = CStr(CInt(Windows.Forms.FormWindowState.Maximized)) Then
                    Me.WindowState = Windows.Forms.FormWindowState.Maximized
                Else
                    If strWorkVal <> CStr(CInt(Windows.Forms.FormWindowState.Minimized)) Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWorkVal) = 0 And strWorkVal <> "" Then
                            Me.Width = CInt(strWorkVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWorkVal) = 0 And strWorkVal <> "" Then
                            Me.Height = CInt(strWorkVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWorkVal) = 0 And strWorkVal <> "" Then
                            Me.Top = CInt(strWorkVal)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWorkVal) = 0 And strWorkVal <> "" Then
                            Me.Left = CInt(strWorkVal)
                        End If
                    End If
                End If
            End If

            '印刷プレビュー有無を復元する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWorkVal) = 0 And strWorkVal = "0" Then
                ' Preview defaults to on: only a successful read of exactly "0" turns it off, so a
                ' missing key or a failed read means preview.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'エクセルデザインファイル名を設定します。
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Clears the shared search conditions, which GetRirekiData fills on each search and
            ' the print and Excel routines read for the period text.
            MDL_LZ15_Main.m_Joken.Initialize()

            '初期表示　プロフィールをテキストボックスにセットする
            Call ReadIni()

            ' The order of these SendToBack calls sets the panels' z-order, which WinForms uses
            ' when laying out docked controls. Reordering them can change how the panels share the
            ' form.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid stays hidden until SubChangeMode(Hyoji) runs after a successful search.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message, so strErrMsg stays empty here and the
            ' constructor just stops without marking the result as Abort.
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' A non-zero return from FK01_GetKengen stops construction. Any text the call left in
            ' strErrMsg is shown in Finally, and the result is set to Abort.
            If FK01.FK01_GetKengen(C_JYUINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_JyuInp, strErrMsg) <> 0 Then
                Exit Sub
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_JYUINP_EXENAME, m_exePath_JyuInp)

            If FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, strErrMsg) <> 0 Then
                Exit Sub
            End If
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)


            ' 商品
            txtHinCd.Text = ""
            txtHinCd.CdCheck()
            ' 規格№
            cboKanriNo.Items.Clear()        ' ｺﾝﾎﾞｸﾘﾝ
            cboKanriNo.Text = ""
            lblKanriNoTitle.Text = FK01.gstrKIKAKU_TITLE

            ' Both month fields are capped at today through orgMaxValue, with invariant-culture
            ' digits. The defaults span twelve months inclusive: From is the month eleven months
            ' before now and To is the current month, both as yyyyMM.
            txtKikanFr.orgMaxValue = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanFr.Text = Now.AddMonths(-11).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanTo.orgMaxValue = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtKikanTo.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Called directly so that lblKikanFromTo shows the default range at once, computed the
            ' same way as in the handler.
            txtKikanFr_ValueChanged(Nothing, Nothing)


            ' These labels are filled by cboKanriNo_SelectedIndexChanged once a KanriNo is chosen.
            lblSyutokuYmd.Text = ""
            lblSyutokuKin.Text = ""
            lblTaiyoNensu.Text = ""
        Catch ex As Exception
            ' Every Catch in this form builds the same message: the exception text, then the
            ' declaring type and name of frame 0 of a new StackTrace, which is the method running
            ' the Catch.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets a caller that checks DialogResult tell that initialisation failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '*******************************************************************************
    '*  処理概要   :   初期処理　(ｲﾍﾞﾝﾄｸﾞﾗｽﾌﾟﾛｼｰｼﾞｬ)
    '*******************************************************************************
    Private Sub ProductHistoryForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try

            ' 起動中画面更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' A negative result ends loading without switching to Init, so pnl1 stays hidden
                ' as New left it. If strErrMsg was filled, Finally shows it and switches to
                ' InitErr.
                Exit Sub
            End If

            'ショートカットキーを設定する
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Init shows the input panel with all function keys off; nothing can be printed until
            ' a search succeeds.
            Call Me.SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call Me.SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    '*******************************************************************************
    '*  処理概要   :   フォームが閉じられるときの処理
    '*******************************************************************************
    Private Sub ProductHistoryForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' When minimized or maximized, the normal size and position are saved. On the next start,
        ' New skips restoring the size and position for a minimized state.
        Call FK01.FK01_WriteOpeLog("終了", "")

        'ウィンドウサイズ、位置を記録する
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' Stores WindowState as its integer value together with the rectangle chosen above, under
        ' the same keys that New reads back.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", rctBounds.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", rctBounds.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", rctBounds.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", rctBounds.Left)

        ' Saved as "1" or "0", matching the exact "0" test in New.
        If chkPreview.Checked Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'フッタ部の入力項目をＩＮＩファイルに書き込む
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' Turns RentalSalesQueries.m_dtMain into one sheet per KanriNo group and returns 0, or -255
    ''' after a message. A group ends when the trimmed KANRI_NO changes; KANRI_NO values A, A, B
    ''' give sheet A with two detail rows plus a total row, then sheet B with one detail row plus a
    ''' total row. With no rows it returns -255 without a message, which is why btnSearch_Click
    ''' checks the count first.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        ShowData = -255

        Try
            ' Must be set before the first AddSpdRow, because both the row-adding code and the
            ' frozen-row setting below read m_spdRows.
            m_spdRows = C_SPD_ROWS      ' 商品変わり行数

            With spdMain.ActiveSheet

                'プログレスバー表示数
                MDL_LZ15_Main.m_frmSyori.SetBarValue(RentalSalesQueries.m_dtMain.Rows.Count, 0, 0)

                Dim CrDtRow() As Data.DataRow
                ' An empty filter returns every row. The sort keeps rows with equal KANRI_NO next
                ' to each other, which the single-pass key break below needs so that each value
                ' lands on one sheet.
                CrDtRow = RentalSalesQueries.m_dtMain.Select("", "HIN_CD, KANRI_NO, START_YMD, HENK_YMD, DATA_TYPE")
                If CrDtRow.Length = 0 Then GoTo ExitFunction   ' データ無し
                m_hinKei.Initialize()
                For i As Integer = 0 To CrDtRow.Length - 1
                    With CrDtRow(i)
                        'キーブレイク
                        If i = 0 OrElse m_hinKei.KanriNo <> CType(.Item("KANRI_NO"), String).Trim Then
                            ' Before a new group starts, the previous group's total row is
                            ' appended to the sheet that is still active, while m_hinKei still
                            ' holds that group's values.
                            If i <> 0 Then
                                If AddRowHinKei(strErrMsg) < 0 Then
                                    GoTo ExitFunction
                                End If
                            End If

                            ' Resets the totals and takes the new group's labels from its first
                            ' row; CType to String would throw on a DBNull value.
                            m_hinKei.Initialize()
                            m_hinKei.HinCd = CType(.Item("HIN_CD"), String).Trim
                            m_hinKei.HinRm = CType(.Item("HIN_RM"), String).Trim
                            m_hinKei.KanriNo = CType(.Item("KANRI_NO"), String).Trim

                            ' シートコピーを行う
                            Dim shCopy As FarPoint.Win.Spread.SheetView = Nothing
                            ' Clones the hidden template sheet 0 by serialising it to XML and
                            ' loading it back, so each group sheet carries over the column
                            ' settings made on sheet 0, including the hidden DataType and DataNo
                            ' columns. A Nothing result is reported as a copy failure.
                            shCopy = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                            If shCopy Is Nothing Then
                                strErrMsg = "シートのコピーに失敗しました"
                                GoTo ExitFunction
                            End If
                            ' A blank KANRI_NO gives a tab name of two full-width spaces, and
                            ' PrintData tests for exactly that name to leave the KanriNo out of
                            ' its group label. Non-blank values are passed through
                            ' SpdComm.CheckSameSheetNm together with spdMain.
                            shCopy.SheetName = "　　"
                            If m_hinKei.KanriNo <> "" Then
                                shCopy.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_hinKei.KanriNo, False, 0)
                            End If
                            shCopy.Visible = True
                            spdMain.Sheets.Add(shCopy)
                            ' The new sheet becomes ActiveSheet, which AddSpdRow, AddRowMeisai and
                            ' AddRowHinKei all write to. Setting RowCount to 0 drops any rows
                            ' copied from the template.
                            spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                            spdMain.ActiveSheet.RowCount = 0

                        End If
                        ' データ
                        If AddRowMeisai(CrDtRow(i), strErrMsg) < 0 Then
                            GoTo ExitFunction
                        End If
                    End With
                Next

                ' 計
                If AddRowHinKei(strErrMsg) < 0 Then
                    GoTo ExitFunction
                End If

                ' After the final total row above, every sheet, the template included, freezes
                ' m_spdRows trailing rows, so the total row stays visible.
                For iii As Integer = 0 To spdMain.Sheets.Count - 1
                    spdMain.Sheets(iii).FrozenTrailingRowCount = m_spdRows
                Next

                ' Hides the template and shows the first group sheet. Index 1 exists because the
                ' empty case has already returned.
                spdMain.Sheets(0).Visible = False
                spdMain.ActiveSheetIndex = 1

            End With
            ShowData = 0


' Helper failures jump here with strErrMsg already set by the helper, so Finally shows it and the
' result stays -255.
ExitFunction:
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '*******************************************************************************
    '*  処理概要   :   spdMain初期設定
    '*******************************************************************************
    ''' <summary>
    '''  SPD初期設定
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        ' Returns 0 once the tab strip, focus indicator, key map, sheet 0 options and all six
        ' named styles are set. The first SpdComm style call that returns non-zero exits with
        ' -255, and whatever text it put in strErrMsg is shown by Finally.
        Dim strErrMsg As String = ""
        SetSpdDefine = -255
        Try
            ' スプレッドの設定
            spdMain.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain, New System.Windows.Forms.Keys() {})

            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            spdMain.Sheets(0).RowHeader.Visible = False


            ' The three text styles differ only in horizontal alignment: left for ordinary cells,
            ' right for the JyuNo and UriNo columns, and center.
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, _
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, _
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, _
                                              FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 Then Exit Function
            ' 出力値は端数処理済みのため、スプレッドで丸め処理をさせない
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, _
                                            -99999999999999.0, 99999999999999.0, _
                                    True, strErrMsg, True, True, True, _
                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function
            ' All three numeric styles accept the same range of ±99999999999999. Only the decimal
            ' places differ, and these come from FK01 settings for Tanka and Sur.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, _
                                            -99999999999999.0, 99999999999999.0, _
                                True, strErrMsg, True, True, True, _
                                FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function
            '9#,##9.000
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, _
                                            -99999999999999.0, 99999999999999.0, _
                                True, strErrMsg, True, True, True, _
                                FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Function

            ' Hides the DataType through DataNo range on the template so cloned sheets inherit it.
            ' The double-click handler still reads these hidden cells.
            spdMain.Sheets(0).Columns(CInt(enmCol.DataType), CInt(enmCol.DataNo)).Visible = False

            SetSpdDefine = 0
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Opens the entry program behind a detail row, passing the row's DataNo on the command line.
    ''' Total rows never get a DataType, and they fall into Case Else together with any other type,
    ''' so double-clicking them does nothing.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strErrMsg As String = ""

        Try
            Dim h As IntPtr
            Dim dataType As String = spdMain.ActiveSheet.Cells(e.Row, CInt(enmCol.DataType)).Text

            Dim intResult As Integer
            Dim strPGId As String
            Dim strPGNm As String
            Dim strExePath As String
            Select Case dataType
                Case "4"
                    ' Either edit or view permission is enough to open the program; with neither,
                    ' the double-click is ignored without a message.
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_JyuInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuInp)) Then
                        Exit Sub
                    End If
                    strPGId = C_JYUINP_PGID
                    strPGNm = "受注入力"
                    strExePath = m_exePath_JyuInp
                Case "5"
                    If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                        Exit Sub
                    End If
                    strPGId = C_URIINP_PGID
                    strPGNm = "売上入力"
                    strExePath = m_exePath_UriInp
                Case Else
                    'データ行以外の場合、何もしない。
                    Exit Sub
            End Select

            ' Finally re-enables the form and resets the cursor on every exit, including the early
            ' return below when DataNo is empty.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' An empty or zero number opens nothing.
            Dim sr As String = spdMain.ActiveSheet.Cells(e.Row, CInt(enmCol.DataNo)).Text

            If sr = "" Or sr = "0" Then Exit Sub

            ' The arguments are separated by spaces: company code, operator, terminal, terminal
            ' name, a literal 0, the word 即時修正, then the record number.
            Dim strCmd As String = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName _
                                    & " 0 即時修正 " & sr

            ' 起動中画面チェック
            intResult = FK01.FK01_FncCheckHyojiPG(strPGId, h, strErrMsg)
            ' A negative result means the check failed, with any text left in strErrMsg; 15 means
            ' the program is already showing and must be closed first. Every other value lets the
            ' launch continue.
            If intResult < 0 Then
                Exit Sub
            ElseIf intResult = 15 Then
                MessageBox.Show(strPGNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
            End If

            ' 起動中画面の登録
            Dim strEntryTimeStmp As String = ""
            Dim strEntryTanmatu As String = ""
            ' Only a result of 0 lets the launch go ahead. A positive result builds a message
            ' naming the terminal held in strEntryTanmatu, and a negative one keeps whatever text
            ' the call left in strErrMsg.
            intResult = FK01.FK01_FncEntry_PGID(strPGId, strEntryTimeStmp, strEntryTanmatu, strErrMsg, False)
            If intResult <> 0 Then
                If intResult > 0 Then
                    strErrMsg = "他の端末で 『" & strEntryTanmatu & "』 が起動されているため、" & ControlChars.CrLf & _
                                "この端末で 『" & strPGNm & "』 を起動することはできません。"

                End If
                Exit Sub
            End If

            Dim objProcess1 As System.Diagnostics.Process
            ' Process.Start returns Nothing when no new process was started. That case is
            ' reported, with any earlier text added after the message.
            objProcess1 = System.Diagnostics.Process.Start(strExePath, strCmd)
            If objProcess1 Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If

            ' Polls every 100 ms for the child's window entry. A result of 0 ends the wait. A
            ' result of 15 means not yet, and after the 51st such result (about five seconds of
            ' sleeps) the wait gives up without a message. The started process is left running in
            ' every case.
            Dim intCount As Integer = 0
            Do
                System.Threading.Thread.Sleep(100)
                '子画面のWindowHandleの取得を試みる
                intResult = ReadPgHandle(strPGId, strErrMsg)
                If intResult = 0 Then
                    Exit Do
                ElseIf intResult = 15 Then
                    intCount = intCount + 1
                    If intCount > 50 Then
                        'プロセスは生成されているが、起動中画面に登録がされないままになっている場合
                        Exit Do
                    End If
                Else
                    ' Any other result ends the wait. ReadPgHandle has already shown its message.
                    strErrMsg = ""
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a row with a non-zero HWND for this program ID, terminal
    ''' and company. It returns 15 when ExecuteAdapter reports Com01Err.Inv, and -255 otherwise.
    ''' Single quotes in each value are doubled before the value goes into the SQL text. Messages
    ''' are shown here in Finally, which is why the caller clears its own strErrMsg after a failure.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim objReader As Com01Def.Com01Err
        Dim sqlStr As String
        Dim ds As DataSet = Nothing

        ReadPgHandle = -255
        Try
            PO_ErrMsg = ""

            'パラメータのtrim
            PI_PgId = Trim(PI_PgId)

            'エラーメッセージのクリア
            PO_ErrMsg = ""

            ' A blank ID, after trimming, is reported and returns -255; the GoTo still runs
            ' Finally, which shows the message.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo Exit_ReadPgHandle
            End If

            'SQL文の作成
            sqlStr = ""
            sqlStr = sqlStr & "SELECT HWND FROM C14_ACTIVE_PG "
            sqlStr = sqlStr & " WHERE"
            sqlStr = sqlStr & "   HWND <> 0 AND "
            sqlStr = sqlStr & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sqlStr = sqlStr & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            sqlStr = sqlStr & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            objReader = FK01.gcnnMain.ExecuteAdapter(sqlStr, ds, "")
            ' A read failure leaves -255 and a message that Finally shows; the 15 case sets no
            ' message, so polling stays silent.
            If objReader < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf objReader = Com01Def.Com01Err.Inv Then
                '子画面のＷｉｎｄｏｗhandleがまだ取得できていない
                ReadPgHandle = 15
                GoTo Exit_ReadPgHandle
            Else
            End If

            ReadPgHandle = 0
Exit_ReadPgHandle:
            Exit Function
            '---------------------------------------------------------------------------
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends m_spdRows rows to the active sheet and gives the whole new block the plain text
    ''' style. It then sets styles on the first new row: right-aligned text for JyuNo and UriNo, and
    ''' the currency styles for Kin, Tanka and Sur. With 5 existing rows and m_spdRows 1, row index
    ''' 5 is added, and callers find it again as RowCount - m_spdRows. Errors return -255 with
    ''' PO_ErrMsg set and no message box.
    ''' </summary>
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        Dim lngRow As Integer
        Dim tmpRow As Integer
        AddSpdRow = -255
        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                tmpRow = CInt(.RowCount)
                .RowCount = .RowCount + m_spdRows

                .Cells(tmpRow, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                lngRow = CInt(.RowCount - m_spdRows)

                .Cells(lngRow, CInt(enmCol.JyuNo)).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(lngRow, CInt(enmCol.UriNo)).StyleName = C_STYLENAME_TEXT_RIGHT

                .Cells(lngRow, CInt(enmCol.Kin)).StyleName = C_STYLENAME_KIN
                .Cells(lngRow, CInt(enmCol.Tanka)).StyleName = C_STYLENAME_TANKA
                .Cells(lngRow, CInt(enmCol.Sur)).StyleName = C_STYLENAME_SUR

            End With
            AddSpdRow = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Fills the row just appended with one m_dtMain record and adds its amount to m_hinKei.KinKei
    ''' for the group total. Dates go through Com06_DayFmt, and CStr, CDec or CInt on a DBNull
    ''' column throws, which ends ShowData with the error message.
    ''' </summary>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim lngRow As Integer

        AddRowMeisai = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                If AddSpdRow(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
                lngRow = CInt(.RowCount - m_spdRows)
                '開始日
                .Cells(lngRow, CInt(enmCol.StartYmd)).Text = Com06.Com06_DayFmt(CStr(PI_row.Item("START_YMD")))
                '得意先
                .Cells(lngRow, CInt(enmCol.SakiRm)).Text = CStr(PI_row.Item("SAKI_NM")).Trim
                '最終検収日
                .Cells(lngRow, CInt(enmCol.HenkYmd)).Text = Com06.Com06_DayFmt(CStr(PI_row.Item("HENK_YMD")))
                '種別
                .Cells(lngRow, CInt(enmCol.Syubetu)).Text = CStr(PI_row.Item("HIN_SYU_RM")).Trim

                ' ﾃﾞｰﾀ種類 = F   金額に単価、数量避掛けをしない
                If CStr(PI_row.Item("DATA_TYPE")).Trim <> "F" Then

                    '単価
                    .Cells(lngRow, CInt(enmCol.Tanka)).Value = CDec(PI_row.Item("TANKA"))
                    '金額
                    .Cells(lngRow, CInt(enmCol.Kin)).Value = CDec(PI_row.Item("KIN"))
                    ' Only rows whose DATA_TYPE is not 'F' show Tanka and Kin and add KIN to the
                    ' group total. 'F' rows leave both cells empty at this point.
                    m_hinKei.KinKei += CDec(PI_row.Item("KIN"))

                End If


                ' 商品種別分類コードが非在庫品の場合
                If CInt(PI_row.Item("HIN_SYU_BNR")) >= 101 Then
                    ' For HIN_SYU_BNR of 101 or more, HenkState shows 済 when HEN_SUMI_FL is 1 and
                    ' 未 for any other value.
                    If CInt(PI_row.Item("HEN_SUMI_FL")) = 1 Then
                        .Cells(lngRow, CInt(enmCol.HenkState)).Value = "済"
                    Else
                        .Cells(lngRow, CInt(enmCol.HenkState)).Value = "未"
                    End If
                    ' The Kin cell is then set to the sum of ZEIOFF over the m_dtUri rows with the
                    ' same JDATA_NO and JMEI_SEQ, and that sum is added to KinKei. For example,
                    ' ZEIOFF rows of 1000 and 2500 show 3500 and raise KinKei by 3500, while no
                    ' matching rows show 0. m_hinKei.Kin is then cleared for the next row.
                    Dim tmpJDataNo As Integer = CInt(PI_row.Item("JDATA_NO"))
                    Dim tmpJMeiSeq As Integer = CInt(PI_row.Item("JMEI_SEQ"))
                    Dim CrDtRow() As Data.DataRow
                    CrDtRow = RentalSalesQueries.m_dtUri.Select( _
                                     "JDATA_NO = " & tmpJDataNo _
                                    & " AND JMEI_SEQ = " & tmpJMeiSeq _
                                    , "JDATA_NO, JMEI_SEQ, LINE_NO ")
                    If CrDtRow.Length > 0 Then
                        For ii As Integer = 0 To CrDtRow.Length - 1
                            m_hinKei.Kin += CDec(CrDtRow(ii).Item("ZEIOFF"))
                        Next
                    End If
                    .Cells(lngRow, CInt(enmCol.Kin)).Value = m_hinKei.Kin
                    m_hinKei.KinKei += m_hinKei.Kin
                    m_hinKei.Kin = 0
                End If

                ' Sur is written for every record type, unlike Tanka and Kin above.
                .Cells(lngRow, CInt(enmCol.Sur)).Value = CDec(PI_row.Item("SUR"))

                '現場名１
                .Cells(lngRow, CInt(enmCol.GenbaNm1)).Text = CStr(PI_row.Item("GENBA_NM1"))
                '備考
                .Cells(lngRow, CInt(enmCol.Bikou)).Text = CStr(PI_row.Item("BIKOU"))

                '受注№
                .Cells(lngRow, CInt(enmCol.JyuNo)).Text = CStr(PI_row.Item("JYU_NO"))
                '売上№
                If CStr(PI_row.Item("URI_NO")).Trim = "0" Then
                Else
                    ' A URI_NO of "0" leaves the UriNo cell blank instead of showing a zero
                    ' number.
                    .Cells(lngRow, CInt(enmCol.UriNo)).Text = CStr(PI_row.Item("URI_NO"))
                End If

                ' DataType and DataNo go into the hidden columns that spdMain_CellDoubleClick
                ' reads to pick the program and the record.
                .Cells(lngRow, CInt(enmCol.DataType)).Value = PI_row.Item("DATA_TYPE")
                .Cells(lngRow, CInt(enmCol.DataNo)).Value = PI_row.Item("DATA_NO")

            End With

            AddRowMeisai = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    Private Function AddRowHinKei(ByRef PO_ErrMsg As String) As Integer
        Dim lngRow As Integer

        AddRowHinKei = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet
                If AddSpdRow(PO_ErrMsg) < 0 Then
                    Exit Function
                End If
                ' Takes the sheet's last row as the total row; while m_spdRows is 1, that is
                ' exactly the row AddSpdRow just added.
                lngRow = .RowCount - 1
                .Cells(lngRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                .Cells(lngRow, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                .Cells(lngRow, CInt(enmCol.SakiRm)).ColumnSpan = 3
                .Cells(lngRow, CInt(enmCol.SakiRm)).Value = "＊　" & m_hinKei.HinRm & " " & m_hinKei.KanriNo & "計　＊"
                .Cells(lngRow, CInt(enmCol.Kin)).Value = m_hinKei.KinKei

            End With

            AddRowHinKei = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    '*******************************************************************************
    '*  処理概要   :   罫線設定（OutLine、Inside）
    '*******************************************************************************
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, _
                                ByVal PI_TopRow As Integer, _
                                ByVal PI_LeftCol As Integer, _
                                ByVal PI_RowCount As Integer, _
                                ByVal PI_ColCoount As Integer, _
                                ByVal PI_LineTop As Boolean, _
                                ByVal PI_LineLeft As Boolean, _
                                ByVal PI_LineRight As Boolean, _
                                ByVal PI_LineBottom As Boolean) As Integer

        ' Draws an outline around PI_RowCount × PI_ColCoount cells of the active sheet, starting
        ' at (PI_TopRow, PI_LeftCol), with one side for each flag that is True, and adds vertical
        ' lines between the columns inside. PI_Kei picks a different top and bottom style for a
        ' total block; left and right always share one style. Sides whose flag is False stay
        ' Nothing in the ComplexBorder.
        Dim strErrMsg As String = ""
        SpdWriteKeisen = -255
        Try

            Dim cbsTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim cbsLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim cbsRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim cbsBottom As FarPoint.Win.ComplexBorderSide = Nothing

            'OutLine
            With spdMain.ActiveSheet
                Dim rngOutline As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                If PI_LineTop = True Then
                    If PI_Kei Then
                        cbsTop = New FarPoint.Win.ComplexBorderSide(CType(13, FarPoint.Win.ComplexBorderSideStyle))
                    Else
                        cbsTop = New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If
                If PI_LineLeft = True Then
                    cbsLeft = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineRight = True Then
                    cbsRight = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                End If
                If PI_LineBottom = True Then
                    If PI_Kei Then
                        cbsBottom = New FarPoint.Win.ComplexBorderSide(CType(13, FarPoint.Win.ComplexBorderSideStyle))
                    Else
                        cbsBottom = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                    End If
                End If

                .SetOutlineBorder(rngOutline, New FarPoint.Win.ComplexBorder(cbsLeft, cbsTop, cbsRight, cbsBottom))
            End With

            '縦線
            With spdMain.ActiveSheet

                Dim rngInside As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
                Dim cbsInside As New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))

                .SetInsideBorder(rngInside, New FarPoint.Win.ComplexBorder(cbsInside, Nothing, Nothing, Nothing))
            End With

            SpdWriteKeisen = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes every group sheet, from index 1 on, into the report built from the template file. The
    ''' first sheet fills the header cells of the page already started, each later sheet forces a
    ''' new page through KaiPage, and each spread row becomes one report row through PrintRowMeisai.
    ''' PI_ForExcel only decides whether sheet names go into the **エクセル出力時改シート名 cell.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""

        PrintData = -255
        Try
            Dim rpt As AdvanceSoftware.VBReport.CellReport = XlsxReport1
            rpt.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

            '印刷開始（帳票ファイルの指定）
            rpt.Report.Start(AdvanceSoftware.VBReport.ReportMode.Print, C_XLS_SHEET_NM)  '印刷
            rpt.Report.File()                                           '帳票ファイルの指定をする

            'ページの開始（ページデザインシートの指定）
            rpt.Page.Start(m_Design_ShtNm, "1")   'デザインシート名，ソートキー
            ' The same Repeat call that KaiPage makes after each Page.Next, so every page is built
            ' from design rows 1 through m_Design_PageRow.
            rpt.Page.Repeat(1, m_Design_PageRow)                        'ページの繰り返し

            m_xlsOutRowCount = 0    ' 出力行数 のカウンタ

            ' プログレスバー表示数
            MDL_LZ15_Main.m_frmSyori.SetBarValue(spdMain.Sheets.Count - 1, 0, 0)

            '出力シート数
            Dim cntRow As Integer = 0
            For iFor As Integer = 1 To spdMain.Sheets.Count - 1
                With spdMain.Sheets(iFor)

                    Dim strGroupNm As String
                    ' The group label comes from m_JokenInzi as GetRirekiData filled it, plus the
                    ' tab name. HinCd H1, HinRm R and sheet 01 give "H1 R 01", and the
                    ' blank-KanriNo sheet gives "H1 R".
                    If .SheetName = "　　" Then
                        strGroupNm = MDL_LZ15_Main.m_JokenInzi.HinCd & " " & MDL_LZ15_Main.m_JokenInzi.HinRm
                    Else
                        strGroupNm = MDL_LZ15_Main.m_JokenInzi.HinCd & " " & MDL_LZ15_Main.m_JokenInzi.HinRm & " " & .SheetName
                    End If

                    ' cntRow counts sheets, not rows; it only picks out the first sheet, which
                    ' reuses the page opened by Page.Start.
                    cntRow = cntRow + 1
                    ' 最初のシートの場合
                    If cntRow = 1 Then
                        '会社コード
                        rpt.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                        '会社略名
                        rpt.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                        '条件
                        rpt.Cell("**条件", 0, 0).Value = m_prtJoken
                        ' 日付
                        rpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                        rpt.Cell("**グループコード", 0, 0).Value = strGroupNm
                        '改シート名の設定
                        If PI_ForExcel = True Then
                            rpt.Cell("**エクセル出力時改シート名", 0, 0).Value = .SheetName
                        End If

                    Else
                        ' With True, KaiPage always starts a page, writes the headers with this
                        ' sheet's group label and resets m_xlsOutRowCount, so each KanriNo begins
                        ' on its own page.
                        KaiPage(True, PI_ForExcel, strGroupNm, .SheetName)
                    End If

                    ' The loop includes the total row at the end of the sheet, which
                    ' PrintRowMeisai recognises as the last row.
                    For i As Integer = 0 To .RowCount - 1
                        If PrintRowMeisai(spdMain.Sheets(iFor), i, strGroupNm, strErrMsg) < 0 Then
                            Exit Function
                        End If
                    Next
                End With

                ' The progress bar advances once per sheet, matching the Count - 1 set above; a
                ' cancel click ends with a message and -255.
                MDL_LZ15_Main.m_frmSyori.CountUp(0)
                Application.DoEvents()
                If MDL_LZ15_Main.m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' On success the page and report are ended here; the Finally below calls End again
            ' inside a Try whose exceptions are discarded, so an early exit still ends the report.
            rpt.Page.End()               'ページの終了
            rpt.Report.End()             '印刷の終了
            PrintData = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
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

    '*******************************************************************************
    '*　処理概要   :   出力
    '*******************************************************************************
    Private Function PrintRowMeisai(ByRef PI_nowSht As FarPoint.Win.Spread.SheetView, ByRef PI_spdRow As Integer _
                                , ByRef PI_groupNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Writes one spread row at offset m_xlsOutRowCount, after KaiPage has had the chance to
        ' start a new page. It then draws the row's borders and moves the offset on by
        ' m_Design_Rows. Cells are found by the template's "**" marker names, with intRow as the
        ' row offset.
        Dim intRow As Integer
        Dim xlsRpt As AdvanceSoftware.VBReport.CellReport

        PrintRowMeisai = -255

        Try
            PO_ErrMsg = ""

            xlsRpt = XlsxReport1

            ' Automatic breaks pass False for the sheet-name flag, so a group that runs over
            ' several pages writes **エクセル出力時改シート名 only on its first page.
            KaiPage(False, False, PI_groupNm, PI_nowSht.SheetName)

            intRow = m_xlsOutRowCount

            xlsRpt.Cell("**開始日", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.StartYmd)).Text
            xlsRpt.Cell("**得意先", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.SakiRm)).Text
            xlsRpt.Cell("**最終検収日", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.HenkYmd)).Text
            xlsRpt.Cell("**返却済", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.HenkState)).Text
            xlsRpt.Cell("**商品種別", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.Syubetu)).Text
            ' Each number cell gets its format before its value: Tanka and Sur use FK01's format
            ' strings, and Kin uses "#,##0" to match its 0 decimal places in the spread.
            xlsRpt.Cell("**単価", 0, intRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp
            xlsRpt.Cell("**単価", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.Tanka)).Value
            xlsRpt.Cell("**数量", 0, intRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
            xlsRpt.Cell("**数量", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.Sur)).Value
            xlsRpt.Cell("**金額", 0, intRow).Attr.Format = "#,##0"
            xlsRpt.Cell("**金額", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.Kin)).Value
            xlsRpt.Cell("**現場名１", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.GenbaNm1)).Text
            xlsRpt.Cell("**備考", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.Bikou)).Text
            xlsRpt.Cell("**受注No", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.JyuNo)).Text
            xlsRpt.Cell("**売上No", 0, intRow).Value = PI_nowSht.Cells(PI_spdRow, CInt(enmCol.UriNo)).Text

            ' The last spread row is the total row and is printed in bold across columns 1 to
            ' m_Design_Cols. rowTop is 9 + offset - 1, so offset 0 gives 8 and offset 47 gives 55.
            If PI_spdRow = (PI_nowSht.RowCount - 1) Then
                Dim rowTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                xlsRpt.Pos(1, rowTop, m_Design_Cols, rowTop + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
            End If

            '罫線
            If PI_spdRow <> (PI_nowSht.RowCount - 1) Then
                ' 合計行じゃなかったら
                If PrintKeisen() < 0 Then
                    Exit Function
                End If
            Else
                ' 合計行だったら
                If PrintKeiKeisen() < 0 Then
                    Exit Function
                End If
            End If

            ' Advanced only after a successful write, so the next KaiPage test sees the row just
            ' used.
            m_xlsOutRowCount += m_Design_Rows
            PrintRowMeisai = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
    End Function

    '*******************************************************************************
    '*　処理概要   :  出力時　改ページチェック
    '*******************************************************************************
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, _
                            ByVal PI_ReplaceKaiSheetNm As Boolean, _
                            ByVal PI_GroupNm As String, _
                            ByVal PI_KaiSheetNm As String) As Boolean
        ' Starts a new page when forced or when the next row would not fit, rewrites the header
        ' cells there and resets the offset; it returns True only when it broke the page. With
        ' StartRow 9 and PageRow 57, offset 47 gives 56 and stays on the page, and offset 48 gives
        ' 57 and breaks. The second test also catches a record of several rows whose last row
        ' would fall past the page.
        Dim retFlg As Boolean = False
        Dim nexOutRowCount As Integer = m_xlsOutRowCount + m_Design_StartRow

        Dim xlsRpt As AdvanceSoftware.VBReport.CellReport = XlsxReport1

        If PI_MustKaiPage _
            Or nexOutRowCount >= m_Design_PageRow _
            Or nexOutRowCount + (m_Design_Rows - 1) > m_Design_PageRow Then


            ' The new page gets the same Repeat range as the first page in PrintData, so every
            ' page has the same layout.
            xlsRpt.Page.Next(True)
            xlsRpt.Page.Repeat(1, m_Design_PageRow)

            '会社コード
            xlsRpt.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            '会社略名
            xlsRpt.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            '条件
            xlsRpt.Cell("**条件", 0, 0).Value = m_prtJoken
            ' 日付
            xlsRpt.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
            xlsRpt.Cell("**グループコード", 0, 0).Value = PI_GroupNm
            '改シート名の設定
            If PI_ReplaceKaiSheetNm = True Then
                xlsRpt.Cell("**エクセル出力時改シート名", 0, 0).Value = PI_KaiSheetNm
            End If

            ' Reset after the headers are written, so the row that triggered the break is written
            ' at the top of the new page.
            m_xlsOutRowCount = 0

            retFlg = True

        End If

        Return retFlg

    End Function                                    'メソッドの終了

    '*******************************************************************************
    '*　処理概要   :   明細行の罫線出力
    '*******************************************************************************
    Private Function PrintKeisen() As Integer
        ' Boxes the row just written. Right lines go on every column of the block, and the top,
        ' bottom, left and right edges are drawn with the style and colour values given. With
        ' m_Design_Cols 12 the block spans columns 1 to 12 (colRight = 1 + 12 - 1).
        Dim strErrMsg As String = ""

        PrintKeisen = -255

        Try
            With XlsxReport1
                Dim eBstyle As AdvanceSoftware.VBReport.BorderStyle = 16777216  'SOLID
                Dim rowTop, colLeft, colRight, rowBottom As Integer

                colLeft = 1
                rowTop = m_Design_StartRow + m_xlsOutRowCount - 1
                colRight = colLeft + m_Design_Cols - 1
                rowBottom = rowTop + (m_Design_Rows - 1)
                .Pos(colLeft, rowTop, colRight, rowBottom).Attr.LineRight(eBstyle, 1879048200)       ' RGB(200, 200, 200)
                .Pos(colLeft, rowTop, colRight, rowTop).Attr.LineTop(eBstyle, 1879048200)
                .Pos(colLeft, rowBottom, colRight, rowBottom).Attr.LineBottom(eBstyle, 1879048200)
                .Pos(colLeft, rowTop, colLeft, rowBottom).Attr.LineLeft(eBstyle, 1879048200)
                .Pos(colRight, rowTop, colRight, rowBottom).Attr.LineRight(eBstyle, 1879048200)

            End With
            PrintKeisen = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '*******************************************************************************
    '*　処理概要   :   合計行の罫線出力
    '*******************************************************************************
    Private Function PrintKeiKeisen() As Integer
        ' Borders the total row like PrintKeisen, but draws the column right lines one by one for
        ' column 1, columns 3 to 11 and column C_DSN_COLS. Column 2 gets no right line, so nothing
        ' divides columns 2 and 3. C_DSN_COLS equals colRight because m_Design_Cols holds the same
        ' constant.
        Dim strErrMsg As String = ""

        PrintKeiKeisen = -255

        Try
            With XlsxReport1
                Dim eBstyle As AdvanceSoftware.VBReport.BorderStyle = 16777216  'SOLID
                Dim rowTop, colLeft, colRight, rowBottom As Integer

                colLeft = 1
                rowTop = m_Design_StartRow + m_xlsOutRowCount - 1
                colRight = colLeft + m_Design_Cols - 1
                rowBottom = rowTop + (m_Design_Rows - 1)
                .Pos(1, rowTop, 1, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(3, rowTop, 3, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(4, rowTop, 4, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(5, rowTop, 5, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(6, rowTop, 6, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(7, rowTop, 7, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(8, rowTop, 8, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(9, rowTop, 9, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(10, rowTop, 10, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(11, rowTop, 11, rowBottom).Attr.LineRight(eBstyle, 1879048200)
                .Pos(C_DSN_COLS, rowTop, C_DSN_COLS, rowBottom).Attr.LineRight(eBstyle, 1879048200)

                .Pos(colLeft, rowTop, colRight, rowTop).Attr.LineTop(eBstyle, 1879048200)
                .Pos(colLeft, rowBottom, colRight, rowBottom).Attr.LineBottom(eBstyle, 1879048200)
                .Pos(colLeft, rowTop, colLeft, rowBottom).Attr.LineLeft(eBstyle, 1879048200)
                .Pos(colRight, rowTop, colRight, rowBottom).Attr.LineRight(eBstyle, 1879048200)

            End With

            PrintKeiKeisen = 0

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    '***********************************************************************
    '　処理概要::  （ｲﾍﾞﾝﾄｸﾞﾗｽ）印刷中にエラーが発生した時の処理
    '***********************************************************************
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every VBReport error raised by XlsxReport1 is passed with its event args to
        ' Com02_JudgeVBReportError.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub


    '*******************************************************************************
    '*  処理概要   :   入力チェック処理　
    '*  
    '*  ＲＥＴＵＲＮ   :  0 = 正常
    '*                    0 <> エラー
    '*******************************************************************************
    Private Function FncErrCheck() As Integer
        ' Checks, in order: product code, From month, To month, then From not after To. The first
        ' failure focuses its control and returns -255 after a message, and 0 means every check
        ' passed. The range test compares the yyyyMM texts as strings, which follows calendar
        ' order for six-digit values.
        Dim strErrMsg As String = ""

        FncErrCheck = -255
        Try
            ' コード系コンポーネントの入力チェック
            txtHinCd.CdCheck()

            If Trim(txtHinCd.Text) = "" Then
                Me.ActiveControl = txtHinCd
                strErrMsg = "商品を指定してください"

            ElseIf Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strErrMsg = "期間を指定してください"

            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strErrMsg = "期間を指定してください"

            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" _
                    AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanFr
                strErrMsg = "期間の範囲指定が不正です"

            Else
                FncErrCheck = 0
                Exit Function
            End If

            ' The caller disabled the form and set the wait cursor, so both are restored before
            ' the message box. strErrMsg is then cleared so that Finally does not show the same
            ' text again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            strErrMsg = ""

Exit_FncErrCheck:
            Exit Function
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' F1 runs the search as if btnSearch were clicked. The key is ignored while a custom control's
    ''' dropdown is open or while the form is disabled, as it is during a search or a program
    ''' launch.
    ''' </summary>
    Private Sub ProductHistoryForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)

            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Opens FRM_LZ15_002 modally and re-runs the search only when it returns OK; the dialog is
    ''' disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frmSyosai As FRM_LZ15_002 = Nothing

        Try

            frmSyosai = New FRM_LZ15_002

            If frmSyosai.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            'データを表示
            Call btnSearch_Click(Nothing, Nothing)

            Exit Sub
            '---------------------------------------------------------------------------
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not frmSyosai Is Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole search: validate, log, strip the grid back to the template sheet, fetch the
    ''' data with a progress form, build the sheets with ShowData and switch to Hyoji. Any failure,
    ''' cancel or empty result exits early, and Finally then closes any progress form still open,
    ''' re-enables the form and shows strErrMsg.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim i As Integer

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            Call FK01.FK01_WriteOpeLog("集計", "商品コード: " & txtHinCd.Text & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                                 & ", " & FK01.gstrKIKAKU_TITLE & ":" & cboKanriNo.Text)

            ' データグリッドを非表示にしてクリアする
            spdMain.Visible = False
            ' Init turns F10 and F11 off until new data is shown, so an early exit leaves printing
            ' and Excel output off.
            Call Me.SubChangeMode(MyMode.Init)
            spdMain.Sheets(0).RowCount = 0

            'シートを残してすべて削除します
            For i = 1 To spdMain.Sheets.Count - 1
                ' The upper bound is computed once, so removing index 1 Count - 1 times deletes
                ' every group sheet and keeps the template; with 4 sheets, three removals leave
                ' sheet 0.
                spdMain.Sheets.RemoveAt(1)
            Next

            'プログレスバーの表示
            MDL_LZ15_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")

            MDL_LZ15_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'データを取得する
            If GetRirekiData() < 0 Then Exit Sub

            MDL_LZ15_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_LZ15_Main.m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' An empty result is reported as a message. The mode stays Init, so F10 and F11 remain
            ' off.
            If RentalSalesQueries.m_dtMain.Rows.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            'データを表示する
            If ShowData() < 0 Then
                Exit Sub
            End If

            'データ表示後、開始日列目にフォーカス
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                ' With group sheets present, first showing cell (0,1) at the top left and then
                ' selecting (0,0) brings the first row into view and leaves the active cell on
                ' StartYmd. Otherwise the template sheet is made visible and active again.
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            'トップ画面に戻す
            Call FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)

            'プログレスバーを閉じる
            MDL_LZ15_Main.m_frmSyori.Close()
            ' Cleared here so Finally skips it; Finally closes the progress form only when an
            ' early exit left it open.
            MDL_LZ15_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'モード変更
            Call Me.SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                'トップ画面に戻す
                If Not MDL_LZ15_Main.m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    'プログレスバーを閉じる
                    MDL_LZ15_Main.m_frmSyori.Close()
                    MDL_LZ15_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '>>>20150205
    Private Sub txtHinCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtHinCd.SansyoSelected
        ' After a product is picked from the lookup, the KanriNo combo is refilled for that code
        ' through FK04_SetCombo_KanriNo; the Validated handler below does the same for a typed
        ' code.
        Dim strErrMsg As String = ""

        Try
            ' 規格№
            FK04.FK04_SetCombo_KanriNo(txtHinCd.Text, "", cboKanriNo, Nothing)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtHinCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCd.Validated
        Dim strErrMsg As String = ""

        Try
            ' 規格№　コンボセット
            FK04.FK04_SetCombo_KanriNo(txtHinCd.Text, "", cboKanriNo, Nothing)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '<<<20150205

#Region "基底クラスのオーバーライド関数"

    '***********************************************************************
    '　処理概要::  〔Ｆ５〕ボタン押下時の処理
    '***********************************************************************
    Protected Overrides Sub SubF5Syori()

    End Sub

    '***********************************************************************
    '　処理概要::  〔Ｆ６〕ボタン押下時の処理
    '***********************************************************************
    Protected Overrides Sub SubF6Syori()

    End Sub


    '***********************************************************************
    '　処理概要::  〔Ｆ８〕ボタン押下時の処理
    '***********************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub

    '***********************************************************************
    '　処理概要::  〔Ｆ９〕ボタン押下時の処理
    '***********************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub

    '***********************************************************************
    '　処理概要::  〔Ｆ10〕ボタン押下時の処理
    '***********************************************************************
    Protected Overrides Sub SubF10Syori()
        ' F10 prints. It checks there is data, picks a printer, makes that printer the default for
        ' the run, builds the report with PrintCommon(False), then previews it or prints it
        ' directly depending on chkPreview. On every exit from the Try, Finally sets
        ' FK01.gstrDefaultPrinterNm back as default and closes any leftover progress form.
        Dim strErrMsg As String = ""

        Try
            '表示データがなければ印刷しない
            If spdMain.Sheets.Count = 1 And spdMain.Sheets(0).RowCount = 0 Then
                ' Only a lone template sheet with no rows counts as no data; any group sheet means
                ' there is something to print.
                strErrMsg = "出力するデータはありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call FK01.FK01_WriteOpeLog("印刷", "商品コード: " & txtHinCd.Text & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                                & ", " & FK01.gstrKIKAKU_TITLE & ":" & cboKanriNo.Text)


            '前回設定したプリンタの存在チェック
            Dim prevsetPrinter As String = ""
            Dim prevexDefaultExist As Boolean = False
            Dim prevdefaultPrinter As String = ""
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prevsetPrinter)
            Dim selectedPrinterNm As String = ""
            selectedPrinterNm = Com02.Com02_CheckWanPrinter(prevsetPrinter, prevdefaultPrinter, prevexDefaultExist)

            '印刷プレビュー表示無しの場合、選択されたプリンターの存在チェック
            If selectedPrinterNm = "" Then
                ' When Com02_CheckWanPrinter returns an empty name, prevdefaultPrinter is used. If
                ' that is empty too and preview is off, printing stops with a message; with
                ' preview on, an empty name still reaches the preview form.
                selectedPrinterNm = prevdefaultPrinter
                If chkPreview.Checked = False And selectedPrinterNm = "" Then
                    '印刷プレビュー表示無し ＆ 印刷できるプリンターが無い場合
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf _
                            & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                Else
                End If
            Else
            End If

            'プリンタをデフォルトに設定（印刷終了時にデフォルトに再設定してください）
            Call FK01.FK01_SetDefaultPrinter(selectedPrinterNm)

            '印刷処理
            If PrintCommon(False, strErrMsg) < 0 Then
                ' PrintCommon's message, if any, is in strErrMsg and is shown by Finally after the
                ' default printer is restored.
                Exit Sub
            End If

            'プリントプレビューフォームを作成する
            Dim PrevFrm As FRM_COM01_Preview
            ' The preview form gets the report name, a path under FK01.gstrMyTmpDirNm and the
            ' chosen printer name, and then receives the document XlsxReport1 built under
            ' C_XLS_SHEET_NM.
            PrevFrm = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & "商品履歴", selectedPrinterNm, True)

            'プレビューにRPTファイルをセットする
            PrevFrm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            'プレビュー表示
            If chkPreview.Checked = True Then
                ' The same preview form serves both paths: with preview off it calls PrintDirect
                ' instead of showing the dialog.
                PrevFrm.ShowDialog(Me)
            Else
                'プレビューを表示しないで印刷のみ行う場合
                PrevFrm.PrintDirect()
            End If
            PrevFrm.Dispose()
            PrevFrm = Nothing

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            'デフォルトのプリンタに戻す  

            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                'トップ画面に戻す
                If Not MDL_LZ15_Main.m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    'プログレスバーを閉じる
                    MDL_LZ15_Main.m_frmSyori.Close()
                    MDL_LZ15_Main.m_frmSyori = Nothing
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

    '***********************************************************************
    '　処理概要::  〔Ｆ11〕ボタン押下時の処理
    '***********************************************************************
    Protected Overrides Sub SubF11Syori()
        ' F11 gives spdMain itself to Com08.SetExceDirectOut along with the period text, instead
        ' of going through the report template. m_prtJoken is rebuilt first from the last search's
        ' m_Joken dates.
        Dim strErrMsg As String = ""

        Try
            '表示データがなければ出力しない
            If spdMain.Sheets.Count = 1 And spdMain.Sheets(0).RowCount = 0 Then
                strErrMsg = "出力するデータはありません"
                Exit Sub
            End If

            Call FK01.FK01_WriteOpeLog("エクセル", "商品コード: " & txtHinCd.Text & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text _
                                                 & ", " & FK01.gstrKIKAKU_TITLE & ":" & cboKanriNo.Text)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 印刷条件を設定
            m_prtJoken.Length = 0

            ' KikanFr and KikanTo are the yyyyMMdd strings that GetRirekiData stored, each
            ' formatted by Com06_DayFmt.
            m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(MDL_LZ15_Main.m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(MDL_LZ15_Main.m_Joken.KikanTo) & " ")

            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strErrMsg)
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                'トップ画面に戻す
                If Not MDL_LZ15_Main.m_frmSyori Is Nothing Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    'プログレスバーを閉じる()
                    MDL_LZ15_Main.m_frmSyori.Close()
                    MDL_LZ15_Main.m_frmSyori = Nothing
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

    '***********************************************************************
    '　処理概要::  印刷処理
    '***********************************************************************
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Prepares and runs the printed report. It checks that the template exists, opens a
        ' progress form, rebuilds the period line in m_prtJoken, copies the C_DSN_* layout into
        ' m_Design_* and calls PrintData. It returns 0, or -255 with PO_ErrMsg set, except that a
        ' PrintData failure leaves PO_ErrMsg empty because PrintData has already shown its
        ' message. On failure the progress form stays in MDL_LZ15_Main.m_frmSyori for the caller's
        ' Finally to close.
        Dim intRetCode As Integer = -255

        Try
            PO_ErrMsg = ""
            ' デザインファイルの有無チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                                "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Return intRetCode
            End If

            ' プログレスバー
            MDL_LZ15_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            MDL_LZ15_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' 印刷条件を設定
            m_prtJoken.Length = 0

            m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(MDL_LZ15_Main.m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(MDL_LZ15_Main.m_Joken.KikanTo) & " ")


            ' エクセル状明細開始行位置　
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_Cols = C_DSN_COLS

            m_Design_ShtNm = C_XLS_SHEET_NM

            '帳票を出力する
            If PrintData(PI_ForExcel) < 0 Then
                Return intRetCode
            End If

            'プログレスバーを閉じる()
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)       'トップ画面に戻す
            ' Closed and cleared on success, so the caller's Finally has no progress form left to
            ' close.
            MDL_LZ15_Main.m_frmSyori.Close()
            MDL_LZ15_Main.m_frmSyori = Nothing
            intRetCode = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try

        Return intRetCode
    End Function

#End Region

    '***********************************************************************
    '　処理概要::  画面モードを変更する
    '　補　　足::  PI_Mode：変更後のモード
    '***********************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Applies a MyMode to pnl1 and the F5 to F11 buttons through SyoriBtnChg, then records it
        ' in m_mode. Only Hyoji turns any key on (F10 and F11) and shows spdMain. Init and InitErr
        ' differ only in whether pnl1 is visible. Any other value shows a message and is still
        ' stored.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    'ありえない
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf _
                                    & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode
Exit_SubChangeMode:
            Exit Sub
            '---------------------------------------------------------------------------
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***********************************************************************
    '　処理概要::  ＩＮＩファイルを読み込み
    '***********************************************************************
    Private Function ReadIni() As Integer
        ' Returns 0 at once. The settings this form restores (window bounds and the preview flag)
        ' are read directly in New.
        Dim strErrMsg As String = ""
        ReadIni = -255

        Try
            ReadIni = 0
            Exit Function
            '---------------------------------------------------------------------------
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***********************************************************************
    '　処理概要::  ＩＮＩファイル書き込み
    '***********************************************************************
    Private Function WriteIni() As Integer
        ' Returns 0 at once; window bounds and the preview flag are written directly in
        ' ProductHistoryForm_FormClosing before this call.
        Dim strErrMsg As String = ""
        WriteIni = -255

        Try
            WriteIni = 0
            Exit Function
            '---------------------------------------------------------------------------
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the search inputs into MDL_LZ15_Main.m_Joken and m_JokenInzi, recreates
    ''' RentalSalesQueries.MainDataSet and fills it through RentalSalesQueries.GetData. ShowData and
    ''' AddRowMeisai then read RentalSalesQueries.m_dtMain and m_dtUri. It returns 0 on success and
    ''' -255 on failure or cancel, with the message already shown here.
    ''' </summary>
    Private Function GetRirekiData() As Integer
        Dim strErrMsg As String = ""
        GetRirekiData = -255

        Try
            '帳票出力用情報の設定
            MDL_LZ15_Main.m_Joken.Initialize()

            '商品コード
            MDL_LZ15_Main.m_Joken.ProductCode = Trim(txtHinCd.Text)
            '管理№
            MDL_LZ15_Main.m_Joken.KanriNo = Trim(cboKanriNo.Text)
            '期間 From .To  
            MDL_LZ15_Main.m_Joken.KikanFr = Trim(txtKikanFr.Text) + "01"
            ' KikanFr becomes yyyyMM followed by "01". KikanTo passes yyyyMM followed by "99"
            ' through Com06_99toDD and is then clipped to today's yyyyMMdd when it is later, so a
            ' range ending in the current month stops at today. txtKikanFr_ValueChanged repeats
            ' the same steps for its label, and the two must stay in step.
            MDL_LZ15_Main.m_Joken.KikanTo = Com06.Com06_99toDD(Trim(txtKikanTo.Text) + "99")

            If MDL_LZ15_Main.m_Joken.KikanTo > Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) Then
                MDL_LZ15_Main.m_Joken.KikanTo = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

            MDL_LZ15_Main.m_JokenInzi.HinCd = Trim(txtHinCd.Text)
            ' The product name is taken from lblHinRm as shown at search time; PrintData builds
            ' its group labels from these values, not from the data rows.
            MDL_LZ15_Main.m_JokenInzi.HinRm = Trim(lblHinRm.Text)
            MDL_LZ15_Main.m_JokenInzi.KanriNo = Trim(cboKanriNo.Text)

            MDL_LZ15_Main.m_frmSyori.SetBarValue(2, 0, 0)

            If Not RentalSalesQueries.MainDataSet Is Nothing Then
                ' The previous DataSet is disposed before a new one is made, so each search starts
                ' from empty tables.
                RentalSalesQueries.MainDataSet.Dispose()
                RentalSalesQueries.MainDataSet = Nothing
            End If
            RentalSalesQueries.MainDataSet = New DataSet

            If RentalSalesQueries.GetData(RentalSalesQueries.MainDataSet, strErrMsg) < 0 Then
                GoTo Exit_GetRirekiData
            End If

            MDL_LZ15_Main.m_frmSyori.CountUp(0)

            'フォームを更新する()
            Application.DoEvents()

            If MDL_LZ15_Main.m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Function
            End If

            GetRirekiData = 0

Exit_GetRirekiData:
            Exit Function
            '---------------------------------------------------------------------------
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, Me.C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Choosing a KanriNo loads its record with FK02_Search_Tanpin. The labels show SYUTOKU_YMD as
    ''' a formatted date, SYUTOKU_KIN with thousands separators and " 円", and TAIYO_NENSU with " 年";
    ''' a SYUTOKU_KIN of 1234567 shows "1,234,567 円". A blank selection clears the three labels.
    ''' </summary>
    Private Sub cboKanriNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKanriNo.SelectedIndexChanged

        If cboKanriNo.Text.Trim <> "" Then

            FK02.FK02_Search_Tanpin(txtHinCd.Text, cboKanriNo.Text.Trim, False)       ' KEYに変化があればKEYチェック

            lblSyutokuYmd.Text = Com06.Com06_DayFmt(FK02.gusrFK02_Tanpin.SYUTOKU_YMD)
            lblSyutokuKin.Text = FK02.gusrFK02_Tanpin.SYUTOKU_KIN.ToString("#,##0") + " 円"
            lblTaiyoNensu.Text = FK02.gusrFK02_Tanpin.TAIYO_NENSU.ToString("#,##0") + " 年"
        Else
            lblSyutokuYmd.Text = ""
            lblSyutokuKin.Text = ""
            lblTaiyoNensu.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Handles changes to both month fields and shows the range that a search would use, derived
    ''' exactly as in GetRirekiData, as "( From ～ To )" with each end formatted by Com06_DayFmt.
    ''' </summary>
    Private Sub txtKikanFr_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKikanFr.ValueChanged, txtKikanTo.ValueChanged
        Dim Kikan_Fr As String = Trim(txtKikanFr.Text) + "01"
        Dim Kikan_To As String = Com06.Com06_99toDD(Trim(txtKikanTo.Text) + "99")
        If Kikan_To > Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) Then
            Kikan_To = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End If
        lblKikanFromTo.Text = "( " & Com06.Com06_DayFmt(Kikan_Fr) & " ～ " & Com06.Com06_DayFmt(Kikan_To) & " )"
    End Sub

End Class

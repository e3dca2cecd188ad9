''' <summary>
''' Detail dialog for one billing customer at the closing date in gusrFK26_Joken.SimeYmd. The
''' constructor loads the data, and rows are built into a DataTable before they are copied to spd1.
''' </summary>
Public Class FRM_FK26_SEIQ

#Region "構造体宣言 "
    ''' <summary>
    ''' Running totals for one customer or one site while the detail table is built. zeioff sums the
    ''' line amounts (KIN), zeioff_kihon sums the matching base-fee amounts, and ikkatuzei holds tax
    ''' summed from the SeqZei table. Before its first Initialize call, nm is still Nothing, and the
    ''' final totals step in MakeUriDtMeisai relies on that to detect an empty result.
    ''' </summary>
    Private Structure typGokei
        Dim tokskCd As String
        Dim genbaCd As String
        Dim nm As String
        Dim zeioff As Decimal
        Dim zeioff_kihon As Decimal
        Dim ikkatuzei As Decimal

        ''' <summary>
        ''' Clears every field to "" or 0. It must be called whenever a new customer or site starts,
        ''' because the sums are only ever added to.
        ''' </summary>
        Sub Initialize()
            Me.tokskCd = ""
            Me.genbaCd = ""
            Me.nm = ""
            Me.zeioff = 0
            Me.zeioff_kihon = 0
            Me.ikkatuzei = 0
        End Sub
    End Structure

#End Region

#Region "列挙体宣言"
    ''' <summary>
    ''' Column indexes of spd1_Sheet1, used both to write cells in ShowData and to read them on
    ''' double-click. The order must match the sheet's column layout. Columns 0 to 2 (DenBnrCd,
    ''' DataNo, SeiqMeiBnrNo) are hidden key columns whose text drives spd1_CellDoubleClick.
    ''' </summary>
    Private Enum enmCol As Integer

        DenBnrCd = 0
        DataNo = 1
        SeiqMeiBnrNo = 2
        Ymd = 3
        Hinmei = 4
        Keizoku_Henk = 5                                         ' 継続
        zenZanSur = 6
        kasiSur = 7
        henkSur = 8
        konZanSur = 9
        HinSyuRm = 10
        Kikan = 11
        Nissu = 12
        Sur = 13
        Tanka = 14
        UriKin = 15
        Tanka_Kihon = 16          ' 基本料単価
        UriKin_Kihon = 17         ' 基本料売上金額
        Bikou = 18
        DenkuNm = 19
        Kazei = 20
        Zeirit = 21
        JyuNo = 22
        DenNo = 23
        KensyuNo = 24
        ListEnd = 25
    End Enum

#End Region

#Region "グローバル変数宣言"
    ''' <summary>
    ''' The billing customer row handed to the constructor. ShowData reads its codes, names and
    ''' amounts straight into the header labels.
    ''' </summary>
    Private m_seqskDr As DataRow                                                    ' 請求先データロウ
    ''' <summary>
    ''' Bill detail groups read in ShowData. Every site is broken down by these groups in table
    ''' order, and any row with RENT_SYUKEI_FL set keeps the rental quantity columns visible.
    ''' </summary>
    Dim m_dtSeiqMeiBnr As DataTable = Nothing
    ''' <summary>
    ''' Customer master record copied from FK02.gusrFK02_Seqsk. Its TAX_PROC_FL and TAX_GENBA_BETU
    ''' decide whether tax is summed on site total rows or on customer total rows.
    ''' </summary>
    Private m_seqskInfo As FK02.gtypToksk_Rec = Nothing
    Private m_frmSyori As FRM_COM09_001
#End Region


    ''' <summary>
    ''' Steps run in a fixed order. First the window placement is restored from the ini file, then
    ''' the grid is set up, then the detail data is fetched, and finally ShowData fills the labels
    ''' and grid. Any failure, whether a negative fetch result or an exception, leaves a message in
    ''' strErr, which the Finally block shows before setting DialogResult to Abort.
    ''' </summary>
    Public Sub New(ByRef PI_SeqskDr As DataRow)
        InitializeComponent()                                                       ' この呼び出しは Windows フォーム デザイナで必要です。

        Dim strErr As String = ""   ' ｴﾗｰﾒｯｾｰｼﾞ
        Dim strSETTEI_KEY As String                                                 ' 固定情報ｷｰ
        Dim strKENSAKU_KEY As String = ""                                           ' 検索キー情報

        Try
            '-----------------------------------------------------------------------
            ' 定義情報 格納変更
            '-----------------------------------------------------------------------
            strSETTEI_KEY = ""
            strSETTEI_KEY = "WindowState"
            ' The value is written by FormClosing as the integer of FormWindowState, so "2" means
            ' Maximized and "0" means Normal. Saved size and position are applied only to Normal. A
            ' non-numeric size value makes CInt throw, and the form then ends with Abort.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strSETTEI_KEY, strKENSAKU_KEY) = 0 And strKENSAKU_KEY <> "" Then
                ' A saved Minimized value is matched but does nothing. The form therefore opens at
                ' its designer size rather than minimized, and no saved bounds are applied.
                If strKENSAKU_KEY = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strKENSAKU_KEY = CStr(FormWindowState.Minimized) Then
                Else
                    ' Each of the four keys is read on its own, so a missing key keeps the
                    ' designer value for that one property only.
                    strSETTEI_KEY = "GamenWidth"
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strSETTEI_KEY, strKENSAKU_KEY) = 0 And strKENSAKU_KEY <> "" Then
                        Me.Width = CInt(strKENSAKU_KEY)
                    End If
                    strSETTEI_KEY = "GamenHeight"
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strSETTEI_KEY, strKENSAKU_KEY) = 0 And strKENSAKU_KEY <> "" Then
                        Me.Height = CInt(strKENSAKU_KEY)
                    End If
                    strSETTEI_KEY = "GamenTop"
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strSETTEI_KEY, strKENSAKU_KEY) = 0 And strKENSAKU_KEY <> "" Then
                        Me.Top = CInt(strKENSAKU_KEY)
                    End If
                    strSETTEI_KEY = "GamenLeft"
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, strSETTEI_KEY, strKENSAKU_KEY) = 0 And strKENSAKU_KEY <> "" Then
                        Me.Left = CInt(strKENSAKU_KEY)
                    End If
                End If
            End If

            '-----------------------------------------------------------------------
            ' Spread初期設定
            '-----------------------------------------------------------------------
            spd1.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            ' Grid look and keyboard handling come from the shared SpdComm helpers. Columns can be
            ' resized by the user, but rows keep a fixed height.
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)
            spd1_Sheet1.Columns.Default.Resizable = True
            spd1_Sheet1.Rows.Default.Resizable = False

            ' Stored before ShowData runs, because ShowData and its helpers read SEQSK_CD, the
            ' names and the amounts from this row.
            Me.m_seqskDr = PI_SeqskDr

            '-----------------------------------------------------------------------
            ' 請求書データ取得
            '-----------------------------------------------------------------------
            If MDL_FK26_SEIQ.FK26_GetData_Meisai(CStr(Me.m_seqskDr("SEQSK_CD")), gusrFK26_Joken.SimeYmd, strErr) < 0 Then
                Exit Sub
            End If

            ShowData()

        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names this form type and the method as
            ' ".ctor" after the exception text.
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the form's result as Abort so that a load failure can be told apart from a
                ' normal OK close.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' WindowState is saved as its integer so the constructor's CStr comparison matches. When
    ''' maximized or minimized, the normal Width, Height, Top and Left are saved.
    ''' </summary>
    Private Sub FRM_FK26_SEIQ_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-----------------------------------------------------------------------
        ' 定義情報 格納変更
        '-----------------------------------------------------------------------
        Dim rctBounds As System.Drawing.Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        ' The section and key names mirror the ones the constructor reads, so the next open
        ' restores this state.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(rctBounds.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(rctBounds.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(rctBounds.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(rctBounds.Left))
    End Sub

    Private Sub FRM_FK26_SEIQ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

#Region "イベント "

    ''' <summary>
    ''' The only path shown that sets DialogResult to OK. Closing through the window frame leaves
    ''' the result as it was.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strErr As String = ""

        Try
            Me.DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            strErr = ex.Message() + vbCrLf + vbCrLf + New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + vbCrLf + New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 only after the labels, grid and column visibility are all set, and -255 otherwise.
    ''' It builds the display table with MakeUriDtMeisai, then copies it row for row into spd1. Each
    ''' row's TitleKbn, Hinmei suffix and HinSyuBnr decide which cells are filled and how the row is
    ''' colored.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErr As String = ""

        ShowData = -255
        Dim iRow As Integer = 0
        Dim dt As New DataTable

        Try
            ' 請求書取得
            FK02.FK02_Search_Seqsk(CStr(Me.m_seqskDr("SEQSK_CD")).Trim, False, FK02.FK02Siyokbn.SiyoAll, "")
            Me.m_seqskInfo.Initialize()
            Me.m_seqskInfo = FK02.gusrFK02_Seqsk

            ' Must be loaded before MakeUriDtMeisai, because AddRow_OneGenba_Uriage loops over
            ' these groups for every site.
            Me.m_dtSeiqMeiBnr = FK02.FK02_Read_SeiqMeiBnr("", "")

            ' On failure, Exit Try leaves ShowData at -255. The header labels and grid are then
            ' not filled, and the helper has already shown its own message.
            If MakeUriDtMeisai(dt) < 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' 取得されたデータセットをもとに画面編集
            '-----------------------------------------------------------------------
            lblSimeYmd.Text = Com06.Com06_DayFmt(gusrFK26_Joken.SimeYmd)
            lblTokskRm.Text = CStr(Me.m_seqskDr("TOKSK_RM")).Trim()
            lblSeqskCd.Text = CStr(Me.m_seqskDr("SEQSK_CD")).Trim
            lblSeqskNm1.Text = CStr(Me.m_seqskDr("SEQSK_NM1"))
            lblSeqskNm2.Text = CStr(Me.m_seqskDr("SEQSK_NM2"))

            ' 前回請求額/今回入金額/繰越金額の文字列右寄せ
            lblZenkai.BackColor = CtlDef.lockedBackColor
            lblZenkai.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("ZENZAN")))

            lblKonkaiNyu.BackColor = CtlDef.lockedBackColor
            lblKonkaiNyu.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("NYU_KIN")))

            lblKurikosi.BackColor = CtlDef.lockedBackColor
            lblKurikosi.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("KURIKOSI")))

            ' 売上額(税抜)/消費税額の文字列右寄せ
            lblKonkaiUri_Nuki.BackColor = CtlDef.lockedBackColor
            ' The net-of-tax amount is URI_KIN minus IKKATUZEI. For example, URI_KIN 11,000 with
            ' IKKATUZEI 1,000 shows 10,000 here, 1,000 as tax and 11,000 as the tax-inclusive
            ' total.
            lblKonkaiUri_Nuki.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("URI_KIN")) - CDec(Me.m_seqskDr("IKKATUZEI")))

            lblKonkaiZei.BackColor = CtlDef.lockedBackColor
            lblKonkaiZei.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("IKKATUZEI")))

            lblKonkaiUri_Komi.BackColor = CtlDef.lockedBackColor
            lblKonkaiUri_Komi.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("URI_KIN")))

            ' 今回請求額の文字列右寄せ
            lblKonkaiZan.BackColor = CtlDef.lockedBackColor
            lblKonkaiZan.Text = Com06.ToCurrency(CDec(Me.m_seqskDr("KONZAN")))

            ' 発行区分
            lblHakkoKbn.BackColor = CtlDef.lockedBackColor
            ' SEIQ_FL 1 shows the issued text. Any other value shows the not-issued text.
            If CInt(Me.m_seqskDr("SEIQ_FL")) = 1 Then
                lblHakkoKbn.Text = "発行済"
            Else
                lblHakkoKbn.Text = "未発行"
            End If

            ' SEIQ_SIM_YMD is passed through Com06_99toDD and then shown as a Japanese month/day
            ' inside parentheses, followed by the closing-period suffix.
            lblTokskSeiqSimYmd.Text = "(" & Com06.ToYMDFormat(Com06.Com06_99toDD((CStr(Me.m_seqskDr("SEIQ_SIM_YMD")))), Com06.FORMAT_DATE_TYPE.JP_MD) & "締切分)"

            lblJigyoRm.BackColor = CtlDef.lockedBackColor
            lblJigyoRm.Text = CStr(Me.m_seqskDr("JIGYOU_RM"))

            '-----------------------------------------------------------------------
            ' Spread設定
            '-----------------------------------------------------------------------
            With spd1_Sheet1

                ' The hidden key columns still receive DenBnrCd, DataNo and SeiqMeiBnrNo values,
                ' which the double-click handler reads back from the cell text.
                .Columns(0).Visible = False
                .Columns(1).Visible = False
                .Columns(2).Visible = False


                ' Resetting to 0 first drops any rows already on the sheet. The new count then
                ' gives one sheet row per table row, so iRow always equals i.
                .RowCount = 0
                .RowCount = dt.Rows.Count

                '------------------------------------------------------
                ' 小数点以下桁数
                '------------------------------------------------------
                DirectCast(.Columns(enmCol.Sur).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                DirectCast(.Columns(enmCol.zenZanSur).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                DirectCast(.Columns(enmCol.kasiSur).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                DirectCast(.Columns(enmCol.henkSur).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                DirectCast(.Columns(enmCol.konZanSur).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaSUR_SYOSU_DISP
                DirectCast(.Columns(enmCol.Tanka).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaTANKA_SYOSU_DISP
                DirectCast(.Columns(enmCol.Tanka_Kihon).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).DecimalPlaces = FK01.gKetaTANKA_SYOSU_DISP

                'Spread初期設定
                iRow = 0
                ' Rows are handled in four kinds. Total rows are titles ending in "合計】". Other
                ' title rows are headings. Detail rows have a name or a slip number. Spacer rows
                ' have neither, so only the always-written text columns are set on them.
                For i As Integer = 0 To dt.Rows.Count - 1
                    Dim drToDt As DataRow = dt.Rows(i)
                    Dim drLast As DataRow
                    If i <> 0 Then drLast = dt.Rows(i - 1)

                    ' Total rows come from three places: the group totals in
                    ' AddRow_OneGenba_Uriage, AddRow_genbaKei and AddRow_tokskKei. A site heading
                    ' whose idle text is empty ends in "】" without "合計", so it falls to the
                    ' heading branch.
                    If CInt(drToDt.Item("TitleKbn")) = 1 AndAlso CStr(drToDt.Item("Hinmei")).EndsWith("合計】") Then

                        .Cells(iRow, enmCol.Hinmei).Text = CStr(drToDt.Item("Hinmei"))
                        .Cells(iRow, enmCol.UriKin).Value = CDec(drToDt.Item("UriKin"))
                        ' Site and customer totals never set UriKin_Kihon, so their stored value
                        ' is 0 and the cell stays blank. Their base fee is already included in
                        ' UriKin. A group total shows its base-fee sum only when that sum is
                        ' non-zero.
                        If CDec(drToDt.Item("UriKin_Kihon")) <> 0 Then
                            .Cells(iRow, enmCol.UriKin_Kihon).Value = CDec(drToDt.Item("UriKin_Kihon"))
                        End If
                        ' Only group totals carry a non-zero SeiqMeiBnrNo, so they are tinted
                        ' light blue. Site and customer totals keep 0 and get the total color.
                        If CDec(drToDt.Item("SeiqMeiBnrNo")) <> 0 Then
                            .Rows(iRow).BackColor = FK01.gcolorLightBlue
                        Else
                            .Rows(iRow).BackColor = FK01.gcolorGokeiBack
                        End If
                    ElseIf CInt(drToDt.Item("TitleKbn")) = 1 Then
                        .Cells(iRow, enmCol.Hinmei).Text = CStr(drToDt.Item("Hinmei"))
                        .Rows(iRow).ForeColor = Color.Blue
                    Else
                        ' Detail rows always pass this test. AddRow_UriageLine stores DenNo from
                        ' an integer, so even slip number 0 becomes "0". The blank spacer rows
                        ' added after each group and site have both values empty and skip this
                        ' block.
                        If CStr(drToDt.Item("Hinmei")).Trim() <> "" OrElse CStr(drToDt.Item("DenNo")) <> "" Then

                            ' DenBnrCd and DataNo go into hidden cells so that a double-click can
                            ' choose which program to open and which slip number to pass to it.
                            .Cells(iRow, enmCol.DenBnrCd).Value = CStr(drToDt.Item("DenBnrCd"))
                            .Cells(iRow, enmCol.DataNo).Value = CInt(drToDt.Item("DataNo"))
                            .Cells(iRow, enmCol.SeiqMeiBnrNo).Value = CInt(drToDt.Item("SeiqMeiBnrNo"))
                            .Cells(iRow, enmCol.Ymd).Text = Com06.Com06_DayFmt(CStr(drToDt.Item("Ymd")))
                            .Cells(iRow, enmCol.Hinmei).Text = CStr(drToDt.Item("Hinmei"))
                            .Cells(iRow, enmCol.Keizoku_Henk).Text = CStr(drToDt.Item("Keizoku_Henk"))

                            ' Rental lines (HinSyuBnr 101 and above) also carry period, day count
                            ' and base-fee values. Other lines leave these cells empty.
                            If CInt(drToDt.Item("HinSyuBnr")) >= 101 Then
                                ' A rental line whose name is empty gets no carry-over quantities.
                                ' That happens when ArrRow_MeisaiUriLease returned early for
                                ' DougetuIkkatuHenk = 1, leaving the name blank.
                                If CStr(drToDt.Item("Hinmei")).Trim() <> "" Then
                                    .Cells(iRow, enmCol.zenZanSur).Value = CStr(drToDt.Item("zenZanSur"))
                                    .Cells(iRow, enmCol.kasiSur).Value = CStr(drToDt.Item("kasiSur"))
                                    .Cells(iRow, enmCol.henkSur).Value = CStr(drToDt.Item("henkSur"))
                                    .Cells(iRow, enmCol.konZanSur).Value = CStr(drToDt.Item("konZanSur"))
                                End If
                                ' Period and day text are written even when the name is empty.
                                ' Such rows therefore still show their period, but after the early
                                ' return that text is the "" default.
                                .Cells(iRow, enmCol.Kikan).Value = CStr(drToDt.Item("Kikan"))
                                .Cells(iRow, enmCol.Nissu).Value = CStr(drToDt.Item("Nissu"))

                                .Cells(iRow, enmCol.Tanka_Kihon).Value = CDec(drToDt.Item("Tanka_Kihon"))
                                .Cells(iRow, enmCol.UriKin_Kihon).Value = CDec(drToDt.Item("UriKin_Kihon"))
                            End If

                            .Cells(iRow, enmCol.HinSyuRm).Text = CStr(drToDt.Item("HinSyuRm"))
                            .Cells(iRow, enmCol.Sur).Value = CDec(drToDt.Item("Sur"))
                            .Cells(iRow, enmCol.Tanka).Value = CDec(drToDt.Item("Tanka"))
                            .Cells(iRow, enmCol.UriKin).Value = CDec(drToDt.Item("UriKin"))

                        End If
                    End If
                    .Cells(iRow, enmCol.Bikou).Text = CStr(drToDt.Item("Bikou"))
                    .Cells(iRow, enmCol.Kazei).Text = CStr(drToDt.Item("Kazei"))
                    ' The tax rate is shown only beside a non-blank tax label. Heading, total and
                    ' spacer rows have Kazei "" and Zeirit 0, so no "0" appears on them.
                    If Strings.Trim(CStr(drToDt.Item("Kazei"))) <> "" Then
                        .Cells(iRow, enmCol.Zeirit).Text = CStr(drToDt.Item("Zeirit"))
                    End If

                    .Cells(iRow, enmCol.DenkuNm).Text = CStr(drToDt.Item("DenkuNm"))

                    .Cells(iRow, enmCol.JyuNo).Text = CStr(drToDt.Item("JyuNo"))
                    .Cells(iRow, enmCol.DenNo).Text = CStr(drToDt.Item("DenNo"))
                    ' Heading, total and spacer rows have an empty KensyuNo and are skipped.
                    ' Detail rows hold the inspection number as text, so "0" is shown as well.
                    If CStr(drToDt.Item("KensyuNo")).Trim <> "" Then
                        .Cells(iRow, enmCol.KensyuNo).Text = CStr(drToDt.Item("KensyuNo"))
                    End If
                    iRow = iRow + 1
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErr = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next

            End With

            Dim isRentData As Boolean
            isRentData = False
            ' Stops at the first group flagged for rental summary. If none is flagged, isRentData
            ' stays False.
            For i As Integer = 0 To Me.m_dtSeiqMeiBnr.Rows.Count - 1
                If CInt(Me.m_dtSeiqMeiBnr.Rows(i)("RENT_SYUKEI_FL")) <> FKDef.genmRentSyukeiFl.Syukei Then
                    Continue For
                End If
                isRentData = True
                Exit For
            Next

            ' When no group summarizes rentals, the four carry-over quantity columns are hidden,
            ' because nothing would fill them.
            If Not isRentData Then
                spd1.ActiveSheet.Columns(enmCol.zenZanSur).Visible = False
                spd1.ActiveSheet.Columns(enmCol.kasiSur).Visible = False
                spd1.ActiveSheet.Columns(enmCol.henkSur).Visible = False
                spd1.ActiveSheet.Columns(enmCol.konZanSur).Visible = False
            End If

            spd1.ActiveSheet.SetActiveCell(0, enmCol.Ymd)
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Reached only when the table was built and every row was copied.
            ShowData = 0
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Builds the display table that ShowData copies into the grid. Sales rows are grouped by
    ''' customer and site. Each site gets a heading with its idle periods, its per-group lines from
    ''' AddRow_OneGenba_Uriage, then a site total and a blank row, and each customer ends with a
    ''' customer total. It returns 0 on success and -255 after any helper failure or exception.
    ''' </summary>
    Private Function MakeUriDtMeisai(ByRef PO_dt As DataTable) As Integer
        Dim strErr As String = ""

        MakeUriDtMeisai = -255

        Dim tokskGokei As FRM_FK26_SEIQ.typGokei
        Dim genbaGokei As FRM_FK26_SEIQ.typGokei

        Dim drNew As DataRow
        Try
            ' Because the parameter is ByRef, the caller's dt is replaced by this new table. Every
            ' column name here must match the names read in ShowData and written by the helpers,
            ' and MakeNewHyojiRow fills defaults by these column types.
            PO_dt = New DataTable
            PO_dt.Columns.Add("DenBnrCd", Type.GetType("System.String"))
            PO_dt.Columns.Add("DataNo", Type.GetType("System.Int32"))
            PO_dt.Columns.Add("SeiqMeiBnrNo", Type.GetType("System.Int32"))
            PO_dt.Columns.Add("TitleKbn", Type.GetType("System.Int32"))
            PO_dt.Columns.Add("Ymd", Type.GetType("System.String"))
            PO_dt.Columns.Add("Hinmei", Type.GetType("System.String"))
            PO_dt.Columns.Add("Keizoku_Henk", Type.GetType("System.String"))
            PO_dt.Columns.Add("zenZanSur", Type.GetType("System.String"))
            PO_dt.Columns.Add("kasiSur", Type.GetType("System.String"))
            PO_dt.Columns.Add("henkSur", Type.GetType("System.String"))
            PO_dt.Columns.Add("konZanSur", Type.GetType("System.String"))
            PO_dt.Columns.Add("HinSyuRm", Type.GetType("System.String"))
            PO_dt.Columns.Add("Kikan", Type.GetType("System.String"))
            PO_dt.Columns.Add("Nissu", Type.GetType("System.String"))
            PO_dt.Columns.Add("Sur", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("Tanka", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("UriKin", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("Tanka_Kihon", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("UriKin_Kihon", Type.GetType("System.Decimal"))
            PO_dt.Columns.Add("DenkuNm", Type.GetType("System.String"))
            PO_dt.Columns.Add("Kazei", Type.GetType("System.String"))
            PO_dt.Columns.Add("Zeirit", Type.GetType("System.Int32"))
            PO_dt.Columns.Add("Bikou", Type.GetType("System.String"))
            PO_dt.Columns.Add("JyuNo", Type.GetType("System.String"))
            PO_dt.Columns.Add("DenNo", Type.GetType("System.String"))
            PO_dt.Columns.Add("KensyuNo", Type.GetType("System.String"))
            PO_dt.Columns.Add("HinSyuBnr", Type.GetType("System.Int32"))

            '----------------------------------------------------------------------
            ' 得意先・現場のリストを作成
            '----------------------------------------------------------------------
            Dim genbaCodeList As New List(Of String)
            ' An empty filter selects every sales row. The sort by customer code, then site code,
            ' then the two names makes all rows of one customer and site adjacent, which the
            ' de-duplication below needs.
            Dim drsGenba() As DataRow = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("SeqUriage").Select("", "TOKSK_CD ASC, GENBA_CD ASC, TOKSK_MST_NM12 ASC, GENBA_MST_NM12 ASC")
            Dim strWk As String = ""
            For i As Integer = 0 To drsGenba.Length - 1
                ' The four values are joined with "%" and later split on the same character. The
                ' split yields the four expected parts only if none of the values contains "%".
                Dim strLine As String = CStr(drsGenba(i).Item("TOKSK_CD")).Trim() & "%" & CStr(drsGenba(i).Item("GENBA_CD")).Trim() & "%" & CStr(drsGenba(i).Item("TOKSK_MST_NM12")).Trim() & "%" & CStr(drsGenba(i).Item("GENBA_MST_NM12")).Trim()
                ' Only consecutive duplicates are dropped, which is enough because of the sort.
                ' For example, rows for customer A site 1, A site 1, A site 2 give two entries: A
                ' site 1 and A site 2.
                If strWk <> strLine Then
                    strWk = strLine
                    genbaCodeList.Add(strWk)
                End If
            Next

            ' Holds the customer and site codes of the previous entry, so that a change of either
            ' can be detected.
            Dim strOldGenbaCd() As String = {"", ""}
            For i As Integer = 0 To genbaCodeList.Count - 1
                Dim gencode() As String = genbaCodeList.Item(i).Split("%"c)

                ' The first entry opens both the customer totals and the site totals. No earlier
                ' site exists to close.
                If i = 0 Then
                    tokskGokei.Initialize()
                    tokskGokei.tokskCd = gencode(0)
                    tokskGokei.nm = gencode(2)

                    genbaGokei.Initialize()
                    genbaGokei.tokskCd = gencode(0)
                    genbaGokei.genbaCd = CStr(gencode(1))
                    genbaGokei.nm = gencode(3)
                End If

                If i <> 0 Then
                    ' A change of customer or site closes the previous site with its total row and
                    ' a blank row. Its sums, including the tax AddRow_genbaKei added through
                    ' ByRef, are then rolled into the customer, and new site totals are opened.
                    If strOldGenbaCd(0).Trim <> CStr(gencode(0)).Trim OrElse strOldGenbaCd(1).Trim <> CStr(gencode(1)).Trim Then
                        AddRow_genbaKei(genbaGokei, PO_dt)
                        drNew = MakeNewHyojiRow(PO_dt)
                        PO_dt.Rows.Add(drNew)
                        ' The roll-up must come after AddRow_genbaKei, because that call can add
                        ' SeqZei tax to genbaGokei.ikkatuzei. Rolling up first would leave that
                        ' tax out of the customer total.
                        tokskGokei.zeioff += genbaGokei.zeioff
                        tokskGokei.zeioff_kihon += genbaGokei.zeioff_kihon
                        tokskGokei.ikkatuzei += genbaGokei.ikkatuzei

                        genbaGokei.Initialize()
                        genbaGokei.tokskCd = gencode(0)
                        genbaGokei.genbaCd = CStr(gencode(1))
                        genbaGokei.nm = gencode(3)
                    End If
                End If

                If i <> 0 Then
                    ' Runs after the site block on purpose, so that the customer total row follows
                    ' its last site total and already holds that site's sums. Both structures are
                    ' then reopened for the new customer.
                    If strOldGenbaCd(0).Trim <> CStr(gencode(0)).Trim Then
                        AddRow_tokskKei(tokskGokei, PO_dt)

                        tokskGokei.Initialize()
                        tokskGokei.tokskCd = gencode(0)
                        tokskGokei.nm = gencode(2)

                        genbaGokei.Initialize()
                        genbaGokei.tokskCd = gencode(0)
                        genbaGokei.genbaCd = CStr(gencode(1))
                        genbaGokei.nm = gencode(3)
                    End If
                End If

                ' Each new site starts with a heading row. The test is the same change test used
                ' above, plus the first entry.
                If i = 0 OrElse strOldGenbaCd(0).Trim <> CStr(gencode(0)).Trim OrElse strOldGenbaCd(1).Trim <> CStr(gencode(1)).Trim Then
                    ' Only periods with IDLE_ON_FL = 1 for this customer and site are used, oldest
                    ' start first.
                    Dim rowsIdleKikan() As DataRow = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("IdleKikan").Select("TOKSK_CD = '" & gencode(0) & "' AND GENBA_CD = '" & gencode(1) & "' AND IDLE_ON_FL = 1 ", "IDLE_KIKAN_FROM ASC ")
                    Dim strStartEndYmd As String = ""

                    ' Periods are joined with commas, each written as FROM～TO. For example, two
                    ' periods give two such pairs separated by one comma, and the prefix below is
                    ' added only when at least one period was found.
                    For k As Integer = 0 To rowsIdleKikan.Length - 1
                        If strStartEndYmd.Trim <> "" Then
                            strStartEndYmd &= ","
                        End If
                        strStartEndYmd &= Com06.ToYMDFormat(CStr(rowsIdleKikan(k)("IDLE_KIKAN_FROM")).Trim, Com06.FORMAT_DATE_TYPE.SLASH_MD) & "～" & Com06.ToYMDFormat(CStr(rowsIdleKikan(k)("IDLE_KIKAN_TO")).Trim, Com06.FORMAT_DATE_TYPE.SLASH_MD)
                    Next

                    If strStartEndYmd.Trim <> "" Then
                        strStartEndYmd = "遊休期間：" & strStartEndYmd
                    End If

                    ' A heading row is a title row holding only the site name in brackets and the
                    ' idle text.
                    drNew = MakeNewHyojiRow(PO_dt)
                    drNew.Item("Hinmei") = "【" & genbaGokei.nm & "】" & strStartEndYmd
                    drNew.Item("TitleKbn") = 1
                    PO_dt.Rows.Add(drNew)
                End If

                ' The site's sums are passed ByRef, so each group total written for this site is
                ' added straight into genbaGokei. A negative result ends the build with -255.
                If AddRow_OneGenba_Uriage(gencode(0), gencode(1), PO_dt, genbaGokei.zeioff, genbaGokei.zeioff_kihon) < 0 Then
                    Exit Try
                End If

                ' Saved after the rows are written, so the next entry compares against this
                ' customer and site.
                strOldGenbaCd(0) = gencode(0)
                strOldGenbaCd(1) = gencode(1)
            Next

            ' Closes the last site and customer, which the loop always leaves open. As in the
            ' loop, the site total comes first so that its tax is rolled into the customer.
            ' With no sales rows, the structures were never initialized and nm is still Nothing.
            ' No total rows are written and the table stays empty.
            If genbaGokei.nm IsNot Nothing Then AddRow_genbaKei(genbaGokei, PO_dt)
            tokskGokei.zeioff += genbaGokei.zeioff
            tokskGokei.zeioff_kihon += genbaGokei.zeioff_kihon
            tokskGokei.ikkatuzei += genbaGokei.ikkatuzei

            If tokskGokei.nm IsNot Nothing Then AddRow_tokskKei(tokskGokei, PO_dt)

            MakeUriDtMeisai = 0

        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

    ''' <summary>
    ''' Writes one site total row. UriKin is the sum of the line amounts plus the base fees, for
    ''' example 50,000 + 8,000 = 58,000. The structure is ByRef, and any tax found here is added to
    ''' the caller's genbaGokei.ikkatuzei, which the caller then rolls into the customer. It must
    ''' therefore run once per site, before the roll-up.
    ''' </summary>
    Private Sub AddRow_genbaKei(ByRef PI_genbakei As FRM_FK26_SEIQ.typGokei, ByRef PO_dt As DataTable)

        Dim drNew As DataRow

        drNew = MakeNewHyojiRow(PO_dt)
        drNew.Item("Hinmei") = "【" & PI_genbakei.nm & " 合計】"
        drNew.Item("TitleKbn") = 1
        drNew.Item("UriKin") = PI_genbakei.zeioff + PI_genbakei.zeioff_kihon

        ' Tax is summed per site only when the customer uses lump-sum tax with the per-site option
        ' on. Every SeqZei row for this customer and site is added. In all other cases ikkatuzei
        ' stays at what the caller holds, which is 0 after Initialize.
        If CType(Me.m_seqskInfo.TAX_PROC_FL, FKDef.genmTaxProcFl) = FKDef.genmTaxProcFl.Ikkatu AndAlso Me.m_seqskInfo.TAX_GENBA_BETU = FKDef.genmTaxGenbaBetu.chkOn Then
            Dim drsGenbaZei() As DataRow = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("SeqZei").Select("TOKSK_CD = '" & PI_genbakei.tokskCd & "' AND GENBA_CD = '" & PI_genbakei.genbaCd & "' ", "")
            If drsGenbaZei.Length > 0 Then
                For i As Integer = 0 To drsGenbaZei.Length - 1
                    PI_genbakei.ikkatuzei += CDec(drsGenbaZei(i).Item("IKKATUZEI"))
                Next
            End If
        End If

        ' A zero tax leaves Bikou as "". A non-zero tax is shown in the note column with thousands
        ' separators, for example 1234 as "1,234".
        If PI_genbakei.ikkatuzei <> 0 Then
            drNew.Item("Bikou") = "(消費税" & "　" & PI_genbakei.ikkatuzei.ToString("#,##0") & ")"
        End If
        PO_dt.Rows.Add(drNew)
    End Sub

    ''' <summary>
    ''' Customer total row. Tax is summed from every SeqZei row of the customer, unless site tax
    ''' is summed per site, when the ikkatuzei rolled up from its sites already holds it.
    ''' </summary>
    Private Sub AddRow_tokskKei(ByRef PI_tokskkei As FRM_FK26_SEIQ.typGokei, ByRef PO_dt As DataTable)

        Dim drNew As DataRow

        drNew = MakeNewHyojiRow(PO_dt)
        drNew.Item("Hinmei") = "【" & PI_tokskkei.nm & " 合計】"
        drNew.Item("TitleKbn") = 1
        ' Uses the same sum as the site rows. For example, sites totaling 58,000 and 12,000 give
        ' 70,000 here.
        drNew.Item("UriKin") = PI_tokskkei.zeioff + PI_tokskkei.zeioff_kihon

        If Not (CType(Me.m_seqskInfo.TAX_PROC_FL, FKDef.genmTaxProcFl) = FKDef.genmTaxProcFl.Ikkatu AndAlso Me.m_seqskInfo.TAX_GENBA_BETU = FKDef.genmTaxGenbaBetu.chkOn) Then
            Dim drsGenbaZei() As DataRow = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("SeqZei").Select("TOKSK_CD = '" & PI_tokskkei.tokskCd & "' ", "")
            If drsGenbaZei.Length > 0 Then
                For i As Integer = 0 To drsGenbaZei.Length - 1
                    PI_tokskkei.ikkatuzei += CDec(drsGenbaZei(i).Item("IKKATUZEI"))
                Next
            End If
        End If

        ' In per-site mode this is the tax already rolled up from the sites. Otherwise it is the
        ' sum of all SeqZei rows for the customer.
        If PI_tokskkei.ikkatuzei <> 0 Then
            drNew.Item("Bikou") = "(消費税" & "　" & PI_tokskkei.ikkatuzei.ToString("#,##0") & ")"
        End If

        PO_dt.Rows.Add(drNew)
    End Sub

    ''' <summary>
    ''' Writes the lines of one customer and site, broken down by every bill detail group in
    ''' m_dtSeiqMeiBnr order. Each group that has lines gets a heading, its lines, a total and a
    ''' blank row. The group sums are added to the caller's site sums through the two ByRef amounts.
    ''' It returns 0 when done and -255 when a helper fails.
    ''' </summary>
    Private Function AddRow_OneGenba_Uriage(ByVal PI_tokskCd As String, ByVal PI_genbaCd As String, ByRef PO_dt As DataTable, ByRef PO_genba_zeioff As Decimal, ByRef PO_genba_zeioff_Kihon As Decimal) As Integer
        Dim strErr As String = ""
        Dim drNew As DataRow
        Dim drsUriage() As DataRow

        Dim HinKasiList As New List(Of MDL_FK26_SEIQ.typFk26HinKasiInfo)

        AddRow_OneGenba_Uriage = -255

        Try
            For iLoop As Integer = 0 To Me.m_dtSeiqMeiBnr.Rows.Count - 1

                Dim strSeiq_Mei_Bnr_No As String = CStr(Me.m_dtSeiqMeiBnr.Rows(iLoop).Item("SEIQ_MEI_BNR_NO"))
                Dim strSeiq_Mei_Bnr_Nm As String = CStr(Me.m_dtSeiqMeiBnr.Rows(iLoop).Item("SEIQ_MEI_BNR_NM"))
                ' RENT_SYUKEI_FL = 1 switches the group to rental summary mode. Lines are then
                ' sorted by summary key, and names and quantities come from MakeHinKasiList.
                Dim isRentSyukei As Boolean = CBool(CInt(Me.m_dtSeiqMeiBnr.Rows(iLoop).Item("RENT_SYUKEI_FL")) = 1)
                ' Reset for every group, so each group total holds only its own lines.
                Dim dblUriage As Decimal = 0
                Dim dblKihonUriage As Decimal = 0

                '  請求書データセットを商品名を章表示品名でソートし展開する。
                Dim selSeqUriage As String = "TOKSK_CD = '" & PI_tokskCd & "' "
                selSeqUriage &= " AND GENBA_CD = '" & PI_genbaCd & "' "
                selSeqUriage &= " AND SEIQ_MEI_BNR_NO = '" & strSeiq_Mei_Bnr_No & "' "
                ' 売上行の一覧取得
                selSeqUriage &= " AND GYO_SYU_FL = " & FKDef.genmGyoSyuFl.Meisai & " "

                ' In rental summary mode, lines of one HIN_SUM_KEY must be adjacent.
                ' AddRow_UriageLine detects the first line of each key by comparing it with the
                ' previous line.
                If isRentSyukei Then

                    drsUriage = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("SeqUriage").Select(selSeqUriage, "HIN_SUM_KEY ASC,  SORT_YMD ASC, DATA_NO ASC, MEI_SEQ ASC")
                    ' Cleared before each rebuild, so that entries from an earlier group of this
                    ' site are not found for this one.
                    HinKasiList.Clear()
                    If MDL_FK26_SEIQ.MakeHinKasiList(drsUriage, HinKasiList, strErr) < 0 Then
                        Exit Try
                    End If
                Else
                    ' Groups without rental summary keep slip order: date, then data number, then
                    ' line number.
                    drsUriage = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("SeqUriage").Select(selSeqUriage, "SORT_YMD ASC, DATA_NO ASC, LINE_NO ASC")
                End If

                ' A group with no lines for this site writes nothing at all, not even its heading.
                If drsUriage Is Nothing OrElse drsUriage.Length = 0 Then
                    Continue For
                End If

                ' 請求書にてデータ存在が取得されたときにのみ一見表示行を出力。
                drNew = MakeNewHyojiRow(PO_dt)
                drNew.Item("Hinmei") = "【" & strSeiq_Mei_Bnr_Nm & " 】"
                drNew.Item("TitleKbn") = 1
                ' The group number on heading and total rows lets ShowData tint group totals
                ' differently from site and customer totals.
                drNew.Item("SeiqMeiBnrNo") = strSeiq_Mei_Bnr_No
                PO_dt.Rows.Add(drNew)

                If AddRow_UriageLine(drsUriage, isRentSyukei, HinKasiList, PO_dt, dblUriage, dblKihonUriage) < 0 Then
                    Exit Try
                End If

                drNew = MakeNewHyojiRow(PO_dt)
                drNew.Item("Hinmei") = "【" & strSeiq_Mei_Bnr_Nm & " 合計】"
                drNew.Item("TitleKbn") = 1
                drNew.Item("SeiqMeiBnrNo") = strSeiq_Mei_Bnr_No
                drNew.Item("UriKin") = dblUriage
                drNew.Item("UriKin_Kihon") = dblKihonUriage
                PO_dt.Rows.Add(drNew)

                ' These are the amounts the site total later shows as UriKin. For example, groups
                ' of 15,000 + 2,000 and 3,000 + 0 give the site 18,000 and 2,000.
                PO_genba_zeioff += dblUriage
                PO_genba_zeioff_Kihon += dblKihonUriage

                ' The blank row separates groups. ShowData recognizes it by its empty name and
                ' slip number.
                drNew = MakeNewHyojiRow(PO_dt)
                PO_dt.Rows.Add(drNew)
            Next

            AddRow_OneGenba_Uriage = 0

        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Turns each sales row into one display row and appends it. Rental lines go through
    ''' ArrRow_MeisaiUriLease together with their base-fee row. Other lines get a name built from
    ''' the inspection or item fields. Every line's KIN and any matched base-fee KIN are added to
    ''' the caller's two ByRef sums. It returns 0 when done and -255 on failure.
    ''' </summary>
    Private Function AddRow_UriageLine(ByRef PI_drUriMei() As DataRow, _
                                        ByVal PI_isRentSyukei As Boolean, _
                                        ByRef PI_HinKasiList As List(Of MDL_FK26_SEIQ.typFk26HinKasiInfo), _
                                        ByRef PO_dt As DataTable, _
                                        ByRef PO_gokei_zeioff As Decimal, ByRef PO_gokei_zeioff_Kihon As Decimal) As Integer

        Dim ret As Integer
        Dim drNew As DataRow
        Dim drsKihon() As DataRow
        Dim strErr As String = ""

        AddRow_UriageLine = -255

        Try
            For i As Integer = 0 To PI_drUriMei.Length - 1
                Dim dr As DataRow = PI_drUriMei(i)

                '------------------------------------------------
                ' 基本料行   
                '------------------------------------------------
                drsKihon = Nothing

                ' 売上品行の明細の行を加工編集し、作成済の詳細リストの行に格納する。
                drNew = MakeNewHyojiRow(PO_dt)

                ' "5" marks a sales line. On double-click, "5" opens the sales entry program, and
                ' any other value opens the receipt entry program.
                drNew.Item("DenBnrCd") = "5"

                drNew.Item("DataNo") = CInt(dr.Item("DATA_NO"))
                drNew.Item("SeiqMeiBnrNo") = CInt(dr.Item("SEIQ_MEI_BNR_NO"))
                drNew.Item("Ymd") = CStr(dr.Item("SORT_YMD"))
                drNew.Item("HinSyuRm") = CStr(dr.Item("HIN_SYU_RM"))

                drNew.Item("Sur") = CDec(dr.Item("SUR"))                                    ' 数量
                drNew.Item("Tanka") = CDec(dr.Item("TANKA"))                                ' 単価
                drNew.Item("UriKin") = CDec(dr.Item("KIN"))                                 ' 金額
                drNew.Item("DenkuNm") = CStr(dr.Item("DENKU_RM"))                           ' 伝区略称
                drNew.Item("Kazei") = CStr(dr.Item("KAZEI_RM"))                             ' 課税略称

                drNew.Item("Zeirit") = CInt(dr.Item("ZEIRIT"))                              ' 税率
                drNew.Item("Bikou") = CStr(dr.Item("BIKOU"))                                ' 備考
                drNew.Item("JyuNo") = CStr(dr.Item("JYU_NO"))                               ' 受注NO
                ' Both numbers are stored as text converted from integers, so zero becomes "0".
                ' ShowData's non-blank checks therefore treat every detail row as having a slip
                ' number.
                drNew.Item("DenNo") = CInt(dr.Item("DEN_NO"))                               ' 伝票番号
                drNew.Item("KensyuNo") = CInt(dr.Item("KENSYU_NO"))                         ' 検収伝票番号
                drNew.Item("HinSyuBnr") = CInt(dr.Item("HIN_SYU_BNR"))

                ' Rental categories start at 101. Other items only need a display name.
                If CInt(dr.Item("HIN_SYU_BNR")) >= 101 Then
                    ' 品種区分：レンタルの時のみの処理
                    Dim HinKasiInfo As MDL_FK26_SEIQ.typFk26HinKasiInfo
                    HinKasiInfo = New MDL_FK26_SEIQ.typFk26HinKasiInfo
                    If PI_isRentSyukei Then
                        HinKasiInfo.Initialize()
                        If i = 0 OrElse CStr(PI_drUriMei(i - 1).Item("HIN_SUM_KEY")).Trim() <> CStr(dr.Item("HIN_SUM_KEY")).Trim() Then
                            Dim HinSumKey As String = CStr(dr.Item("HIN_SUM_KEY")).Trim()
                            HinKasiInfo = PI_HinKasiList.Find(Function(x) x.HinSumKey = HinSumKey)
                        End If
                    End If

                    ' 基本料金額行検索
                    drsKihon = MDL_FK26_SEIQ.m_dsFK26_Seqsyo.Tables("SeqUriage").Select("DATA_NO = " & CInt(dr.Item("DATA_NO")) & " AND MEI_SEQ = " & CInt(dr.Item("MEI_SEQ")) & " AND GYO_SYU_FL = " & FKDef.genmGyoSyuFl.KihonLine, "")
                    ' When there is no base-fee line, Nothing is passed, so the row keeps base-fee
                    ' price and amount 0.
                    If drsKihon.Length <> 0 Then
                        ret = Me.ArrRow_MeisaiUriLease(dr, drsKihon(0), PI_isRentSyukei, drNew, HinKasiInfo)
                    Else
                        Dim dr_Kihon As DataRow = Nothing
                        ret = Me.ArrRow_MeisaiUriLease(dr, dr_Kihon, PI_isRentSyukei, drNew, HinKasiInfo)
                    End If

                    If ret < 0 Then Exit Try

                Else
                    ' レンタル以外(通常品・副資材)の処理
                    '--------------------------------------------------------------------------------------------------
                    If CStr(dr.Item("Kensyu_HIN_NM")).Trim + CStr(dr.Item("Kensyu_KIKAKU")).Trim <> "" Then

                        drNew.Item("Hinmei") = CStr(dr.Item("Kensyu_HIN_NM")) + " " + CStr(dr.Item("Kensyu_KIKAKU")) + " " + CStr(dr.Item("HIN_NM1"))
                    Else
                        drNew.Item("Hinmei") = CStr(dr.Item("HIN_NM1")) + " " + CStr(dr.Item("KIKAKU"))
                    End If


                End If
                ' The row is added even when the rental step returned early, so every sales line
                ' has exactly one display row.
                PO_dt.Rows.Add(drNew)
                '--------------------------------------------------------------------------------------------------

                PO_gokei_zeioff += CDec(dr.Item("KIN"))
                ' drsKihon is reset to Nothing for each line. A base-fee match from an earlier
                ' rental line is therefore never added again for a later non-rental line. For
                ' example, lines of 10,000 and 5,000, with a 2,000 base fee on the first, add
                ' 15,000 and 2,000.
                If drsKihon IsNot Nothing AndAlso drsKihon.Length > 0 Then
                    PO_gokei_zeioff_Kihon += CDec(drsKihon(0).Item("KIN"))
                End If
            Next

            AddRow_UriageLine = 0

        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills the rental fields of one display row: base-fee price and amount, name and carry-over
    ''' quantities, the kind text, the period text and the day count text. It returns 0 when done or
    ''' after the early return, and -255 when the returned-slip lookup fails or an exception occurs.
    ''' </summary>
    Private Function ArrRow_MeisaiUriLease( _
                    ByRef PI_dr As DataRow, _
                    ByRef PI_drKihon As DataRow, _
                    ByRef PI_isRentSyukei As Boolean, _
                    ByRef PO_drNew As DataRow, _
                    ByRef PI_HinKasiInfo As MDL_FK26_SEIQ.typFk26HinKasiInfo _
                  ) As Integer

        Dim strErr As String = ""
        Dim ret As Integer

        ArrRow_MeisaiUriLease = -255

        Try
            Dim dblKihon_Tanka As Decimal = 0
            Dim dblKihon_UriKin As Decimal = 0
            Dim dblKihon_UriKin_Zei As Decimal = 0
            ' Base-fee price and amount are copied before the early return below, so they appear
            ' even on rows that get nothing else.
            If PI_drKihon IsNot Nothing Then
                dblKihon_Tanka = CDec(PI_drKihon.Item("TANKA"))
                dblKihon_UriKin = CDec(PI_drKihon.Item("KIN"))
                dblKihon_UriKin_Zei = CDec(PI_drKihon.Item("IKKATUZEI"))
                PO_drNew.Item("Tanka_Kihon") = dblKihon_Tanka
                PO_drNew.Item("UriKin_Kihon") = dblKihon_UriKin
            End If


            ' For DougetuIkkatuHenk = 1, the name, kind, period and day fields keep their
            ' defaults. ShowData then shows no name and no carry-over quantities for the row.
            If CInt(PI_dr.Item("DougetuIkkatuHenk")) = 1 Then
                Return 0
            End If

            ' Copies the summary name and quantities whenever the looked-up info has a name. The
            ' two branches below then set the name for their mode.
            If PI_HinKasiInfo.HinNm IsNot Nothing Then
                PO_drNew.Item("Hinmei") = PI_HinKasiInfo.HinNm
                PO_drNew.Item("zenZanSur") = PI_HinKasiInfo.zenZanSur
                PO_drNew.Item("kasiSur") = PI_HinKasiInfo.kasiSur
                PO_drNew.Item("henkSur") = PI_HinKasiInfo.henkSur
                PO_drNew.Item("konZanSur") = PI_HinKasiInfo.konZanSur
            End If

            ' In summary mode, values come from the info even when it has no entry, which is the
            ' case for lines after the first of their key.
            If PI_isRentSyukei Then
                '   ・品名(HIN_NM1)
                '   ・前月繰越数量(ahSq200T.zen_zan_sur)
                '   ・当月出荷数量(ahSq200T.kasi_sur)
                '   ・当月返却数量(ahSq200T.henk_sur)
                '   ・次月繰越数量(ahSq200T.kon_zan_sur)
                PO_drNew.Item("Hinmei") = PI_HinKasiInfo.HinNm
                PO_drNew.Item("zenZanSur") = PI_HinKasiInfo.zenZanSur
                PO_drNew.Item("kasiSur") = PI_HinKasiInfo.kasiSur
                PO_drNew.Item("henkSur") = PI_HinKasiInfo.henkSur
                PO_drNew.Item("konZanSur") = PI_HinKasiInfo.konZanSur

            Else
                ' Outside summary mode, the name is always HIN_NM1 and KIKAKU, replacing any name
                ' copied above.
                PO_drNew.Item("Hinmei") = CStr(PI_dr.Item("HIN_NM1")) & " " & CStr(PI_dr.Item("KIKAKU"))              '品名
            End If


            ' 種別(継続/返却/出荷/保証表示)
            If (CInt(PI_dr.Item("HIN_SYU_BNR")) = 101 Or CInt(PI_dr.Item("HIN_SYU_BNR")) = 102) And CStr(PI_dr.Item("HENK_YMD")).Trim() = "" Then
                ' レンタル品で返却日付が無い場合はさらに関連する返却伝票を検索する。
                Dim bRet As Boolean
                bRet = False
                ret = MDL_FK26_SEIQ.GetData_HenkyakuZumi(PI_dr, bRet, strErr)
                If ret < 0 Then
                    Exit Try
                End If
                ' The precedence is: a found return shows returned, otherwise a KEIZOKU_FL of
                ' Syukka shows shipped, and anything else shows continuing.
                If bRet = True Then
                    PO_drNew.Item("Keizoku_Henk") = "返却"                     '継続返却区分
                Else
                    If CInt(PI_dr.Item("KEIZOKU_FL")) = FKDef.genmKeizoku_Fl.Syukka Then
                        PO_drNew.Item("Keizoku_Henk") = "出荷"
                    Else
                        PO_drNew.Item("Keizoku_Henk") = "継続"
                    End If
                End If
            Else
                ' レンタル品以外は返却日付が入力されている場合にのみ返却と表示する
                If CStr(PI_dr.Item("HENK_YMD")).Trim() <> "" Then
                    PO_drNew.Item("Keizoku_Henk") = "返却"                     '継続返却区分
                Else
                    If CInt(PI_dr.Item("KEIZOKU_FL")) = FKDef.genmKeizoku_Fl.Syukka Then
                        PO_drNew.Item("Keizoku_Henk") = "出荷"
                    Else
                        PO_drNew.Item("Keizoku_Henk") = "継続"
                    End If
                End If
            End If


            '2012/11/15 保証表示の不具合修正 STR
            Dim bHosyoKikan As Boolean = False
            ' The in-guarantee text is used only when the guarantee flag is Syu, the guarantee
            ' days are non-zero, and both period dates are blank. In every other case, the period
            ' is shown as FROM～TO.
            Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                Case FKDef.genmHosyoSeqFl.Syu
                    If CDec(PI_dr.Item("HOSYO_TEKIYOU_NISSU")) <> 0 _
                      AndAlso Strings.Trim(PI_dr.Item("KIKAN_FROM").ToString()) = "" AndAlso Strings.Trim(PI_dr.Item("KIKAN_TO").ToString()) = "" Then
                        bHosyoKikan = True
                    End If
            End Select
            If bHosyoKikan Then
                PO_drNew.Item("Kikan") = "保証期間内"
            Else
                PO_drNew.Item("Kikan") = Com06.ToYMDFormat(PI_dr.Item("KIKAN_FROM").ToString(), Com06.FORMAT_DATE_TYPE.SLASH_MD) & "～" & Com06.ToYMDFormat(PI_dr.Item("KIKAN_TO").ToString(), Com06.FORMAT_DATE_TYPE.SLASH_MD)
            End If
            '2012/11/15 保証表示の不具合修正　END


            ' 日数
            Select Case CType(PI_dr.Item("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
                ' Bulk rental shows the raw day count, and only when it is non-zero.
                Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                    ' 一括品でレンタルの場合は日数
                    If CInt(PI_dr.Item("NISSU")) <> 0 Then
                        PO_drNew.Item("Nissu") = CInt(PI_dr.Item("NISSU"))
                    End If
                ' Per-day new rental is handled in two parts. The first covers exactly 1 month
                ' with non-zero guarantee days. Under Syu, 30 guarantee days show "保証 1月" and
                ' anything else shows "1ヶ月". Under Nyu, 30 shows "保証 1月" and anything else shows
                ' "保証 残". Any other flag leaves the text empty.
                Case FKDef.genmHinSyuBnr.Rent_TukigimeHiwariNew
                    ' 日割計算品でレンタルの場合は月数
                    If CDec(PI_dr.Item("TUKISU")) = 1 AndAlso CDec(PI_dr.Item("HOSYO_NISSU")) <> 0 Then
                        ' 1ヶ月保証で１ヶ月以内
                        Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                            Case FKDef.genmHosyoSeqFl.Syu
                                If CDec(PI_dr.Item("HOSYO_NISSU")) = 30 Then
                                    PO_drNew.Item("Nissu") = "保証 1月"
                                Else
                                    PO_drNew.Item("Nissu") = CStr(CInt(PI_dr.Item("TUKISU"))) & "ヶ月"
                                End If
                            Case FKDef.genmHosyoSeqFl.Nyu
                                If CDec(PI_dr.Item("HOSYO_NISSU")) = 30 Then
                                    PO_drNew.Item("Nissu") = "保証 1月"
                                Else
                                    PO_drNew.Item("Nissu") = "保証 残"
                                End If
                            Case Else
                                ' なにもしない
                        End Select
                    Else
                        ' The month count is converted with CInt before the "ヶ月" suffix is added.
                        ' CInt rounds halves to even, so 2.5 months shows as "2ヶ月".
                        If CDec(PI_dr.Item("TUKISU")) > 0 Then
                            PO_drNew.Item("Nissu") = CStr(CInt(PI_dr.Item("TUKISU"))) & "ヶ月"
                        Else
                            Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                                Case FKDef.genmHosyoSeqFl.Syu
                                    ' With no months, a Syu line with a delivery date whose days
                                    ' equal its guarantee days shows the count with a guarantee
                                    ' prefix, for example "保証 10". Nyu does the same using the
                                    ' return date.
                                    If CStr(PI_dr.Item("HAIT_YMD")).Trim() <> "" AndAlso CDec(PI_dr.Item("NISSU")) = CDec(PI_dr.Item("HOSYO_NISSU")) Then
                                        PO_drNew.Item("Nissu") = "保証 " & CStr(PI_dr.Item("NISSU"))
                                    Else
                                        PO_drNew.Item("Nissu") = CStr(PI_dr.Item("NISSU"))
                                    End If
                                Case FKDef.genmHosyoSeqFl.Nyu
                                    If CStr(PI_dr.Item("HENK_YMD")).Trim() <> "" AndAlso CDec(PI_dr.Item("NISSU")) = CDec(PI_dr.Item("HOSYO_NISSU")) Then
                                        PO_drNew.Item("Nissu") = "保証 " & CStr(PI_dr.Item("NISSU"))
                                    Else
                                        PO_drNew.Item("Nissu") = CStr(PI_dr.Item("NISSU"))
                                    End If
                                Case Else
                                    PO_drNew.Item("Nissu") = CInt(PI_dr.Item("NISSU"))
                            End Select
                        End If
                    End If
                ' Month-only rental leaves the day count empty.
                Case FKDef.genmHinSyuBnr.Rent_TukigimeOnly
                Case Else
                    ' Other categories use the same rules as the per-day new rental without
                    ' months. The difference is that the month count is printed as it stands
                    ' without CInt, so 2.5 shows as "2.5ヶ月".
                    If CDec(PI_dr.Item("TUKISU")) > 0 Then
                        PO_drNew.Item("Nissu") = CStr(PI_dr.Item("TUKISU")) & "ヶ月"
                    Else
                        Select Case CType(PI_dr.Item("HOSYO_SEIQ_FL"), FKDef.genmHosyoSeqFl)
                            Case FKDef.genmHosyoSeqFl.Syu
                                If CStr(PI_dr.Item("HAIT_YMD")).Trim() <> "" AndAlso CDec(PI_dr.Item("NISSU")) = CDec(PI_dr.Item("HOSYO_NISSU")) Then
                                    PO_drNew.Item("Nissu") = "保証 " & CStr(PI_dr.Item("NISSU"))
                                Else
                                    PO_drNew.Item("Nissu") = CStr(PI_dr.Item("NISSU"))
                                End If
                            Case FKDef.genmHosyoSeqFl.Nyu
                                If CStr(PI_dr.Item("HENK_YMD")).Trim() <> "" AndAlso CDec(PI_dr.Item("NISSU")) = CDec(PI_dr.Item("HOSYO_NISSU")) Then
                                    PO_drNew.Item("Nissu") = "保証 " & CStr(PI_dr.Item("NISSU"))
                                Else
                                    PO_drNew.Item("Nissu") = CStr(PI_dr.Item("NISSU"))
                                End If
                            Case Else
                                PO_drNew.Item("Nissu") = CInt(PI_dr.Item("NISSU"))
                        End Select
                    End If
            End Select

            Return 0

        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns a new row that is not yet added to the table. String columns are set to "" and Int32
    ''' or Decimal columns to 0, so the CStr and CDec reads in ShowData never meet DBNull. On an
    ''' exception the message is shown and Nothing is returned.
    ''' </summary>
    Private Function MakeNewHyojiRow(ByRef PO_dt As DataTable) As DataRow
        Dim strErr As String = ""
        Dim ret As DataRow = Nothing
        Dim i As Integer

        Try
            Dim drNew As DataRow = PO_dt.NewRow                 '表示用データテーブル用データロウ

            ' Columns of any other type keep their default value. Every column MakeUriDtMeisai
            ' defines is String, Int32 or Decimal.
            For i = 0 To PO_dt.Columns.Count - 1
                Select Case PO_dt.Columns(i).DataType.Name
                    Case "String"
                        drNew.Item(i) = ""
                    Case "Decimal", "Int32"
                        drNew.Item(i) = 0
                End Select
            Next

            ret = drNew

        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' スプレッドシートセルダブルクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        Dim strErr As String = ""
        Dim iRet As Integer
        Dim strCmdLine As String
        Dim strPG As String
        Dim strKinouId As String
        Dim strDenNo As String
        Dim lngHWnd As IntPtr
        Dim strName As String
        Dim iKengen As Integer
        Dim strPgId As String
        Dim strPgNm As String
        Dim intWaitCount As Integer
        Dim strPathWithFileName As String = ""


        Try

            ' The form stays disabled and shows a wait cursor until the Finally block. In VB,
            ' Finally also runs on every Exit Sub inside Try.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Sales lines carry "5". All other rows choose the receipt program, but heading, total
            ' and spacer rows have no DataNo text and stop at the blank check below.
            If Strings.Trim(Me.spd1_Sheet1.Cells(e.Row, enmCol.DenBnrCd).Text) = "5" Then
                strKinouId = "D11"
                strName = "売上"
                strPG = "FkHb_D11.exe"
            Else
                strKinouId = "D71"
                strName = "入金"
                strPG = "FkHb_D71.exe"
            End If

            ' The permission for this function ID and the current user is read first. A non-zero
            ' result ends without opening anything.
            iRet = FK01.FK01_GetKengen(strKinouId, FK01.gstrInpMan, iKengen, strErr)
            If iRet <> 0 Then
                Exit Sub
            End If

            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, strPG, strPathWithFileName)

            ' Either edit or view permission is enough to open the entry program.
            If Not (FK01.FK01_Kengen_CanEdit(iKengen) Or FK01.FK01_Kengen_CanSyokai(iKengen)) Then
                Exit Sub
            End If
            ' The hidden DataNo cell supplies the number passed to the entry program.
            strDenNo = Strings.Trim(Me.spd1_Sheet1.Cells(e.Row, enmCol.DataNo).Text)
            If strDenNo = "" Then
                Exit Sub
            End If

            ' The arguments are separated by spaces in this order: company, user, terminal,
            ' terminal name, "0", the immediate-edit mode text, then the number.
            strCmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & _
                         FK01.gstrTanmatuName & " " & _
                         "0" & " " & _
                         "即時修正" & " " & strDenNo

            '-----------------------------------------------------------------------
            ' プログラムの実行チェック
            '-----------------------------------------------------------------------
            iRet = FK01.FK01_FncCheckHyojiPG(strKinouId, lngHWnd, strErr)
            ' A negative result ends silently. If the entry screen is already shown, the user is
            ' asked to close it first.
            If iRet < 0 Then
                Exit Sub
            ElseIf iRet = FKDef.genmKidoSts.PG_Hyoji Then
                MessageBox.Show(strName & "入力画面は表示中です。先に" & strName & "入力画面を閉じてください", "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            strPgId = ""
            strPgNm = ""
            ' A positive result means another terminal already runs the program, and its name is
            ' put in the message. A negative result ends with whatever message the call returned.
            iRet = FK01.FK01_FncEntry_PGID(strKinouId, strPgId, strPgNm, strErr, False)
            If iRet <> 0 Then
                If iRet > 0 Then
                    strErr = "他の端末で 『" & strPgNm & "』 が起動されているため、" & vbCrLf & _
                             "この端末で 『" & strName & "入力』 を起動することはできません。"
                End If

                Exit Sub
            End If

            ' Process.Start returns Nothing when no new process was started.
            If System.Diagnostics.Process.Start(strPathWithFileName, strCmdLine) Is Nothing Then
                strErr = "プログラムの起動に失敗しました。" + vbCrLf + strErr
                Exit Sub
            End If

            ' Polls every 100 ms until the started program registers a window for this terminal.
            ' The wait exists to keep this form disabled until then.
            intWaitCount = 0
            Do
                '-----------------------------------------------------------------------
                ' 起動中かチェック
                '  他のユーザが起動している可能性もあるので無限大にしないといけない。
                '-----------------------------------------------------------------------
                System.Threading.Thread.Sleep(100)                                                          ' 0.1秒ｳｪｲﾄ

                '-----------------------------------------------------------------------
                ' 起動中でない場合
                '  起動待ちをしてから取り直した場合は終了している
                '  待ちなしでいきなりの場合も終了している
                '-----------------------------------------------------------------------
                iRet = Me.ReadPgHandle(strKinouId, strErr)
                ' Result 0 means the handle row exists, so the wait ends.
                If iRet = 0 Then
                    Exit Do
                ElseIf iRet = 15 Then
                    intWaitCount += 1
                    If intWaitCount <= 50 Then                                                              ' 5秒
                        Continue Do
                    End If
                    Exit Do
                Else
                    ' ReadPgHandle has already shown its own message, so strErr is cleared to
                    ' avoid a second one.
                    strErr = ""
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Re-enables the form whichever way the handler ended, including every early Exit Sub.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks for a non-zero window handle in C14_ACTIVE_PG for the given program ID, this terminal
    ''' and this company. It returns 0 when a row exists, 15 when the query reports no data, and
    ''' -255 for a blank ID, a failed query or an exception. Its own Finally block shows any error
    ''' message.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim objDs As DataSet = Nothing
        Dim objERR As Com01Def.Com01Err                                         ' エラー定数
        Dim strSQL As String

        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 起動PGテーブルの読込
            '-----------------------------------------------------------------------
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            ' A blank ID is rejected before any query runs. The result stays -255.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            ' Single quotes in each value are doubled before being placed in the SQL string
            ' literals.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & PI_PgId.Replace("'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & FK01.gstrTanmatu.Replace("'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & FK01.gstrKaiCd.Replace("'", "''") & "' "

            objDs = New DataSet
            ' A negative status is a read failure. Com01Err.Inv is treated as no matching row. Any
            ' other status counts as found.
            objERR = FK01.gcnnMain.ExecuteAdapter(strSQL, objDs, "")
            If objERR < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf objERR = Com01Def.Com01Err.Inv Then                                  ' データ無し
                ReadPgHandle = 15
                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + vbCrLf + _
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "請求一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

End Class

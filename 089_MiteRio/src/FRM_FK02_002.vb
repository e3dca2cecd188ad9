' Shows one master table in a Spread grid as a modal lookup dialog and copies the row the user
' picks into shared FK02 structures. The shared value genmFK02_Mode decides the title, the search
' routine, the column layout and which fields OK copies out. The constructor prepares the grid and
' title, and Load clears m_ds, runs the matching Search routine and then sizes columns and rows.
' Each Search routine appends an ORDER BY to gstrFK02_Sql, fills m_ds through
' gcnnMain.ExecuteAdapter, binds m_ds.Tables(0) to the grid and, when gstrFK02_initCd is set,
' makes the matching row active. OK, Enter or a double-click copies the active row, or in Tanpin
' mode every selected row, sets FK02.gblnFK02_Select and closes. Grid row indexes are used
' directly as indexes into m_ds.Tables(0), so anything that reorders grid rows apart from the
' table would make OK copy the wrong record.
Imports System.Text
Imports CASTCommon
Imports CAstUtil
Imports CAstFormats
Imports CAstSpread
Imports FarPoint.Win.Spread
Imports FarPoint.Win

''' <summary>
''' genmFK02_Mode is read in the constructor, so it must be assigned before the form is created;
''' gstrFK02_Sql and gstrFK02_initCd are read when Load runs, so they must be set before the form is
''' shown.
''' </summary>
Public Class FRM_FK02_002

    '********************************************************************************
    '*	クラス名　　 : FRM_FK02_002
    '*	処理概要　   : 選択画面
    '********************************************************************************
    '履歴
    'VS080 2013/05/17 1441810 選択画面での列のサイズの変更
    'VS080 2013/06/17 1451368(AP)゛でEXCELに出力できる機能について
    'VS100 2019/05/27 危険コード対応
    'VS110 2020/05/18 D#N083(共通)セルの色について

#Region "定数定義"
    ''' <summary>
    ''' Caption for messages raised while the form is being built (constructor and SetSpdDefine);
    ''' messages from Load, the searches and OK use C_MODULE_NAME instead.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "マスタデータ参照"
    Private Const C_MODULE_NAME As String = "FRM_FK02_002"               'VS080 Add

    ''' <summary>
    ''' Column widths in the grid's own width units, applied by Load after the search has bound its
    ''' columns.
    ''' </summary>
    Private Const C_CD_WIDTH As Integer = 50                             'VS080 Add コードカラムの幅
    ''' <summary>
    ''' In the three product classification modes Load adds another 123 to this, so the name column
    ''' there is 246 wide.
    ''' </summary>
    Private Const C_NM_WIDTH As Integer = 123                            'VS080 Add 名称カラムの幅
    ''' <summary>
    ''' Tanpin mode only: width of its first column, whose heading comes from gstrKIKAKU_TITLE.
    ''' </summary>
    Private Const C_WIDTH_TANPIN_1 As Integer = 120                      'VS080 Add 単品カラムの幅1
    ''' <summary>
    ''' Tanpin mode only: width of its second column, the current warehouse short name.
    ''' </summary>
    Private Const C_WIDTH_TANPIN_2 As Integer = 100                      'VS080 Add 単品カラムの幅2
    ''' <summary>
    ''' The same name is used to register the style in SetSpdDefine and to apply it to every cell in
    ''' Load, so both steps depend on this one constant.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_WORDWRAP As String = "styWordWrap"   'VS080 Add テキスト水平左寄せ（ワードラップ：あり）
#End Region

#Region "スプレッドシート用列挙定義"
    '担当者
    Private Enum enmTanto
        ''' <summary>
        ''' Members take the default values 0, 1, 2, 3, so each one is the grid column index it is
        ''' bound to, and ColEnd (4) is the column count SearchTanto gives the sheet.
        ''' </summary>
        Cd                                                              'Cd 列番号：担当者コード
        Rm                                                              'Rm 列番号：担当者名略名
        JigyouRm                                                        'JigyouRm 列番号：事業所名略名
        BukaRm                                                          'BukaRm 列番号：部課名略名
        ColEnd                                                          'ColEnd 列数
    End Enum

    '部課
    Private Enum enmBuka
        ''' <summary>
        ''' Cd is column 0 and Rm column 1; ColEnd is 2, the column count SearchBuka sets.
        ''' </summary>
        Cd                                                              'Cd 列番号：部課コード
        Rm                                                              'Rm 列番号：部課名略名
        ColEnd                                                          'ColEnd 列数
    End Enum

    '事業所
    Private Enum enmJigyou
        ''' <summary>
        ''' Cd is column 0 and Rm column 1; ColEnd is 2, the column count SearchJigyou sets.
        ''' </summary>
        Cd                                                              'Cd 列番号：事業所コード
        Rm                                                              'Rm 列番号：事業所名略名
        ColEnd                                                          'ColEnd 列数
    End Enum

    '倉庫
    Private Enum enmSouko
        ''' <summary>
        ''' Cd is column 0 and Rm column 1; ColEnd is 2, the column count SearchSouko sets.
        ''' </summary>
        Cd                                                              'Cd 列番号：倉庫コード
        Rm                                                              'Rm 列番号：倉庫名略名
        ColEnd                                                          'ColEnd 列数
    End Enum

    '分類
    Private Enum enmBnr
        ''' <summary>
        ''' Shared by every classification-style mode (TokskBnr, SirskBnr, HinBnr1 to 3, Kaisyu,
        ''' MitTekiyo, SeibiBnr), because each of their queries is read through the columns BNR_CD
        ''' and BNR_NM; Cd is 0, Nm is 1 and ColEnd is 2.
        ''' </summary>
        Cd                                                              'Cd 列番号：分類コード
        Nm                                                              'Nm 列番号：分類名
        ColEnd                                                          'ColEnd 列数
    End Enum
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' Holds the query result; its first table is both the grid's data source and the table
    ''' btnOk_Click reads from, it is cleared in Load and disposed in FormClosing.
    ''' </summary>
    Private m_ds As New DataSet                                         '参照データセット                    
#End Region

    '********************************************************************************
    '*	機能	 : コンストラクタ
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim intRet As Integer
        Dim strErr As String = ""
        Dim strStackTrace As String = ""
        Try
            ' InitializeComponent() 呼び出しの後で初期化を追加します。
            ' Spread セルの初期化
            intRet = SetSpdDefine()
            ' SetSpdDefine returns 0 only when it reached its end; otherwise it has already shown
            ' its own message, so the constructor stops here and the title, position and focus
            ' below are left unset.
            If intRet <> 0 Then
                Exit Sub
            End If
            '参照画面タイトル設定
            Select Case genmFK02_Mode
                ' The title follows genmFK02_Mode; HinBnr1 uses gstrHIN_BNR1 alone while HinBnr2
                ' and HinBnr3 append a space and genmFK02_002_TitleAdd, and a mode not listed
                ' keeps the title set in the designer.
                Case FK02.FK02Mode.Tanto
                    Me.Text = "担当者参照"
                Case FK02.FK02Mode.Buka
                    Me.Text = "部課参照"
                Case FK02.FK02Mode.Jigyou
                    Me.Text = "事業所参照"
                Case FK02.FK02Mode.Souko
                    Me.Text = "倉庫参照"
                Case FK02.FK02Mode.TokskBnr
                    Me.Text = "得意先分類参照"
                Case FK02.FK02Mode.SirskBnr
                    Me.Text = "仕入先分類参照"
                Case FK02.FK02Mode.HinBnr1
                    Me.Text = gstrHIN_BNR1
                Case FK02.FK02Mode.HinBnr2
                    Me.Text = gstrHIN_BNR2 & " " & genmFK02_002_TitleAdd
                Case FK02.FK02Mode.HinBnr3
                    Me.Text = gstrHIN_BNR3 & " " & genmFK02_002_TitleAdd
                Case FK02.FK02Mode.Kaisyu
                    Me.Text = "回収方法参照"
                Case FK02.FK02Mode.MitTekiyo
                    Me.Text = "見積摘要参照"
                Case FK02.FK02Mode.SeibiBnr
                    Me.Text = "整備分類参照"
                Case FK02.FK02Mode.Tanpin
                    Me.Text = "単品参照"
            End Select

            '位置
            Com09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)

            ' Puts the keyboard in the grid from the start; Load may later move focus to Cancel
            ' when the search returns no rows.
            ActiveControl = spdMain
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this line, so the message ends
            ' with this form's type and the name of the constructor.
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Exceptions are caught here rather than thrown out of New, so the error is shown to
            ' the user and the form's DialogResult is set to Abort.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : フォームをロードする
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub FRM_FK02_002_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs the search for the current mode and then lays out the grid; the form is disabled
        ' with a wait cursor while the query runs and is restored in Finally even after an error.
        Dim strErr As String = ""                                       'エラーメッセージ  
        Dim i As Integer                                                'カウンタ
        Try
            '初期処理
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Emptying the data set first means the table the search creates is the one at index
            ' 0, which both the grid binding and btnOk_Click rely on.
            m_ds.Tables.Clear()
            spdMain.ActiveSheet.RowCount = 0
            '検索処理
            Select Case genmFK02_Mode
                Case FK02.FK02Mode.Tanto
                    SearchTanto()
                Case FK02.FK02Mode.Buka
                    SearchBuka()
                Case FK02.FK02Mode.Jigyou
                    SearchJigyou()
                Case FK02.FK02Mode.Souko
                    SearchSouko()
                Case FK02.FK02Mode.TokskBnr
                    SearchTokskBnr()
                Case FK02.FK02Mode.SirskBnr
                    SearchSirskBnr()
                ' The three product classification levels share one search; their differences are
                ' in gstrFK02_Sql and in which parent codes btnOk_Click copies out.
                Case FK02.FK02Mode.HinBnr1, FK02.FK02Mode.HinBnr2, FK02.FK02Mode.HinBnr3        'VS080 Edit 商品分類１、商品分類２、商品分類３
                    SearchHinBnr()
                Case FK02.FK02Mode.Kaisyu
                    SearchKaisyu()
                Case FK02.FK02Mode.MitTekiyo
                    SearchMitTekiyo()
                Case FK02.FK02Mode.SeibiBnr
                    SearchSeibiBnr()
                Case FK02.FK02Mode.Tanpin
                    SearchTanpin()
                ' An unlisted mode runs no query, so the grid stays empty and the no-row branch
                ' below disables OK.
                Case Else
                    '処理なし
            End Select

            ' Layout is done after the search because binding decides which columns exist; the
            ' widths and labels set here overwrite any from the binding.
            With spdMain.ActiveSheet
                Select Case genmFK02_Mode
                    Case FK02.FK02Mode.HinBnr1, FK02.FK02Mode.HinBnr2, FK02.FK02Mode.HinBnr3        'VS080 Edit 商品分類１、商品分類２、商品分類３
                        ' Classification product modes: code column plus a name column of 123 +
                        ' 123 = 246, wider than other modes.
                        .Columns(enmBnr.Cd).Label = "ｺｰﾄﾞ"
                        .Columns(enmBnr.Cd).Width = C_CD_WIDTH
                        .Columns(enmBnr.Nm).Label = "名称"
                        .Columns(enmBnr.Nm).Width = C_NM_WIDTH + 123
                    ' Tanpin columns are set by index because SearchTanpin binds KANRI_NO to
                    ' column 0 and SOUKO_RM_NOW to column 1.
                    Case FK02.FK02Mode.Tanpin                                                       'VS080 Edit 単品
                        .Columns(0).Label = gstrKIKAKU_TITLE                                        'VS080 Edit 規格
                        .Columns(0).Width = C_WIDTH_TANPIN_1                                        'VS080 Edit 120
                        .Columns(1).Label = "現在倉庫略名"                                          'VS080 Edit 現在倉庫略名
                        .Columns(1).Width = C_WIDTH_TANPIN_2                                        'VS080 Edit 100
                    ' All other modes, including Tanto, get code and name headings on the first
                    ' two columns; Tanto keeps the headings and widths of 70 that SearchTanto gave
                    ' its third and fourth columns.
                    Case Else

                        .Columns(0).Label = "ｺｰﾄﾞ"                                                  'VS080 Add
                        .Columns(0).Width = C_CD_WIDTH                                              'VS080 Add
                        .Columns(1).Label = "名称"                                                  'VS080 Add
                        .Columns(1).Width = C_NM_WIDTH                                              'VS080 Add
                End Select

                ' With no rows the range end would be -1, so styling is skipped for an empty
                ' result.
                If .RowCount > 0 Then                                                               'ADD
                    ' The named style makes every cell left-aligned, vertically centred, locked,
                    ' word-wrapped text, as built in AddNamedStyle_TextWordWrap.
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT_WORDWRAP                           'VS080 Add テキスト水平左寄せ（ワードラップ：あり）
                End If
                ' Each row is grown to fit its wrapped text but never made shorter than 19; for
                ' example a row whose preferred height is 15 is set to 19, while a name wrapping
                ' to three lines keeps its larger preferred height.
                For i = 0 To .RowCount - 1                                                          'VS080 Add 行の高さを調整する
                    .Rows(i).Height = .Rows(i).GetPreferredHeight                                   'VS080 Add
                    If .Rows(i).Height < 19 Then                                                    'VS080 Add スプレッドの行の高さの初期値は１９
                        .Rows(i).Height = 19                                                        'VS080 Add
                    End If
                Next
            End With
            ' With no rows OK is disabled and focus goes to Cancel, so the only exits are Cancel,
            ' Esc or Enter, which KeyDown also routes to Cancel for an empty grid.
            If spdMain.ActiveSheet.Rows.Count > 0 Then
                ActiveControl = spdMain
            Else
                btnOK.Enabled = False
                ActiveControl = btnCancel

            End If


        Catch ex As Exception
            ' Only errors from the layout step or from a search that throws before its own Catch
            ' arrive here; the message names this Load handler.
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Re-enabling in Finally keeps the form usable even when a search or the layout threw.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : フォームがクローズ処理
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub FRM_FK02_002_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' btnOk_Click copies its data before calling Close, so the data set is disposed only after
        ' the results have been read; any error while disposing is ignored so closing is never
        ' blocked.
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : Spreadの定義
    '*	返り値	 : 0 = 正常, 0以外 = 異常
    '*	機能説明 : ・Spreadに関する、フォーム上の設定（デフォルト値の設定系)
    '*	備考	 : 
    '********************************************************************************
    Private Function SetSpdDefine() As Integer
        ' Returns 0 on success; the preset -255 is what the caller sees when the function leaves
        ' early or an exception is caught.
        Dim intRtn As Integer
        Dim strErr As String = ""
        SetSpdDefine = -255
        Try
            '============================================================
            '   スプレッド編集の初期設定
            '============================================================
            spdMain.TabStripPolicy = TabStripPolicy.Always                      'VS080 Add 複数シート用のタブを表示する
            SetFocusIndicator(spdMain)                                          'VS080 Edit フォーカス時の強調色設定(白黒対応)
            ChangeInputmap(spdMain)                                             'VS080 Add エンターキーでカーソル移動する
            ' Selections cover whole rows, so a click highlights the record rather than one cell.
            spdMain.SelectionBlockOptions = SelectionBlockOptions.Rows              'VS080 Add アクティブセルのボーダーを無くす

            ' R1C1 reference style keeps cell text from being adjusted as A1-style formulas.
            spdMain.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1      'VS080 Add RCモードへ変換(数式自動変更防御)

            ' Only Tanpin switches to ExtendedSelect, letting the user select several ranges that
            ' btnOk_Click walks through GetSelections; every other mode returns just the active
            ' row.
            If genmFK02_Mode = FK02.FK02Mode.Tanpin Then
                'VS110 AddS
                Me.spdMain_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
                'VS110 AddE
            End If

            ' The style has to be registered here, before Load applies it by name; on failure
            ' strErr already holds the helper's message, Exit Function leaves -255 and Finally
            ' shows that message.
            intRtn = AddNamedStyle_TextWordWrap(C_STYLENAME_TEXT_WORDWRAP, strErr)              'VS080 Add テキスト水平左寄せ（ワードラップ：あり）
            If intRtn <> 0 Then Exit Function

            ' Starts the sheet empty; the rows come later from binding in the search routines.
            spdMain.ActiveSheet.RowCount = 0                                                    '初期状態の行数
            Return 0
        Catch ex As Exception
            ' Any exception leaves the result at -255, which makes the constructor skip the rest
            ' of its setup.
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '********************************************************************************
    '*	機能	 : FK02_002_OKボタン押下処理
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Copies the chosen record into the FK02 structure for the current mode, marks the
        ' selection as made and closes; on any error the message is shown and the form stays open
        ' with the flag untouched.
        Dim strErr As String = ""                                       'エラーメッセージ
        Dim rowSelected As DataRow                                      'データ抽出用
        Dim CellRangeArray() As FarPoint.Win.Spread.Model.CellRange     'VS080 Add 選択されたエリアを格納する
        Dim i As Integer                                                'カウンタ
        Dim ii As Integer                                               'カウンタ
        Dim iRow As Integer                                             'カウンタ

        Try
            ' The grid's active row index is used directly as the table row index; with no active
            ' row (-1) this raises, the Catch shows the message and nothing is copied, and in
            ' Tanpin mode this row is read too, though that branch uses only the selections.
            rowSelected = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)
            Select Case genmFK02_Mode
                Case FK02.FK02Mode.Tanto                                                            '担当者
                    ' Text fields are passed through Trim so surrounding spaces from the database
                    ' do not reach the caller; every column named in these cases must exist in the
                    ' query result or the lookup throws.
                    FK02.gusrFK02_Tanto.TAN_CD = Trim(rowSelected("TAN_CD"))                        '担当者コード
                    FK02.gusrFK02_Tanto.TAN_NM = Trim(rowSelected("TAN_NM"))                        '担当者名
                    FK02.gusrFK02_Tanto.TAN_RM = Trim(rowSelected("TAN_RM"))                        '担当者名略名
                    FK02.gusrFK02_Tanto.BUKA_CD = Trim(rowSelected("BUKA_CD"))                      '部課コード
                    FK02.gusrFK02_Tanto.BUKA_RM = Trim(rowSelected("BUKA_RM"))                      '部課名略名
                    FK02.gusrFK02_Tanto.JIGYOU_CD = Trim(rowSelected("JIGYOU_CD"))                  '事業所コード
                    FK02.gusrFK02_Tanto.JIGYOU_NM = Trim(rowSelected("JIGYOU_NM"))                  '事業所名
                    FK02.gusrFK02_Tanto.JIGYOU_RM = Trim(rowSelected("JIGYOU_RM"))                  '事業所名略名
                    FK02.gusrFK02_Tanto.SOUKO_CD = Trim(rowSelected("SOUKO_CD"))
                    FK02.gusrFK02_Tanto.SOUKO_RM = Trim(rowSelected("SOUKO_RM"))
                    FK02.gusrFK02_Tanto.PASS = Trim(rowSelected("PASS"))
                    ' The usage flag is copied without Trim, keeping the value as the data row
                    ' holds it.
                    FK02.gusrFK02_Tanto.SIYO_KBN = rowSelected("SIYO_KBN")                          '---- 担当者コード マスタ使用区分追加 2010/10/15 
                Case FK02.FK02Mode.Buka                                                             '部課
                    FK02.gusrFK02_Buka.BUKA_CD = Trim(rowSelected("BUKA_CD"))                       '部課コード
                    FK02.gusrFK02_Buka.BUKA_NM = Trim(rowSelected("BUKA_NM"))                       '部課名
                    FK02.gusrFK02_Buka.BUKA_RM = Trim(rowSelected("BUKA_RM"))                       '部課名略名
                    FK02.gusrFK02_Buka.JIGYOU_CD = Trim(rowSelected("JIGYOU_CD"))                   '事業所コード
                Case FK02.FK02Mode.Jigyou                                                           '事業所
                    FK02.gusrFK02_Jigyou.JIGYOU_CD = Trim(rowSelected("JIGYOU_CD"))                 '事業所コード
                    FK02.gusrFK02_Jigyou.JIGYOU_NM = Trim(rowSelected("JIGYOU_NM"))                 '事業所名
                    FK02.gusrFK02_Jigyou.JIGYOU_RM = Trim(rowSelected("JIGYOU_RM"))                 '事業所名略名
                    FK02.gusrFK02_Jigyou.SOUKO_CD = Trim(rowSelected("SOUKO_CD"))                   '倉庫コード
                    FK02.gusrFK02_Jigyou.PRINT_MOJI1 = Trim(rowSelected("PRINT_MOJI1"))             'PRINT_MOJI1
                    FK02.gusrFK02_Jigyou.PRINT_MOJI2 = Trim(rowSelected("PRINT_MOJI2"))             'PRINT_MOJI2
                    FK02.gusrFK02_Jigyou.PRINT_MOJI3 = Trim(rowSelected("PRINT_MOJI3"))             'PRINT_MOJI3
                Case FK02.FK02Mode.Souko                                                            '倉庫
                    FK02.gusrFK02_Souko.SOUKO_CD = Trim(rowSelected("SOUKO_CD"))                    '倉庫コード
                    FK02.gusrFK02_Souko.SOUKO_NM = Trim(rowSelected("SOUKO_NM"))                    '倉庫名
                    FK02.gusrFK02_Souko.SOUKO_RM = Trim(rowSelected("SOUKO_RM"))                    '倉庫名略名
                    ' Warehouse category and usage flags are likewise copied untrimmed.
                    FK02.gusrFK02_Souko.SOUKO_KBN = rowSelected("SOUKO_KBN")                        '倉庫区分     '---- 倉庫マスタ拡張 2011/01/05.
                    FK02.gusrFK02_Souko.SIYO_KBN = rowSelected("SIYO_KBN")                        '使用区分     '---- 倉庫マスタ拡張 2011/01/05.
                Case FK02.FK02Mode.TokskBnr                                                         '得意先
                    FK02.gusrFK02_TokskBnr.BNR_CD = Trim(rowSelected("BNR_CD"))                     '分類コード
                    FK02.gusrFK02_TokskBnr.BNR_NM = Trim(rowSelected("BNR_NM"))                     '分類名
                Case FK02.FK02Mode.SirskBnr                                                         '仕入先
                    FK02.gusrFK02_SirskBnr.BNR_CD = Trim(rowSelected("BNR_CD"))                     '分類コード
                    FK02.gusrFK02_SirskBnr.BNR_NM = Trim(rowSelected("BNR_NM"))                     '分類名
                ' At level 1 the selected code is both BNR_CD and HIN_BNR_CD1.
                Case FK02.FK02Mode.HinBnr1                                                          '商品
                    FK02.gusrFK02_HinBnr.BNR_CD = Trim(rowSelected("BNR_CD"))                       '分類コード
                    FK02.gusrFK02_HinBnr.BNR_NM = Trim(rowSelected("BNR_NM"))                       '分類名
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD1 = Trim(rowSelected("BNR_CD"))
                ' At level 2 the parent code comes from the row's HIN_BNR_CD1 column and the
                ' selected code becomes HIN_BNR_CD2, so the level-2 query must return HIN_BNR_CD1.
                Case FK02.FK02Mode.HinBnr2                                                          '商品２
                    FK02.gusrFK02_HinBnr.BNR_CD = Trim(rowSelected("BNR_CD"))                       '分類コード
                    FK02.gusrFK02_HinBnr.BNR_NM = Trim(rowSelected("BNR_NM"))                       '分類名
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD1 = Trim(rowSelected("HIN_BNR_CD1"))
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD2 = Trim(rowSelected("BNR_CD"))
                ' At level 3 both parent codes come from the row and the selected code becomes
                ' HIN_BNR_CD3, so the level-3 query must return HIN_BNR_CD1 and HIN_BNR_CD2.
                Case FK02.FK02Mode.HinBnr3                                                          '商品３
                    FK02.gusrFK02_HinBnr.BNR_CD = Trim(rowSelected("BNR_CD"))                       '分類コード
                    FK02.gusrFK02_HinBnr.BNR_NM = Trim(rowSelected("BNR_NM"))                       '分類名
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD1 = Trim(rowSelected("HIN_BNR_CD1"))
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD2 = Trim(rowSelected("HIN_BNR_CD2"))
                    FK02.gusrFK02_HinBnr.HIN_BNR_CD3 = Trim(rowSelected("BNR_CD"))
                Case FK02.FK02Mode.Kaisyu                                                           '回収方法
                    FK02.gusrFK02_Kaisyu.BNR_CD = Trim(rowSelected("BNR_CD"))                       '分類コード
                    FK02.gusrFK02_Kaisyu.BNR_NM = Trim(rowSelected("BNR_NM"))                       '分類名
                Case FK02.FK02Mode.MitTekiyo                                                        '見積摘要
                    FK02.gusrFK02_MitTekiyo.BNR_CD = Trim(rowSelected("BNR_CD"))                    '分類コード
                    FK02.gusrFK02_MitTekiyo.BNR_NM = Trim(rowSelected("BNR_NM"))                    '分類名
                Case FK02.FK02Mode.SeibiBnr                                                         '整備分類
                    FK02.gusrFK02_SeibiBnr.BNR_CD = Trim(rowSelected("BNR_CD"))                     '分類コード
                    FK02.gusrFK02_SeibiBnr.BNR_NM = Trim(rowSelected("BNR_NM"))                     '分類名
                Case FK02.FK02Mode.Tanpin                                                           '単品
                    'VS080 Add VS080はマルチ選択処理
                    CellRangeArray = spdMain_Sheet1.GetSelections()
                    If CellRangeArray.Length <> 0 Then
                        ' Ranges are read in the order GetSelections returns them, and rows
                        ' covered by two ranges are added once for each range because nothing
                        ' checks for repeats.
                        For i = 0 To CellRangeArray.Length - 1
                            For ii = 0 To CellRangeArray(i).RowCount - 1

                                ' A range's rows run from its start row for RowCount rows; for
                                ' example Row = 3 and RowCount = 2 gives table rows 3 and 4.
                                iRow = CellRangeArray(i).Row + ii
                                ' A new record is created on each pass so every list entry is
                                ' separate; it is initialised, then filled by SetTanpinRec from
                                ' the table row at iRow.
                                Dim Tanpin As New gtypTanpin_Rec                        'VS080 Add 単品情報
                                Tanpin.Initialize()
                                SetTanpinRec(m_ds.Tables(0).Rows(iRow), Tanpin)
                                ' The list is not cleared here, so entries are appended to
                                ' whatever FK02.gusrFK02Multi_Tanpin already holds.
                                FK02.gusrFK02Multi_Tanpin.Add(Tanpin)
                            Next

                        Next
                    End If
            End Select
            '正常終了
            FK02.gblnFK02_Select = True
            ' The selection flag is set before closing so the code that opened the form can read
            ' it once the dialog ends; FormClosing then disposes m_ds after the copy is complete.
            Me.Close()
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : FK02_002_キャンセルボタン押下処理
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing any FK02 result or setting FK02.gblnFK02_Select, which is how a
        ' cancel is told apart from a selection.
        Me.Close()
    End Sub

    '********************************************************************************
    '*	機能	 : キーダウン処理
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub FRM_FK02_002_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Gives the keyboard the same meaning as the buttons; e.Handled stops the key being
        ' processed any further.
        Select Case e.KeyCode
            Case Keys.Escape
                'ESCキー押下でクローズ
                btnCancel_Click(Nothing, Nothing)
                e.Handled = True                                        'KEYDOWNイベントを殺す
            ' Enter is handled here because, as the original comment notes, no separate event is
            ' raised for it.
            Case Keys.Enter                                             'VS080 Edit
                'Enterキー押下で次コントロールに移動するが，Enter時のイベントは発生しないため，ここで判断する．
                Select Case Me.ActiveControl.Name
                    Case "spdMain"
                        ' With rows and an active row, Enter acts as OK; an empty grid or no
                        ' active row makes Enter cancel.
                        If spdMain.ActiveSheet.RowCount > 0 And spdMain.ActiveSheet.ActiveRowIndex >= 0 Then
                            btnOk_Click(Nothing, Nothing)
                            e.Handled = True
                        Else
                            btnCancel_Click(Nothing, Nothing)
                            e.Handled = True
                        End If

                    Case Else
                        ' Other controls move focus forward in tab order, skipping controls that
                        ' are not tab stops, entering nested containers and wrapping from the last
                        ' control to the first.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        e.Handled = True
                End Select
            Case Else
                '処理なし
        End Select
    End Sub

    '********************************************************************************
    '*	機能	 : 担当者を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchTanto()
        ' Loads the staff list, binds four columns and moves to the initial code; the other Search
        ' routines follow the same steps with different columns and sort keys.
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' The ORDER BY is appended to gstrFK02_Sql, so that text must be a complete SELECT
            ' with no ORDER BY of its own and must alias the staff table as TN.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY TN.TAN_CD ",
                m_ds,
                ""
            )

            ' Both Ok and Inv count as success; any other result sets the message, leaves the grid
            ' unbound with no rows and lets Finally show the text.
            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "担当者マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                ' Binding the table makes its row order the grid's row order, which is what lets
                ' btnOk_Click use grid row indexes on m_ds.Tables(0).
                .DataSource = m_ds.Tables(0)
                ' Columns are bound by result column name, so the query must return TAN_CD,
                ' TAN_RM, JIGYOU_RM and BUKA_RM; btnOk_Click also reads TAN_NM, BUKA_CD,
                ' JIGYOU_CD, JIGYOU_NM, SOUKO_CD, SOUKO_RM, PASS and SIYO_KBN.
                .BindDataColumn(enmTanto.Cd, "TAN_CD")                  '担当者コード
                .BindDataColumn(enmTanto.Rm, "TAN_RM")                  '担当者名略名
                .BindDataColumn(enmTanto.JigyouRm, "JIGYOU_RM")         '事業所名略名
                .BindDataColumn(enmTanto.BukaRm, "BUKA_RM")             '部課名略名

                ' Setting the count to ColEnd (4) drops any further columns the binding would
                ' otherwise show.
                .ColumnCount = enmTanto.ColEnd

                .Columns(0, enmTanto.ColEnd - 1).Visible = True         '検索結果の列のみ表示
                If .ColumnCount > enmTanto.ColEnd Then                  '列が多い場合は表示しない
                    .Columns(enmTanto.ColEnd, .ColumnCount - 1).Visible = False
                End If

                ' The office and department columns are given short headings and a width of 70;
                ' Load later sets only the first two columns.
                .Columns(enmTanto.JigyouRm).Label = "事業所"            'VS080 Edit 事業所４文字化
                .Columns(enmTanto.JigyouRm).Width = 70                  'VS080 Add 横幅を変更する
                .Columns(enmTanto.BukaRm).Label = "部課"                'VS080 Edit 部課４文字化
                .Columns(enmTanto.BukaRm).Width = 70                    'VS080 Add 横幅を変更する

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    ' The first row whose trimmed code text equals the trimmed initial code
                    ' becomes active and is scrolled to the top-left; with no match the active row
                    ' is left where the grid put it.
                    For i = 0 To .RowCount - 1
                        If Trim(.Cells(i, enmTanto.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 部課を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchBuka()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Same steps as SearchTanto, sorted by BUKA_CD; besides BUKA_CD and BUKA_RM for the
            ' grid, btnOk_Click needs BUKA_NM and JIGYOU_CD in the result.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY BUKA_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "部課マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBuka.Cd, "BUKA_CD")                  '部課コード
                .BindDataColumn(enmBuka.Rm, "BUKA_RM")                  '部課名略名

                ' Setting the count to ColEnd (2) leaves only the code and short name columns.
                .ColumnCount = enmBuka.ColEnd

                .Columns(0, enmBuka.ColEnd - 1).Visible = True          '検索結果の列のみ表示
                If .ColumnCount > enmBuka.ColEnd Then                   '列が多い場合は表示しない
                    .Columns(enmBuka.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' Codes are compared as trimmed text, so padding on either side does not
                        ' stop a match; with duplicate codes the first in sort order wins.
                        If Trim(.Cells(i, enmBuka.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 事業所を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchJigyou()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Same steps, sorted by JIGYOU_CD; btnOk_Click also needs JIGYOU_NM, SOUKO_CD and
            ' PRINT_MOJI1 to PRINT_MOJI3 in the result.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY JIGYOU_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "事業所マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmJigyou.Cd, "JIGYOU_CD")              '事業所コード
                .BindDataColumn(enmJigyou.Rm, "JIGYOU_RM")              '事業所名略名

                ' Only the code and short name columns stay.
                .ColumnCount = enmJigyou.ColEnd

                .Columns(0, enmJigyou.ColEnd - 1).Visible = True        '検索結果の列のみ表示
                If .ColumnCount > enmJigyou.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmJigyou.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' Matching on the bound code column selects the office passed in through
                        ' gstrFK02_initCd.
                        If Trim(.Cells(i, enmJigyou.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 倉庫を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchSouko()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Same steps, sorted by SO.SOUKO_CD, so the warehouse table must carry the alias SO;
            ' btnOk_Click also needs SOUKO_NM, SOUKO_KBN and SIYO_KBN.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY SO.SOUKO_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "倉庫マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmSouko.Cd, "SOUKO_CD")                '倉庫コード
                .BindDataColumn(enmSouko.Rm, "SOUKO_RM")                '倉庫名略名

                ' Only the code and short name columns stay.
                .ColumnCount = enmSouko.ColEnd

                .Columns(0, enmSouko.ColEnd - 1).Visible = True         '検索結果の列のみ表示
                If .ColumnCount > enmSouko.ColEnd Then                  '列が多い場合は表示しない
                    .Columns(enmSouko.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' The first warehouse whose trimmed code equals the initial code becomes
                        ' active.
                        If Trim(.Cells(i, enmSouko.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 得意先分類を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchTokskBnr()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Sorted by TOKSK_BNR_CD while the grid shows BNR_CD and BNR_NM, so the query must
            ' expose the sort column under that name and the displayed values under the BNR names.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY TOKSK_BNR_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "得意先分類マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")                '分類コード
                .BindDataColumn(enmBnr.Nm, "BNR_NM")                '分類名

                ' Setting the count to ColEnd (2) keeps only code and name; Columns(0, 1) below is
                ' the same pair.
                .ColumnCount = enmBnr.ColEnd

                .Columns(0, 1).Visible = True                      '検索結果の列のみ表示
                If .ColumnCount > enmBnr.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmBnr.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' Matching is on BNR_CD, the same column that btnOk_Click copies out as
                        ' the code.
                        If Trim(.Cells(i, enmBnr.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 仕入先分類を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchSirskBnr()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Same pattern as the customer classification search, sorted by SIRSK_BNR_CD and read
            ' through BNR_CD and BNR_NM.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY SIRSK_BNR_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "仕入先分類マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")                '分類コード
                .BindDataColumn(enmBnr.Nm, "BNR_NM")                '分類名

                ' Only code and name remain visible.
                .ColumnCount = enmBnr.ColEnd

                .Columns(0, 1).Visible = True                      '検索結果の列のみ表示
                If .ColumnCount > enmBnr.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmBnr.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' With no matching code the grid keeps its default active row.
                        If Trim(.Cells(i, enmBnr.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 商品分類 (３種類）を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchHinBnr()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' All three product levels sort by HIN_BNR_CD; the grid shows BNR_CD and BNR_NM, and
            ' btnOk_Click adds the parent code columns needed at levels 2 and 3.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY HIN_BNR_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "商品分類マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")                '分類コード
                .BindDataColumn(enmBnr.Nm, "BNR_NM")                '分類名

                ' Only code and name remain; Load then widens the name column for these modes.
                .ColumnCount = enmBnr.ColEnd

                .Columns(0, 1).Visible = True                      '検索結果の列のみ表示
                If .ColumnCount > enmBnr.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmBnr.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' The initial code is compared with the current level's code only, so when
                        ' the same code sits under different parents the first one in HIN_BNR_CD
                        ' order is chosen.
                        If Trim(.Cells(i, enmBnr.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 回収方法を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchKaisyu()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Collection methods are sorted by KAISYU_CD and read through BNR_CD and BNR_NM like
            ' the other classification modes.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY KAISYU_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "回収方法マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")                '分類コード
                .BindDataColumn(enmBnr.Nm, "BNR_NM")                '分類名

                ' Only code and name remain visible.
                .ColumnCount = enmBnr.ColEnd

                .Columns(0, 1).Visible = True                      '検索結果の列のみ表示
                If .ColumnCount > enmBnr.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmBnr.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' The first matching collection method code becomes active.
                        If Trim(.Cells(i, enmBnr.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 見積摘要を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchMitTekiyo()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Estimate descriptions are sorted by MITTEKI_CD and read through BNR_CD and BNR_NM.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY MITTEKI_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "見積摘要マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")                '分類コード
                .BindDataColumn(enmBnr.Nm, "BNR_NM")                '分類名

                ' Only code and name remain visible.
                .ColumnCount = enmBnr.ColEnd

                .Columns(0, 1).Visible = True                      '検索結果の列のみ表示
                If .ColumnCount > enmBnr.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmBnr.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' The first matching description code becomes active.
                        If Trim(.Cells(i, enmBnr.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 整備分類を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchSeibiBnr()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Try
            ' Maintenance classifications are sorted by SEIBI_BNR_CD and read through BNR_CD and
            ' BNR_NM.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY SEIBI_BNR_CD ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "整備分類マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                .BindDataColumn(enmBnr.Cd, "BNR_CD")                '分類コード
                .BindDataColumn(enmBnr.Nm, "BNR_NM")                '分類名

                ' Only code and name remain visible.
                .ColumnCount = enmBnr.ColEnd

                .Columns(0, 1).Visible = True                      '検索結果の列のみ表示
                If .ColumnCount > enmBnr.ColEnd Then                 '列が多い場合は表示しない
                    .Columns(enmBnr.ColEnd, .ColumnCount - 1).Visible = False
                End If

                '初期検索キーが設定されていれば、該当項目をアクティブにする
                If gstrFK02_initCd <> "" Then
                    Dim i As Integer
                    For i = 0 To .RowCount - 1
                        ' The first matching classification code becomes active.
                        If Trim(.Cells(i, enmBnr.Cd).Text) = Trim(gstrFK02_initCd) Then
                            .ActiveRowIndex = i
                            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                            Exit For
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : 単品を検索するメソッド
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub SearchTanpin()
        Dim objRet As Com01Def.Com01Err                                 '関数戻り値
        Dim strErr As String = ""                                       'エラーメッセージ           
        Dim strSrchSql As StringBuilder = New StringBuilder

        Dim CellRangeArray() As FarPoint.Win.Spread.Model.CellRange     'VS080 Add 選択されたエリアを格納する
        Try
            ' Items are sorted by KANRI_NO; btnOk_Click passes whole table rows to SetTanpinRec,
            ' so the result carries whatever columns that routine reads.
            objRet = gcnnMain.ExecuteAdapter(
                gstrFK02_Sql & " ORDER BY KANRI_NO ",
                m_ds,
                ""
            )

            If objRet <> Com01Def.Com01Err.Ok And objRet <> Com01Def.Com01Err.Inv Then
                strErr = "単品マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            With spdMain.ActiveSheet
                .DataSource = m_ds.Tables(0)
                ' The enmTanto members are used here only for their values 0 and 1, putting
                ' KANRI_NO in column 0 and SOUKO_RM_NOW in column 1 to match Load's headings.
                .BindDataColumn(enmTanto.Cd, "KANRI_NO")
                .BindDataColumn(enmTanto.Rm, "SOUKO_RM_NOW")

                ' Two columns are kept, matching the two Tanpin columns Load labels and sizes.
                .ColumnCount = 2

                .Columns(0, 1).Visible = True                          '検索結果の列のみ表示
                If .ColumnCount > 2 Then                               '列が多い場合は表示しない
                    .Columns(2, .ColumnCount - 1).Visible = False
                End If

                ' This mode does not search for gstrFK02_initCd; when there are rows the first one
                ' is made active and scrolled into view instead.
                If .RowCount > 0 Then
                    .ActiveRowIndex = 0
                    spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    CellRangeArray = spdMain_Sheet1.GetSelections()              'VS080 Add 1行目を初期選択
                    'VS080 Edit 行単位の処理に変更？　A列からB列全て選択している
                    spdMain_Sheet1.AddSelection(0, 0, 1, 2)                             'VS080 Add
                End If
            End With
        Catch ex As Exception
            ' A failure here leaves the grid empty, so Load disables OK.
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                     New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '********************************************************************************
    '*	機能	 : セルがダブルクリックされたとき発生する
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Double-click on a data cell does the same as OK. In Tanpin mode this returns every
        ' selected range, not just the clicked row.
        If Not e.ColumnHeader Then
            ' Only column-header double-clicks are ignored; a double-click elsewhere, including on
            ' a row header, runs OK.
            btnOk_Click(Nothing, Nothing)
        End If
    End Sub

    '********************************************************************************
    '*	機能	 : テキストセルタイプのスタイル（ワードラップ：あり）を作成
    '*	返り値	 : 
    '*	機能説明 : 
    '*	備考	 : 
    '********************************************************************************
    Private Function AddNamedStyle_TextWordWrap(ByVal PI_StyleName As String,           'In　　追加するスタイル名
                                                ByRef PO_ErrMsg As String             'Out　　エラーメッセージ
                                                ) As Integer                          'Ret　　0 = 正常, 0以外 = 異常

        ' Builds a text cell type and a named style that uses it, and adds the style to the grid
        ' under PI_StyleName; returns 0 on success and -255 with PO_ErrMsg filled on failure.
        Dim objCType As FarPoint.Win.Spread.CellType.TextCellType
        Dim objStyle As FarPoint.Win.Spread.NamedStyle

        ' Stays -255 unless every step below completes.
        AddNamedStyle_TextWordWrap = -255
        Try
            ' Cleared first so the caller can test the message text as well as the return value.
            PO_ErrMsg = ""
            'テキスト，最大255文字，Asciiコードのみ，Wordwrapを設定
            objCType = New FarPoint.Win.Spread.CellType.TextCellType
            With objCType
                ' Arrow keys move between grid cells instead of moving the caret inside the cell
                ' text.
                .AcceptsArrowKeys = FarPoint.Win.SuperEdit.AcceptsArrowKeys.Grid       'Add 上下左右キーでカーソル移動させる

                ' Text is shown as stored, with no case conversion.
                .CharacterCasing = CharacterCasing.Normal
                '文字ｾｯﾄ
                .CharacterSet = FarPoint.Win.Spread.CellType.CharacterSet.Ascii

                ' The cell shows no drop-down button.
                .DropDownButton = False

                '文字の最大ｻｲｽﾞ
                .MaxLength = 255

                ' Word wrap is what lets Load's preferred-height step grow rows for long names.
                .WordWrap = True
            End With

            objStyle = New FarPoint.Win.Spread.NamedStyle(PI_StyleName)
            With objStyle

                ' Every cell given this style shares the one TextCellType instance made above.
                .CellType = objCType
                '水平位置(左)
                .HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                '編集不可
                .Locked = True
                '垂直位置(中)
                .VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
            End With

            'SpreadへStyle登録
            spdMain.NamedStyles.Add(objStyle)

            ' Reached only after the style was added to spdMain.NamedStyles.
            AddNamedStyle_TextWordWrap = 0
        Catch ex As Exception
            ' The error goes back to the caller through PO_ErrMsg and the return stays -255;
            ' nothing is shown here, and SetSpdDefine displays the message.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & ControlChars.CrLf &
                        New StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try
    End Function

End Class

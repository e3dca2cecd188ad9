' Builds a read-only history list for the current company. The constructor runs MyInitialize,
' which sets up the Spread grid and the company labels and then calls SpdDataSetting.
' SpdDataSetting queries C33_KOUSIN and writes one grid row per record, newest UPDATE_YMD first.
' Each step returns -255 until it reaches its end and passes errors back through the ByRef
' PO_ErrMsg string instead of throwing. The constructor shows any non-empty message in one warning
' box and sets DialogResult to Abort.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread

''' <summary>
''' 仕訳作成履歴参照
''' </summary>
Public Class FRM_F21_002

#Region "　定数定義　"

    ''' <summary>画面名称</summary>
    Private Const C_GAMEN_NAME As String = "仕訳作成履歴参照"

    ''' <summary>
    ''' SpreadのCol順宣言
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum colIdx As Integer
        ''' <summary>
        ''' Column positions of spd1_Main in display order. Each value is also the column index
        ''' passed to SpdComm.SetCellValue_String, so reordering members moves data between columns.
        ''' </summary>
        UPDATE_YMD = 0
        OUT_KBN
        SYUTU_KJN
        KESSAN_KJN
        KIKAN_FRM
        KIKAN_TO
        KESSAN_YMD
        TENKIKBN_URI
        TENKIKBN_NYK
        TENKIKBN_SIR
        TENKIKBN_SHA
        ''' <summary>
        ''' ColCnt is not a column. As the member after TENKIKBN_SHA it equals 11, the column count,
        ''' and MyInitialize uses it as ColumnCount, so new columns must go before it.
        ''' </summary>
        ColCnt
    End Enum

#End Region

#Region "　初期処理　"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Empty means success. MyInitialize fills it on failure, and the Catch below fills it when
        ' an exception escapes.
        Dim strErrMsg As String = ""
        Try
            Call MyInitialize(strErrMsg)
        Catch ex As Exception
            ' GetFrame(0) of a trace built here names the constructor itself, so the message shows
            ' the exception text followed by this class and method name.
            Dim objTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name
        Finally
            ' Runs whether or not an exception occurred, so both error paths end in the same
            ' warning dialog, and the form's result is marked Abort.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result on every early exit or exception; only reaching the end sets 0.
        MyInitialize = -255
        Try

            PO_ErrMsg = ""

            spd1.TabStripPolicy = TabStripPolicy.Always
            Call SpdComm.SetFocusIndicator(spd1)
            Call SpdComm.ChangeInputmap(spd1)

            ' Grid layout is set before SpdDataSetting runs, because the rows it writes depend on
            ' the column count and unbound mode set here.
            With spd1_Main

                '行列ヘッダーのリサイズはユーザー操作不可
                .Columns(-1).Resizable = False
                .RowHeader.Columns(-1).Resizable = False

                '行・列のデフォルトサイズを設定
                .Rows.Default.Height = 20

                '出力範囲外の行列
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                '選択モード
                spd1.SelectionBlockOptions = SelectionBlockOptions.None

                '動作モード設定
                .OperationMode = OperationMode.[ReadOnly]
                ' Binding is off and DataSource is cleared, so columns come only from colIdx and
                ' cells are written one by one instead of being generated from a table.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = colIdx.ColCnt
                .DataSource = Nothing

                ' Starts empty; SpdDataSetting sets the real row count after its query.
                .RowCount = 0

                '会社情報設定
                lblKaisyaCd.Text = FK01.gstrKaiCd
                lblKaisyaNm.Text = FK01.gstrKaiMei

                'データ設定
                If SpdDataSetting(PO_ErrMsg) < 0 Then
                    Exit Function
                End If

            End With

            MyInitialize = 0

        Catch ex As Exception
            ' Same message format as the constructor, but it reaches the caller through PO_ErrMsg
            ' instead of a dialog.
            Dim objTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                     objFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' キーダウン制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_F21_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape acts like the close button only while that button is enabled. Focus moves
                ' to the button before closing, and Handled stops further processing of the key.
                If btnClose.Enabled = True Then
                    e.Handled = True
                    btnClose.Focus()
                    Call Me.Close()
                End If
        End Select

    End Sub

#End Region

#Region "　閉じる　"

    ''' <summary>
    ''' 閉じるボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles btnClose.Click

        Call Me.Close()

    End Sub

#End Region

#Region "　データセットメソッド　"

    ''' <summary>
    ''' Spread表示
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SpdDataSetting(ByRef PO_ErrMsg As String) As Integer

        ' Result codes: 0 after all rows are written; 15 when ExecuteAdapter returns Com01Err.Inv,
        ' with PO_ErrMsg left empty; -255 for any other query error or exception, with PO_ErrMsg
        ' set.
        SpdDataSetting = -255

        Dim enErr As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            ' Rows are cleared first, so a failed query leaves an empty grid instead of earlier
            ' data.
            spd1_Main.RowCount = 0

            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SKR.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " C33_KOUSIN AS SKR "
            strSQL = strSQL & "WHERE "
            ' Single quotes in the company code are doubled to keep the value inside the SQL
            ' literal. Rows are limited to the current company and sorted newest first.
            strSQL = strSQL & " SKR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL = strSQL & "ORDER BY"
            strSQL = strSQL & " SKR.UPDATE_YMD DESC "

            '実行
            ds = New DataSet
            ' The result lands in ds, and the code below reads it as Tables(0).
            enErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            If enErr <> 0 Then
                If enErr = Com01Def.Com01Err.Inv Then
                    SpdDataSetting = 15
                    Exit Function
                End If
                PO_ErrMsg = "仕訳作成更新履歴の読み込みに失敗しました。"
                Exit Function
            End If

            ' The grid is sized before the loop, so grid row cnt matches DataTable row cnt. Zero
            ' records leave an empty grid and still return 0.
            spd1_Main.RowCount = ds.Tables(0).Rows.Count

            Dim Uri As String
            Dim Ryu As String
            Dim Hou As String
            Dim Kin As String

            For cnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows.Item(cnt)

                ' InvariantInfo keeps the slash and colon separators from changing with the user's
                ' culture. For example, a time of 9:05:02 always shows as 09:05:02 after the date.
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.UPDATE_YMD, CDate(dr("UPDATE_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo), False)

                ' Only 1 gives 転記済分; any other value, including 0, gives 未転記分. CInt throws on a
                ' null field, which sends the whole load to the Catch.
                If CInt(dr.Item("OUTKBN")) = 1 Then
                    Uri = "転記済分"
                Else
                    Uri = "未転記分"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.OUT_KBN, Uri, False)

                ' 0 maps to 伝票日付; every other value maps to 締日.
                If CInt(dr.Item("SYUTUKJN")) = 0 Then
                    Kin = "伝票日付"
                Else
                    Kin = "締日"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.SYUTU_KJN, Kin, False)

                ' Three-way mapping: 0 gives なし, 1 gives 決算前, and anything else, for example 2,
                ' gives 決算後.
                If CInt(dr.Item("KESSANKJN")) = 0 Then
                    Hou = "なし"
                ElseIf CInt(dr.Item("KESSANKJN")) = 1 Then
                    Hou = "決算前"
                Else
                    Hou = "決算後"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.KESSAN_KJN, Hou, False)

                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.KIKAN_FRM, Com06.ToYMDFormat(dr.Item("KIKAN_FROM"), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.KIKAN_TO, Com06.ToYMDFormat(dr.Item("KIKAN_TO"), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)
                ' KESSAN_YMD is converted to text and passed through Com06.Com06_99toDD before
                ' formatting, unlike KIKAN_FROM and KIKAN_TO, which are formatted directly.
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.KESSAN_YMD, Com06.ToYMDFormat(Com06.Com06_99toDD(CStr(dr.Item("KESSAN_YMD"))), Com06.FORMAT_DATE_TYPE.SLASH_YMD), False)

                ' The stored number is cast to genmTenkiKbn. Any value that matches none of the
                ' four listed members shows 出力なし.
                Select Case CType(dr.Item("TENKIKBN_URI"), MDL_F21_001.genmTenkiKbn)
                    Case MDL_F21_001.genmTenkiKbn.Denpyo
                        Ryu = "伝票転記"
                    Case MDL_F21_001.genmTenkiKbn.DayGrp
                        Ryu = "日別転記"
                    Case MDL_F21_001.genmTenkiKbn.ToriskGrp
                        Ryu = "得意先別"
                    Case MDL_F21_001.genmTenkiKbn.Gokei
                        Ryu = "合計転記"
                    Case Else
                        Ryu = "出力なし"
                End Select
                ' A FUKUGOU flag of 1 appends (複) to the label; for example, Gokei with
                ' FUKUGOU_URI = 1 shows 合計転記(複). Ryu is reassigned in every Select branch, so no
                ' text carries over between columns.
                If CInt(dr.Item("FUKUGOU_URI")) = 1 Then
                    Ryu = Ryu & "(複)"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.TENKIKBN_URI, Ryu, False)

                ' Same mapping as the URI column, read from the NYK fields.
                Select Case CType(dr.Item("TENKIKBN_NYK"), MDL_F21_001.genmTenkiKbn)
                    Case MDL_F21_001.genmTenkiKbn.Denpyo
                        Ryu = "伝票転記"
                    Case MDL_F21_001.genmTenkiKbn.DayGrp
                        Ryu = "日別転記"
                    Case MDL_F21_001.genmTenkiKbn.ToriskGrp
                        Ryu = "得意先別"
                    Case MDL_F21_001.genmTenkiKbn.Gokei
                        Ryu = "合計転記"
                    Case Else
                        Ryu = "出力なし"
                End Select
                If CInt(dr.Item("FUKUGOU_NYK")) = 1 Then
                    Ryu = Ryu & "(複)"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.TENKIKBN_NYK, Ryu, False)

                ' In the SIR and SHA columns, ToriskGrp shows 仕入先別 instead of the 得意先別 used for
                ' URI and NYK.
                Select Case CType(dr.Item("TENKIKBN_SIR"), MDL_F21_001.genmTenkiKbn)
                    Case MDL_F21_001.genmTenkiKbn.Denpyo
                        Ryu = "伝票転記"
                    Case MDL_F21_001.genmTenkiKbn.DayGrp
                        Ryu = "日別転記"
                    Case MDL_F21_001.genmTenkiKbn.ToriskGrp
                        Ryu = "仕入先別"
                    Case MDL_F21_001.genmTenkiKbn.Gokei
                        Ryu = "合計転記"
                    Case Else
                        Ryu = "出力なし"
                End Select
                If CInt(dr.Item("FUKUGOU_SIR")) = 1 Then
                    Ryu = Ryu & "(複)"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.TENKIKBN_SIR, Ryu, False)

                Select Case CType(dr.Item("TENKIKBN_SHA"), MDL_F21_001.genmTenkiKbn)
                    Case MDL_F21_001.genmTenkiKbn.Denpyo
                        Ryu = "伝票転記"
                    Case MDL_F21_001.genmTenkiKbn.DayGrp
                        Ryu = "日別転記"
                    Case MDL_F21_001.genmTenkiKbn.ToriskGrp
                        Ryu = "仕入先別"
                    Case MDL_F21_001.genmTenkiKbn.Gokei
                        Ryu = "合計転記"
                    Case Else
                        Ryu = "出力なし"
                End Select
                If CInt(dr.Item("FUKUGOU_SHA")) = 1 Then
                    Ryu = Ryu & "(複)"
                End If
                Call SpdComm.SetCellValue_String(spd1_Main, cnt, colIdx.TENKIKBN_SHA, Ryu, False)
            Next

            ' 0 is reached only after every row has been written without an exception.
            SpdDataSetting = 0

        Catch ex As Exception
            Dim objTrace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                     objFrame.GetMethod.Name
        Finally
            ' Disposal has its own Try, so an error there cannot replace the result or message
            ' already set.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

End Class

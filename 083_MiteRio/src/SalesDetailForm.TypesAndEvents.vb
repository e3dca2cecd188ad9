' Holds the shared structures and enumerations of the sales detail form, its two tab-separated
' export writers, the saving of column widths, and the handlers for the code range boxes and the
' condition picker. Both export functions write Shift_JIS files into the folder named by
' FK01.gstrMyTmpDirNm. Both walk the same FK12.gusrFK12_ColSelect array, so the format file and
' the data file describe the same columns in the same order. Picking a condition in the dialog
' first saves the current widths, then clears the grid, switches to Init mode and reloads the
' condition into the controls.
Imports JP.co.Lornefen.CtlGc
Imports GrapeCity.Win.Editors

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

#Region "共通列挙体・構造体定義"
    ''' <summary>
    ''' Holds eight decimal totals. Initialize sets all eight back to zero so an instance can be
    ''' cleared before reuse.
    ''' </summary>
    Public Structure KeiStruct
        Dim Sur As Decimal
        Dim Kin As Decimal
        Dim Genka As Decimal
        Dim KihonKin As Decimal
        Dim KihonGenka As Decimal
        Dim HyojiKin As Decimal
        Dim Arari As Decimal
        Dim MikesiKin As Decimal

        Public Sub Initialize()
            Me.Sur = 0
            Me.Kin = 0
            Me.KihonKin = 0
            Me.KihonGenka = 0
            Me.HyojiKin = 0
            Me.Genka = 0
            Me.Arari = 0
            Me.MikesiKin = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Mode value passed to SubChangeMode. A condition change drops the form back to Init.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Column positions for the total sheet without tax. ListEnd comes after the last real column,
    ''' so its value is the column count, 14.
    ''' </summary>
    Public Enum enmGokei
        KeyKeiFl
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        Sur
        NormalKin '通常単価で計算した売上額
        KihonKin  '得意先マスタ基本単価で計算した売上額
        Kin     '売上金額
        Genka
        Arari
        ArariRitu
        ListEnd
    End Enum

    ''' <summary>
    ''' Tax version of the column list. Zei replaces NormalKin and KihonKin, so ListEnd is 13, one
    ''' less than in enmGokei.
    ''' </summary>
    Public Enum enmGokeiZei
        KeyKeiFl
        Key1Cd
        Key1Rm
        Key2Cd
        Key2Rm
        Key3Cd
        Key3Rm
        Sur
        Kin
        Zei
        Genka
        Arari
        ArariRitu
        ListEnd
    End Enum

    Public Enum enmSht
        Hyo
        Sum
        SumZei
    End Enum
#End Region

#Region "共通変数"

#End Region

#Region "DB接続関係"

#End Region

#Region "Crystal Report関係"

#End Region

#Region "Windowsフォーム関係"

#End Region

#Region "変更後用ファイル出力処理"
    ''' <summary>
    ''' Writes the format file: export name, column count, a line of type codes and a line of
    ''' decimal places. Returns 0 on success. The preset -255 remains as the result when an
    ''' exception is caught, with the message and method name left in PO_ErrMsg.
    ''' </summary>
    Private Function FncMakeExportTxt_Fmt(ByRef PO_ErrMsg As String) As Integer
        Dim r As Integer
        Try
            FncMakeExportTxt_Fmt = -255
            PO_ErrMsg = ""
            Using sw As New System.IO.StreamWriter(FK01.gstrMyTmpDirNm & "\\wk_売上明細表ExpFmt.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))
                'ヘッダー部
                sw.WriteLine(FK12.gstrFK12_ExportFileNm)
                ' UBound is the last index, so five selected columns give UBound 4 and a count of
                ' 5.
                sw.WriteLine(UBound(FK12.gusrFK12_ColSelect) + 1)   '項目数
                Dim strSlcCol As String = ""     '選択項目情報
                Dim strKs As String = ""        '小数点位置情報
                For r = 0 To UBound(FK12.gusrFK12_ColSelect)
                    If r <> 0 Then
                        strSlcCol &= vbTab
                        strKs &= vbTab
                    End If
                    ' xlGeneral columns write that enum's numeric value. Every other type is
                    ' written as 2.
                    Select Case FK12.gusrFK12_ColSelect(r).XlsDataType
                        Case FK12.enmExpExcelFormat.xlGeneral
                            strSlcCol &= FK12.enmExpExcelFormat.xlGeneral
                        Case Else
                            strSlcCol &= 2
                    End Select
                    ' Zero decimal places leaves the field empty, but the tab added above still
                    ' keeps the later fields in position.
                    If FK12.gusrFK12_ColSelect(r).SyosuKeta = 0 Then
                        strKs &= ""
                    Else
                        strKs &= FK12.gusrFK12_ColSelect(r).SyosuKeta
                    End If
                Next

                sw.WriteLine(strSlcCol)
                sw.WriteLine(strKs)
            End Using
            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                        & vbNewLine _
                        & st.GetMethod().ReflectedType.ToString() & vbNewLine _
                        & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Writes a header of Japanese column names, then one tab-separated line per row of the first
    ''' table. Returns 0 when all rows are written, or -255 on an exception or on cancel.
    ''' </summary>
    Private Function FncMakeExportTxt_Data(ByRef PI_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strRtn As String = ""
        Dim dt As DataTable
        Dim i As Integer

        Dim j As Integer
        Dim _DtCol As Integer

        Try
            FncMakeExportTxt_Data = -255
            PO_ErrMsg = ""
            Using sw As New System.IO.StreamWriter(FK01.gstrMyTmpDirNm & "\\wk_売上明細表ExpData.txt", False, System.Text.Encoding.GetEncoding("shift_jis"))
                strRtn = ""
                For j = 0 To UBound(FK12.gusrFK12_ColSelect)
                    If j <> 0 Then strRtn &= vbTab
                    strRtn &= FK12.gusrFK12_ColSelect(j).JpnColNm
                Next
                sw.WriteLine(strRtn)

                dt = PI_ds.Tables(0)
                ' The progress bar's range is the row count. It advances by one per written row.
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                '*** データ出力処理 ***
                For i = 0 To dt.Rows.Count - 1
                    strRtn = ""
                    For j = 0 To UBound(FK12.gusrFK12_ColSelect)
                        If j <> 0 Then strRtn &= vbTab
                        ' Selected columns start at table column 2, so selected column j reads
                        ' table column j+2; the first selected column reads column 2.
                        _DtCol = j + 2
                        '数値・数値文字の場合のみフォーマットを適用する
                        If FK12.gusrFK12_ColSelect(j).XlsDataType = FK12.enmExpExcelFormat.xlGeneral And FK12.gusrFK12_ColSelect(j).FormatStr <> "" Then
                            If dt.Rows(i).IsNull(_DtCol) = False Then
                                strRtn &= Format(dt.Rows(i).Item(_DtCol), FK12.gusrFK12_ColSelect(j).FormatStr)
                            Else
                                strRtn &= Format(0, FK12.gusrFK12_ColSelect(j).FormatStr)
                            End If
                        ElseIf FK12.gusrFK12_ColSelect(j).SaveColNm = "SIME_YMD" Then
                            '締日 99
                            strRtn &= Com06_99toDD(dt.Rows(i).Item(_DtCol))
                        Else
                            If dt.Rows(i).IsNull(_DtCol) = False Then
                                ' Line breaks in the value become spaces, so each row stays on one
                                ' line of the file.
                                Dim str As String = Replace(dt.Rows(i).Item(_DtCol), vbNewLine, " ")
                                Select Case FK12.gusrFK12_ColSelect(j).XlsDataType
                                    Case FK12.enmExpExcelFormat.xl99ToDD
                                        strRtn &= Com06_DayFmt(Com06_99toDD(str))
                                    ' Types 3 and 4 pass the text through Com06_DayFmt unchanged
                                    ' otherwise.
                                    Case 3, 4
                                        strRtn &= Com06_DayFmt(str)
                                    Case Else
                                        strRtn &= str
                                End Select
                            Else
                                strRtn &= ""
                            End If
                        End If
                    Next
                    sw.WriteLine(strRtn)
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the progress form handle a cancel click. The flag is checked
                    ' after each row.
                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        ' On cancel the function leaves with the preset -255 and this message.
                        ' Using still closes the file, keeping the rows already written.
                        Exit Function
                    End If
                Next i
                dt = Nothing
            End Using
            Return 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine _
                & vbNewLine _
                & st.GetMethod().ReflectedType.ToString() & vbNewLine _
                & st.GetMethod().Name
        End Try
    End Function
#End Region

#Region "列幅保存処理"
    ''' <summary>
    ''' Stores each grid column's width in the program ini file, under a section named after the
    ''' current condition. Any error is shown in a message box.
    ''' </summary>
    Private Sub SaveColumnWidth()
        Dim strErrMsg As String = ""
        Dim i As Integer

        Try
            strErrMsg = ""
            ' Total layouts are skipped, so no widths are saved for them.
            If m_Joken.SyukeiGokei = CellDefinitions.SummaryType.Total _
                OrElse m_Joken.SyukeiGokei = CellDefinitions.SummaryType.TotalWithTax Then
                Exit Sub    'キー項目
            End If
            ' Column 0 is skipped, and column i is saved under key i-1; column 1 is stored as key
            ' 0.
            For i = 1 To spdMain.ActiveSheet.ColumnCount - 1
                Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                             "売上明細表_" & m_Joken.JokenNm & "_幅", _
                             i - 1, _
                             spdMain.ActiveSheet.Columns(i).Width.ToString)
            Next
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine _
                    & vbNewLine _
                    & st.GetMethod().ReflectedType.ToString() & vbNewLine _
                    & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region "コントロールイベント処理"
    Private Sub txtHinCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdFr.Validated
        ToolTip1.SetToolTip(Me.txtHinCdFr, Me.txtHinCdFr.Text & " " & Me.txtHinCdFr.m_Rm)
        ' Compares the trimmed codes as strings. If the To code sorts before the From code, the
        ' From code is copied over it so the range is never inverted. The To tooltip is then built
        ' from the From box's text and name.
        If Trim(txtHinCdTo.Text) < Trim(txtHinCdFr.Text) Then
            txtHinCdTo.Text = txtHinCdFr.Text
            ToolTip1.SetToolTip(Me.txtHinCdTo, Me.txtHinCdFr.Text & " " & Me.txtHinCdFr.m_Rm)
        End If
    End Sub
    Private Sub txtHinCdTo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdTo.Validated
        ToolTip1.SetToolTip(Me.txtHinCdTo, Me.txtHinCdTo.Text & " " & Me.txtHinCdTo.m_Rm)
    End Sub

    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtTokskCdFr.Validated
        ' Same guard for the customer range. The name label is copied along with the code.
        If Trim(txtTokskCdTo.Text) < Trim(txtTokskCdFr.Text) Then
            txtTokskCdTo.Text = txtTokskCdFr.Text
            lblTokskRmTo.Text = lblTokskRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Replaces the combo's own drop-down with the condition dialog. The list shown comes from the
    ''' dialog's choice, not from the combo items.
    ''' </summary>
    Private Sub cboJoken_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles cboJoken.DropDownOpening
        Dim strErrMsg As String = ""
        Dim frm As FRM_FK12_002 = Nothing

        Try
            ' Cancelling stops the built-in list from opening every time, whatever the dialog
            ' result.
            e.Cancel = True
            frm = New FRM_FK12_002(cboJoken.Text, m_defaultJoken)
            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '変更後の条件
                If spdMain.Visible = True Then
                    ' Widths are saved before the new condition is loaded, while the grid still
                    ' shows the old layout.
                    Call SaveColumnWidth()  '列幅(スプレッド表示中の場合のみ)
                End If
                spdMain.ActiveSheet.RowCount = 0
                Call SubChangeMode(MyMode.Init)
                Call JokenSelectChanged(frm.m_SelectedNm)
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine _
                    & vbNewLine _
                    & st.GetMethod().ReflectedType.ToString() & vbNewLine _
                    & st.GetMethod().Name
        Finally
            If Not frm Is Nothing Then
                ' The dialog is disposed in Finally, so it is released whether the code succeeded
                ' or threw.
                frm.Dispose()
                frm = Nothing
            End If
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the combo hold only the chosen name, then loads it as a default or user condition and
    ''' copies it into the controls.
    ''' </summary>
    Private Sub JokenSelectChanged(ByVal PI_JokenNm As String)
        Dim strErrMsg As String = ""
        Try
            cboJoken.Items.Clear()
            Call cboJoken.AddList(PI_JokenNm, "")
            cboJoken.SelectedIndex = 0

            If CheckIsDefaultJoken(cboJoken.SelectedItem.Text, m_defaultJoken) = True Then
                ' If a default condition fails to load, the sub leaves without touching the
                ' controls. Finally then shows the error text.
                If CellDefinitions.SetDefaultJoken(cboJoken.SelectedItem.Text, strErrMsg) < 0 Then Exit Sub
            ElseIf CellDefinitions.SetUserJoken(cboJoken.SelectedItem.Text, strErrMsg) < 0 Then
                ' A user condition that fails to load falls back to the first default condition
                ' through a recursive call. The original error text stays in this call's strErrMsg
                ' and is still shown by Finally after the fallback.
                Call JokenSelectChanged(m_defaultJoken(0))
                Exit Sub
            End If
            'コントロールに条件をセット
            Call SetCtrlFromJoken()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine _
                    & vbNewLine _
                    & st.GetMethod().ReflectedType.ToString() & vbNewLine _
                    & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region


End Class

' Binds lookup results to a FarPoint Spread sheet and drives the quick-filter buttons of this
' lookup form. When the background search finishes, the first table of the shared dataset m_ds is
' bound to the main sheet with a column layout chosen by the current lookup mode. Focus and the OK
' button then follow whether any rows came back. Kana-row, letter and digit buttons fill
' m_kensakuKana with a character set and start a search through btnSearch_Click; the completion
' handler clears that array again, so each set applies to one search only. In item modes a detail
' panel shows the picture for the active row, and in multi-item mode chosen items collect in
' m_dtHinMulti, mirrored row for row in the sub sheet.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports LMFK02BLL
Imports Com = FKCommon.Classes.Utility
Imports FKCommon

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

#Region "列挙"

    '読込カラム
    Private Enum enmToksk As Integer
        ''' <summary>
        ''' Each member is the sheet column index, counted from 0, that BindDataColumn maps a query
        ''' column to; ColEnd ends up equal to the number of columns (5 here).
        ''' </summary>
        Cd
        Nm1
        Nm2
        Adr1
        Adr2
        ColEnd
    End Enum
    ''' <summary>
    ''' TOKSK_CD sits at index 0 and GENBA_CD at index 1, so both codes come ahead of the names;
    ''' ColEnd is 6.
    ''' </summary>
    Private Enum enmGenba As Integer
        TokskCd
        GenbaCd
        Nm1
        Nm2
        Adr1
        Adr2
        ColEnd
    End Enum
    ''' <summary>
    ''' Three columns, so ColEnd is 3; the completion handler fills the two name columns from
    ''' TOKSK_NM1 and TOKSK_NM2.
    ''' </summary>
    Private Enum enmSeqsk As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    Private Enum enmNounyu As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    ''' <summary>
    ''' Km holds index 1 between the code and the name, so the name lands in column 2 even though
    ''' only Cd and Nm are bound.
    ''' </summary>
    Private Enum enmHin As Integer
        Cd
        Km
        Nm
        ColEnd
    End Enum
    Private Enum enmTeki As Integer
        Cd
        Nm
        ColEnd
    End Enum
    ''' <summary>
    ''' Four bound columns, so ColEnd is 4.
    ''' </summary>
    Private Enum enmKoza As Integer
        Cd
        Nm
        KozaSyuNm
        Kanameigi
        ColEnd
    End Enum
    Private Enum enmSirsk As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum
    ''' <summary>
    ''' Its mode binds the SIRSK_* query columns and formats with SetColSirsk, the same as enmSirsk.
    ''' </summary>
    Private Enum enmSihsk As Integer
        Cd
        Nm1
        Nm2
        ColEnd
    End Enum

    'スプレッドSheet2のカラム
    Private Enum enmHinSub As Integer
        ''' <summary>
        ''' Column indexes of the sub sheet, which AddRow_spdSub fills cell by cell with one row per
        ''' entry in m_dtHinMulti.
        ''' </summary>
        HinCd
        HinNm
        KanriNo
        ColEnd
    End Enum

    Private Enum enmAimai As Integer
        Cd
        Km
        Nm
    End Enum
    Private Enum enmBasyo As Integer
        ''' <summary>
        ''' Index 0 matches cboBasyo.SelectedIndex 0, which makes the label read 含む; any other index
        ''' shows 始まる.
        ''' </summary>
        Fukumu
        Hajimaru
    End Enum
    Private Enum enmSort As Integer
        Cd
        Km
    End Enum
    Private Enum enmSortType As Integer
        Asc
        Desc
    End Enum

#End Region

    ''' <summary>
    ''' Runs on the UI thread after the background search and reads its results only from m_ds.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim strErrMsg As String = ""
        Try
            ' Cleared first, so a set chosen by a kana, letter or digit button covers the search
            ' that just ended and is not carried into the next one.
            m_kensakuKana = New String() {}
            ' With no table, or a table with no columns, there is nothing to bind and the sheet
            ' keeps what it showed before.
            If m_ds.Tables.Count = 0 Then
                Return
            End If
            If m_ds.Tables(0).Columns.Count = 0 Then
                Return
            End If

            ' Copies the form's saved mode and SQL into the shared FK02 fields before the mode
            ' picks the layout below.
            FK02.genmFK02_Mode = m_iniFK02Mode
            FK02.gstrFK02_Sql = m_iniSql

            ' Each branch binds the whole first table, maps query columns to the enum indexes,
            ' then applies column formatting; Toksk_2 has an empty branch and leaves the sheet as
            ' it was.
            Select Case FK02.genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmToksk.Cd, "TOKSK_CD")
                        .BindDataColumn(enmToksk.Nm1, "TOKSK_NM1")
                        .BindDataColumn(enmToksk.Nm2, "TOKSK_NM2")
                        .BindDataColumn(enmToksk.Adr1, "ADR1")
                        .BindDataColumn(enmToksk.Adr2, "ADR2")
                        SetColToksk()
                    End With
                Case FK02.FK02Mode.Toksk_2
                Case FK02.FK02Mode.Seqsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmSeqsk.Cd, "SEQSK_CD")
                        .BindDataColumn(enmSeqsk.Nm1, "TOKSK_NM1")
                        .BindDataColumn(enmSeqsk.Nm2, "TOKSK_NM2")
                        SetColSeqsk()
                    End With
                Case FK02.FK02Mode.Genba
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmGenba.TokskCd, "TOKSK_CD")
                        .BindDataColumn(enmGenba.GenbaCd, "GENBA_CD")
                        .BindDataColumn(enmGenba.Nm1, "GENBA_NM1")
                        .BindDataColumn(enmGenba.Nm2, "GENBA_NM2")
                        .BindDataColumn(enmGenba.Adr1, "ADR1")
                        .BindDataColumn(enmGenba.Adr2, "ADR2")
                        SetColGenba()
                    End With
                Case FK02.FK02Mode.Sirsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmSirsk.Cd, "SIRSK_CD")
                        .BindDataColumn(enmSirsk.Nm1, "SIRSK_NM1")
                        .BindDataColumn(enmSirsk.Nm2, "SIRSK_NM2")
                        SetColSirsk()
                    End With
                Case FK02.FK02Mode.Sihsk
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        ' Sihsk reads the same SIRSK_* columns and shares SetColSirsk with the
                        ' Sirsk branch.
                        .BindDataColumn(enmSihsk.Cd, "SIRSK_CD")
                        .BindDataColumn(enmSihsk.Nm1, "SIRSK_NM1")
                        .BindDataColumn(enmSihsk.Nm2, "SIRSK_NM2")
                        SetColSirsk()
                    End With
                Case FK02.FK02Mode.Nounyu
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmNounyu.Cd, "NOUNYU_CD")
                        .BindDataColumn(enmNounyu.Nm1, "NOUNYU_NM1")
                        .BindDataColumn(enmNounyu.Nm2, "NOUNYU_NM2")
                        SetColNounyu()
                    End With
                Case FK02.FK02Mode.Hin
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        ' The kana column (enmHin.Km) is not bound by this call.
                        .BindDataColumn(enmHin.Cd, "HIN_CD")
                        .BindDataColumn(enmHin.Nm, "HIN_NM")
                        SetColHin()
                    End With
                    ' Refreshes the picture panel for the new rows; passing Nothing works because
                    ' the handler never reads its arguments.
                    chkShowSyosai_CheckedChanged(Nothing, Nothing)
                Case FK02.FK02Mode.Hin_Multi
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        ' Hin_Multi binds the same way but skips the explicit panel refresh.
                        .BindDataColumn(enmHin.Cd, "HIN_CD")
                        .BindDataColumn(enmHin.Nm, "HIN_NM")
                        SetColHin()
                    End With
                Case FK02.FK02Mode.Tekiyou
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmTeki.Cd, "TEKI_CD")
                        .BindDataColumn(enmTeki.Nm, "TEKI_NM")
                        SetColTekiyou()
                    End With
                Case FK02.FK02Mode.Koza
                    With spdMain.ActiveSheet
                        .DataSource = m_ds.Tables(0)
                        .BindDataColumn(enmKoza.Cd, "KOZA_CD")
                        .BindDataColumn(enmKoza.Nm, "KOZA_NM")
                        .BindDataColumn(enmKoza.KozaSyuNm, "KOZA_SYU_NM")
                        .BindDataColumn(enmKoza.Kanameigi, "KANAMEIGI")
                        SetColKoza()
                    End With
            End Select

            If CInt(e.Result) <> -255 Then
            End If

            ' With results, focus goes to the sheet and OK is enabled. Otherwise focus returns to
            ' whichever of the three radio buttons is checked, with radBassuiNm as the fallback,
            ' and OK is disabled.
            If spdMain.ActiveSheet.Rows.Count > 0 Then
                Me.ActiveControl = spdMain
                btnOk.Enabled = True
                Return
            End If

            If radBassuiCd.Checked Then
                Me.ActiveControl = radBassuiCd
            ElseIf radBassuiKm.Checked Then
                Me.ActiveControl = radBassuiKm
            Else
                Me.ActiveControl = radBassuiNm
            End If
            btnOk.Enabled = False
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method where the error was caught, not where it was thrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Runs after every path through the Try, including both early returns, so the form is
            ' always re-enabled, the cursor reset and the progress display ended.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only updates the label beside the combo: index 0 reads 含む and every other index 始まる.
    ''' </summary>
    Private Sub cboBasyo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboBasyo.SelectedIndexChanged
        If cboBasyo.SelectedIndex = 0 Then
            lblFukumu.Text = "含む"
        Else
            lblFukumu.Text = "始まる"
        End If
    End Sub

    ''' <summary>
    ''' Acts only in item modes. In Hin_Multi the panel is shown whatever the check box says, while
    ''' in Hin it follows the box. Error text set by SetSyosai_Hin is shown by the Finally block.
    ''' </summary>
    Private Sub chkShowSyosai_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowSyosai.CheckedChanged
        Dim intRet, intHeight As Integer
        Dim strErrMsg As String = ""
        intHeight = Me.Height
        Try
            If Not (m_iniFK02Mode = FK02.FK02Mode.Hin) And Not (m_iniFK02Mode = FK02.FK02Mode.Hin_Multi) Then
                Return
            End If

            If chkShowSyosai.Checked OrElse m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                grpHinSyosai.Visible = True
                ' The picture is cleared before the lookup, so an empty sheet or a failed lookup
                ' leaves no stale image.
                picGazo.ImageLocation = ""
                If spdMain.ActiveSheet.RowCount = 0 Then
                    Return
                End If
                intRet = SetSyosai_Hin(strErrMsg)
                ' A negative result means SetSyosai_Hin filled strErrMsg; returning here lets
                ' Finally show it.
                If intRet < 0 Then
                    Return
                End If
            Else
                grpHinSyosai.Visible = False
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows the picture for the active sheet row. It returns 0 on success, or -255 with PO_ErrMsg
    ''' filled when anything throws, such as a DBNull GAZO_PATH that CStr cannot convert.
    ''' </summary>
    Private Function SetSyosai_Hin(ByRef PO_ErrMsg As String) As Integer
        Dim dr As DataRow
        Dim ds As DataSet = Nothing
        dr = Nothing
        Dim intRet As Integer = -255
        Try
            PO_ErrMsg = ""
            If m_ds IsNot Nothing AndAlso m_ds.Tables.Count > 0 Then
                ' The sheet's active row index is used directly as the table row index, so this
                ' relies on the sheet rows staying in the same order as m_ds.Tables(0).
                dr = m_ds.Tables(0).Rows(spdMain.ActiveSheet.ActiveRowIndex)
                If CStr(dr("GAZO_PATH")) = "" Then
                    picGazo.ImageLocation = ""
                Else
                    ' Builds a file URL from the converted picture directory plus the stored
                    ' relative path with backslashes turned to slashes; for example, a GAZO_PATH
                    ' of sub\a.jpg is appended as sub/a.jpg.
                    picGazo.ImageLocation = "file:///" & Com05.ConvertFilePath(FK01.gstrHIN_GAZO_DIR) & CStr(dr("GAZO_PATH")).Replace("\", "/")
                End If
            Else
                picGazo.ImageLocation = ""
            End If
            ' Focus goes back to the main sheet, so keyboard navigation continues there after the
            ' panel changes.
            Me.ActiveControl = spdMain
            intRet = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intRet
    End Function

    ''' <summary>
    ''' One handler serves all ten kana-row buttons and tells them apart by control name. The か, さ,
    ''' た and は rows also carry their voiced forms, and は adds the semi-voiced ones, so btnHa yields
    ''' 15 entries and btnYa only 3.
    ''' </summary>
    Private Sub btnA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMa.Click, btnHa.Click, btnYa.Click, btnNa.Click, btnRa.Click, btnTa.Click, btnWa.Click, btnSa.Click, btnKa.Click, btnAa.Click
        Dim strName As String = CType(sender, Control).Name
        Select Case strName
            Case "btnAa"
                Me.m_kensakuKana = New String() {"あ", "い", "う", "え", "お"}
            Case "btnKa"
                Me.m_kensakuKana = New String() {"か", "き", "く", "け", "こ", "が", "ぎ", "ぐ", "げ", "ご"}
            Case "btnSa"
                Me.m_kensakuKana = New String() {"さ", "し", "す", "せ", "そ", "ざ", "じ", "ず", "ぜ", "ぞ"}
            Case "btnTa"
                Me.m_kensakuKana = New String() {"た", "ち", "つ", "て", "と", "だ", "ぢ", "づ", "で", "ど"}
            Case "btnNa"
                Me.m_kensakuKana = New String() {"な", "に", "ぬ", "ね", "の"}
            Case "btnHa"
                Me.m_kensakuKana = New String() {"は", "ひ", "ふ", "へ", "ほ", "ば", "び", "ぶ", "べ", "ぼ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ"}
            Case "btnMa"
                Me.m_kensakuKana = New String() {"ま", "み", "む", "め", "も"}
            Case "btnYa"
                Me.m_kensakuKana = New String() {"や", "ゆ", "よ"}
            Case "btnRa"
                Me.m_kensakuKana = New String() {"ら", "り", "る", "れ", "ろ"}
            Case "btnWa"
                Me.m_kensakuKana = New String() {"わ", "を", "ん"}
        End Select
        ' Starts the search with the third argument True; the set stays in m_kensakuKana until the
        ' completion handler clears it.
        btnSearch_Click(Nothing, Nothing, True)
    End Sub

    ''' <summary>
    ''' The letter is the last character of the button name, so btnAlphaQ gives {"Q", "q"}; this
    ''' depends on every button name ending in its letter.
    ''' </summary>
    Private Sub btnAlphaA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAlphaA.Click, btnAlphaB.Click, btnAlphaC.Click, btnAlphaD.Click, btnAlphaE.Click, btnAlphaF.Click, btnAlphaG.Click, btnAlphaH.Click, btnAlphaI.Click, btnAlphaJ.Click, btnAlphaK.Click, btnAlphaL.Click, btnAlphaM.Click, btnAlphaN.Click, btnAlphaO.Click, btnAlphaP.Click, btnAlphaQ.Click, btnAlphaR.Click, btnAlphaS.Click, btnAlphaT.Click, btnAlphaU.Click, btnAlphaV.Click, btnAlphaW.Click, btnAlphaX.Click, btnAlphaY.Click, btnAlphaZ.Click
        Dim strName As String = CType(sender, Control).Name
        Dim strLower As String
        Dim strUpper As String = strName.Substring(strName.Length - 1, 1)
        strLower = strUpper.ToLower()
        Me.m_kensakuKana = New String() {strUpper, strLower}
        btnSearch_Click(Nothing, Nothing, True)
    End Sub

    ''' <summary>
    ''' Digits follow the same naming rule: btnNum7 gives the single entry "7".
    ''' </summary>
    Private Sub btnNum0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNum6.Click, btnNum5.Click, btnNum7.Click, btnNum4.Click, btnNum8.Click, btnNum3.Click, btnNum9.Click, btnNum2.Click, btnNum1.Click, btnNum0.Click
        Dim strName As String = CType(sender, Control).Name
        Dim strNum As String = strName.Substring(strName.Length - 1, 1)
        Me.m_kensakuKana = New String() {strNum}
        btnSearch_Click(Nothing, Nothing, True)
    End Sub

    ''' <summary>
    ''' Shows or hides the ten kana-row buttons; showing any group also makes the toggle button
    ''' visible.
    ''' </summary>
    Private Sub ChangeVisible_btnAa(ByVal PI_visible As Boolean)
        If PI_visible And Not btnKanaHenko.Visible Then
            btnKanaHenko.Visible = True
        End If
        btnAa.Visible = PI_visible
        btnKa.Visible = PI_visible
        btnSa.Visible = PI_visible
        btnTa.Visible = PI_visible
        btnNa.Visible = PI_visible
        btnHa.Visible = PI_visible
        btnMa.Visible = PI_visible
        btnYa.Visible = PI_visible
        btnRa.Visible = PI_visible
        btnWa.Visible = PI_visible
    End Sub

    Private Sub ChangeVisible_btnAlpha(ByVal PI_visible As Boolean)
        If PI_visible And Not btnKanaHenko.Visible Then
            btnKanaHenko.Visible = True
        End If
        ' Letter buttons are moved to the kana buttons' row before being shown, so the groups
        ' share one spot and only one group shows at a time.
        If PI_visible Then
            btnAlphaA.Top = btnAa.Top
            btnAlphaB.Top = btnAa.Top
            btnAlphaC.Top = btnAa.Top
            btnAlphaD.Top = btnAa.Top
            btnAlphaE.Top = btnAa.Top
            btnAlphaF.Top = btnAa.Top
            btnAlphaG.Top = btnAa.Top
            btnAlphaH.Top = btnAa.Top
            btnAlphaI.Top = btnAa.Top
            btnAlphaJ.Top = btnAa.Top
            btnAlphaK.Top = btnAa.Top
            btnAlphaL.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaM.Top = btnAa.Top
            btnAlphaN.Top = btnAa.Top
            btnAlphaO.Top = btnAa.Top
            btnAlphaP.Top = btnAa.Top
            btnAlphaQ.Top = btnAa.Top
            btnAlphaR.Top = btnAa.Top
            btnAlphaS.Top = btnAa.Top
            btnAlphaT.Top = btnAa.Top
            btnAlphaU.Top = btnAa.Top
            btnAlphaV.Top = btnAa.Top
            btnAlphaW.Top = btnAa.Top
            btnAlphaX.Top = btnAa.Top
            btnAlphaY.Top = btnAa.Top
            btnAlphaZ.Top = btnAa.Top
        End If
        btnAlphaA.Visible = PI_visible
        btnAlphaB.Visible = PI_visible
        btnAlphaC.Visible = PI_visible
        btnAlphaD.Visible = PI_visible
        btnAlphaE.Visible = PI_visible
        btnAlphaF.Visible = PI_visible
        btnAlphaG.Visible = PI_visible
        btnAlphaH.Visible = PI_visible
        btnAlphaI.Visible = PI_visible
        btnAlphaJ.Visible = PI_visible
        btnAlphaK.Visible = PI_visible
        btnAlphaL.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        btnAlphaM.Visible = PI_visible
        btnAlphaN.Visible = PI_visible
        btnAlphaO.Visible = PI_visible
        btnAlphaP.Visible = PI_visible
        btnAlphaQ.Visible = PI_visible
        btnAlphaR.Visible = PI_visible
        btnAlphaS.Visible = PI_visible
        btnAlphaT.Visible = PI_visible
        btnAlphaU.Visible = PI_visible
        btnAlphaV.Visible = PI_visible
        btnAlphaW.Visible = PI_visible
        btnAlphaX.Visible = PI_visible
        btnAlphaY.Visible = PI_visible
        btnAlphaZ.Visible = PI_visible
    End Sub

    Private Sub ChangeVisible_btnNum(ByVal PI_visible As Boolean)
        If PI_visible And Not btnKanaHenko.Visible Then
            btnKanaHenko.Visible = True
        End If
        ' Digit buttons take the kana row's vertical position in the same way.
        If PI_visible Then
            btnNum0.Top = btnAa.Top
            btnNum1.Top = btnAa.Top
            btnNum2.Top = btnAa.Top
            btnNum3.Top = btnAa.Top
            btnNum4.Top = btnAa.Top
            btnNum5.Top = btnAa.Top
            btnNum6.Top = btnAa.Top
            btnNum7.Top = btnAa.Top
            btnNum8.Top = btnAa.Top
            btnNum9.Top = btnAa.Top
        End If
        btnNum0.Visible = PI_visible
        btnNum1.Visible = PI_visible
        btnNum2.Visible = PI_visible
        btnNum3.Visible = PI_visible
        btnNum4.Visible = PI_visible
        btnNum5.Visible = PI_visible
        btnNum6.Visible = PI_visible
        btnNum7.Visible = PI_visible
        btnNum8.Visible = PI_visible
        btnNum9.Visible = PI_visible
    End Sub

    ''' <summary>
    ''' Cycles the groups from kana to letters to digits and back to kana, judging the current group
    ''' by which first button is visible; if neither kana nor letters are showing, the digit branch
    ''' runs.
    ''' </summary>
    Private Sub btnKanaHenko_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKanaHenko.Click
        If btnAa.Visible Then
            ChangeVisible_btnAa(False)
            ChangeVisible_btnAlpha(True)
        ElseIf btnAlphaA.Visible Then
            ChangeVisible_btnAlpha(False)
            ChangeVisible_btnNum(True)
        Else
            ChangeVisible_btnNum(False)
            ChangeVisible_btnAa(True)
        End If
    End Sub

    ''' <summary>
    ''' Appends the chosen item to the multi-select list. With no PI_tanpinList, one row gets an
    ''' empty KANRI_NO; otherwise the item row is copied once per list entry, each copy taking that
    ''' entry's KANRI_NO.
    ''' </summary>
    Private Sub AddRow_spdSub(ByRef PI_hinDr As DataRow, ByRef PI_tanpinList As List(Of FK02.gtypTanpin_Rec))
        Dim intEndRow, intStartRow As Integer
        Dim strErrMsg As String = ""
        Try
            Dim i, j As Integer
            btnKettei.Enabled = True
            ' The old row count marks where new rows start, and only that range is then written to
            ' the sub sheet. For example, 3 existing rows and a 2-entry list add rows 3 and 4, and
            ' the sheet grows to 5 rows.
            intStartRow = m_dtHinMulti.Rows.Count
            If PI_tanpinList Is Nothing Then
                ' ImportRow copies values by column name, so m_dtHinMulti needs HIN_CD, HIN_NM and
                ' KANRI_NO for the lines below.
                m_dtHinMulti.ImportRow(PI_hinDr)
                m_dtHinMulti.Rows(m_dtHinMulti.Rows.Count - 1)("KANRI_NO") = ""
            Else
                For i = 0 To PI_tanpinList.Count - 1
                    m_dtHinMulti.ImportRow(PI_hinDr)
                    m_dtHinMulti.Rows(m_dtHinMulti.Rows.Count - 1)("KANRI_NO") = PI_tanpinList(i).KANRI_NO
                Next
            End If
            intEndRow = m_dtHinMulti.Rows.Count - 1

            spdSub_Sheet1.RowCount = m_dtHinMulti.Rows.Count
            With spdSub_Sheet1
                For j = intStartRow To intEndRow
                    .Cells(j, enmHinSub.HinCd).Text = CStr(m_dtHinMulti.Rows(j)("HIN_CD")).Trim()
                    .Cells(j, enmHinSub.HinNm).Text = CStr(m_dtHinMulti.Rows(j)("HIN_NM")).Trim()
                    .Cells(j, enmHinSub.KanriNo).Text = CStr(m_dtHinMulti.Rows(j)("KANRI_NO")).Trim()
                Next
            End With
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any error the dialog is ended with Abort as well as the message.
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A double-click deletes the active row by replaying the Delete key path.
    ''' </summary>
    Private Sub spdSub_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spdSub.CellDoubleClick
        If 0 <= spdSub_Sheet1.ActiveRowIndex Then
            spdSub_KeyDown(sender, New KeyEventArgs(Keys.Delete))
        End If
    End Sub

    Private Sub spdSub_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles spdSub.KeyDown
        Dim strErrMsg As String = ""
        Try
            Dim intRow As Integer
            Select Case e.KeyCode
                Case Keys.Delete
                    intRow = spdSub_Sheet1.ActiveRowIndex
                    ' The same index is removed from the table and the sheet, keeping them aligned
                    ' row for row; an index outside the table removes nothing.
                    If 0 <= intRow AndAlso intRow < m_dtHinMulti.Rows.Count Then
                        m_dtHinMulti.Rows.RemoveAt(intRow)
                        spdSub_Sheet1.Rows.Remove(intRow, 1)
                    End If
                    ' Once the list is empty, btnKettei stays disabled until AddRow_spdSub enables
                    ' it again.
                    If m_dtHinMulti.Rows.Count = 0 Then
                        btnKettei.Enabled = False
                    End If
                    ' Marking Delete as handled keeps the sheet from also applying its own Delete
                    ' handling.
                    e.Handled = True
            End Select
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub spdSub_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spdSub.CellClick
    End Sub

End Class

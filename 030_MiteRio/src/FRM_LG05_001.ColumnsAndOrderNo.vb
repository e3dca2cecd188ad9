' Supplies part of the report form: column and mode enumerations, a routine that draws the grid
' borders of one output block on the XlsxReport1 sheet, forwarding of report-library errors, and
' the behaviour of the order-number box txtJyuNo. Opening the box's drop-down or pressing Space or
' F4 runs the selection screen FK03Jyu.ShowSansyo and copies the chosen order number back into the
' box. Leaving the box trims and right-aligns it. PrintKeisen reads m_Design_Cols,
' m_Design_StartRow, m_Design_Rows and m_xlsOutRowCount, so these must describe the current output
' position before it is called.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LG05_001
    Inherits MiteRio.FRM_COM01_001

    ''帳票の処理内容対応フラグ(内部処理用)
    Private Enum MyMode
        InitErr = 0    '初期化エラー
        Init = 1    '初期表示
        Hyoji = 2     '表示
    End Enum

    '印刷モード
    Private Enum enmSht As Integer
        Mi = 0          '未印刷
        Sumi = 1          '印刷済
    End Enum
    ''' <summary>
    ''' Column positions numbered 0 through 22, one per value from JdataNo to KensyuNo.
    ''' </summary>
    Private Enum enmCol As Integer
        JdataNo = 0
        JmeiSeq = 1
        SyukkaNo = 2
        KensyuDataNo = 3
        TokskCd = 4
        TokskRm = 5
        HinCd = 6
        HinRm = 7
        ZanSur = 8
        StartYmd = 9
        SyukkaSur = 10
        HenkZan_Syukka = 11
        HinSyuRm = 12
        SoukoRm = 13
        Tanka = 14
        UriZeioff = 15
        HenkYoteiYmd = 16
        JyuNo = 17
        KensyuYmd = 18
        EndYmd = 19
        HenkSur = 20
        MessonSur = 21
        KensyuNo = 22
    End Enum


    '------------------------------------------------------------------------------------------------------------------

    '''<summary>
    '''長方形の罫線を格子印刷
    '''</summary>
    '''<param name="PI_topBold">上端を太線とする or 表内に格子を入れる</param>
    '''<returns>0:成功, 他:失敗</returns>
    '''<remarks></remarks>
    Private Function PrintKeisen(Optional ByVal PI_topBold As Boolean = False) As Integer

        Dim strErrMsg As String = ""
        Dim lngFnc_Ret As Integer = -255
        Try

            With Me.XlsxReport1

                Dim LT As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim Lm As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Medium

                '表囲い PrintHyou
                Dim PC_tStart As Integer = 1                                              '表開始列'
                ' The block spans columns 1 to m_Design_Cols and starts on the row reached so far:
                ' with m_Design_StartRow 5, m_xlsOutRowCount 1 and m_Design_Rows 3, rows 5 to 7
                ' are bordered.
                Dim PC_tEnd As Integer = PC_tStart + Me.m_Design_Cols - 1                 '表終了列'
                Dim PR_tStart As Integer = Me.m_Design_StartRow + Me.m_xlsOutRowCount - 1 '見出しのスタート行に合わせる
                Dim PR_tEnd As Integer = PR_tStart + (Me.m_Design_Rows - 1)               '表、終了行' 品区分合計行をベース行とするため Me.m_Design_Rows - 1 

                ' When PI_topBold is set, only a medium top line separates the block and no inner
                ' vertical lines are drawn; otherwise every cell gets a thin right edge and the
                ' first row gets a thin top.
                If PI_topBold Then

                    .Pos(PC_tStart, PR_tStart, PC_tEnd, PR_tStart).Attr.LineTop(Lm, AdvanceSoftware.VBReport.xlColor.Black)                     '区切り行に罫線(点プリントがないところ)
                Else

                    .Pos(PC_tStart, PR_tStart, PC_tEnd, PR_tEnd).Attr.LineRight(LT, AdvanceSoftware.VBReport.xlColor.Black)                 ' 表内の縦罫線
                    .Pos(PC_tStart, PR_tStart, PC_tEnd, PR_tStart).Attr.LineTop(LT, AdvanceSoftware.VBReport.xlColor.Black)                 ' 表内の横罫線
                End If
                ' Bottom, left and right outer edges are drawn in thin lines in both cases.
                .Pos(PC_tStart, PR_tEnd, PC_tEnd, PR_tEnd).Attr.LineBottom(LT, AdvanceSoftware.VBReport.xlColor.Black)                  ' 表内の横罫線
                .Pos(PC_tStart, PR_tStart, PC_tStart, PR_tEnd).Attr.LineLeft(LT, AdvanceSoftware.VBReport.xlColor.Black)                ' 表左側半分罫線(項目側)
                .Pos(PC_tEnd, PR_tStart, PC_tEnd, PR_tEnd).Attr.LineRight(LT, AdvanceSoftware.VBReport.xlColor.Black)                   ' 表右側半分罫線(項目側)

            End With
            ' Zero reports success; any exception leaves -255 and shows its message in Finally.
            lngFnc_Ret = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method that failed.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return lngFnc_Ret
    End Function

    ''' <summary>
    ''' Hands every error raised by the report component to the shared judging routine.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    Private Sub txtJyuNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtJyuNo.DropDownOpening

        ' Cancels the editor's own drop-down and replays it as an F4 key press, so both paths open
        ' the same selection screen.
        e.Cancel = True

        '　候補の画面を呼び出す
        txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))

    End Sub

    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNo.KeyDown
        Dim strErrMsg As String = ""

        Try
            Dim s = CType(sender, Ctl_GcColorText)

            ' A read-only box ignores the keys, so no selection screen opens.
            If CType(s, EditBase).ReadOnly Then Exit Sub

            Dim v_cMeisai_Sel As New List(Of FK03Jyu.gtypFK03Jyu)      '一覧の選択行(可変)

            Select Case e.KeyCode

                Case Keys.Space, Keys.F4

                    ' Marks the key as handled so the editor does not also act on Space or F4.
                    e.Handled = True

                    Dim iRet As Integer

                    '   参照（受注）
                    iRet = FK03Jyu.ShowSansyo(Me, v_cMeisai_Sel,
                                      FK03Jyu.genmFK03InitialCond_SyukkaFl.Any,
                                      False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                    ' Only a zero return is taken as a confirmed choice; the first selected row
                    ' supplies JYU_NO.
                    If iRet = 0 Then
                        s.Text = v_cMeisai_Sel.Item(0).JYU_NO
                    End If

            End Select

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub txtJyuNo_Validated(sender As Object, e As EventArgs) Handles txtJyuNo.Validated

        ' Trims first, then pads on the left to a width of 9: "123" becomes six spaces followed by
        ' "123"; text longer than 9 is kept whole.
        txtJyuNo.Text = Trim(txtJyuNo.Text)
        txtJyuNo.Text = String.Format("{0, " & 9 & "}", txtJyuNo.Text)

    End Sub

End Class

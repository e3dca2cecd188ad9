' Shows one maintenance-completion history entry at a time from m_Rireki, chosen by the index
' m_nRirekiPos. SubMoveBtnSyori moves that index with the first, previous, next and last buttons,
' then calls RefreshRireki. RefreshRireki copies the entry's header values into labels, fills the
' spread through SetSpdFromList, and sets the navigation button fonts. SetSpdFromList first makes
' SpdResizeRowCount fit the spread to DanSuu rows per detail line, then writes each field at the
' row and column given by m_SpdInfo.Fld. The functions return 0 on success, or -255 with the
' message in PO_ErrMsg.
Partial Public Class MaintenanceHistoryForm
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblInpManRm As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents lblDenYmd As System.Windows.Forms.Label
    Friend WithEvents lblMntPgId As System.Windows.Forms.Label
    Friend WithEvents lblMntPcNm As System.Windows.Forms.Label
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents lblGokeiKin As System.Windows.Forms.Label
    Friend WithEvents pnlRireki As System.Windows.Forms.Panel

    '--- Ｍｙ構造体 ---
    Private Structure HistoryRecord
        ''' <summary>
        ''' One entry of m_Rireki. It holds the header values shown in labels, the D53_ values shown
        ''' in the lblKensyu, lblHenk and lblLeaseEnd labels, LOG_FL, which picks the log-kind
        ''' caption, and Bd, the detail lines written to the spread.
        ''' </summary>
        Dim KAISYA_CD As String
        Dim SEIBI_DATA_NO As Integer
        Dim SEIBI_NO As Integer
        Dim SEIBI_YMD As String         '整備日
        Dim SOUKO_CD As String          '倉庫
        Dim SOUKO_RM As String
        Dim TAN_CD As String            '担当者
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String         '事業所
        Dim JIGYOU_RM As String
        Dim TEKI_CD As String            ' 摘要
        Dim TEKI_NM As String
        Dim DENHA_FL As Integer
        Dim LOG_FL As FKDef.genmLogKbn   'ログ種別
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer
        ''--- ｳﾁﾜ明細 ---
        Dim D53_KENSYU_NO As Integer                               '検収No
        Dim D53_SOUKO_CD As String
        Dim D53_SOUKO_RM As String
        Dim D53_HENK_YMD As String                         '返却日
        Dim D53_LEASE_END_YMD As String                         'ﾘｰｽ期間(未サポート）
        Dim D53_KENSYU_YMD As String                             '検収日
        ''--- 明細情報 ---
        Dim Bd As List(Of MaintenanceBody)

    End Structure

    Private Enum MyMode
        InitErr = 0         '初期化エラー
        KeyInp              'キー項目入力(初期状態)
        RirekiDsp           '更新履歴照会
        QuickDsp
    End Enum

    ''' <summary>
    ''' Each value is used with CInt as an index into m_SpdInfo.Fld. HIN_CD through
    ''' SYANAI_SEIBI_3_SUR take 0 to 7, Count_Dsp and Dummy are both 8, and Count_All is 9.
    ''' </summary>
    Private Enum fldId
        HIN_CD = 0
        HIN_NM
        KIKAKU
        SUR
        BIKOU
        SYANAI_SEIBI_1_SUR
        SYANAI_SEIBI_2_SUR
        SYANAI_SEIBI_3_SUR

        Count_Dsp
        Dummy = Count_Dsp
        Count_All
    End Enum
    '--- 明細情報 ---
    Private Structure MaintenanceBody
        ''' <summary>
        ''' One detail line. SetSpdFromList writes HIN_CD through SYANAI_SEIBI_3_SUR to the spread,
        ''' and the sequence and data-number fields are not written there.
        ''' </summary>
        Dim HIN_CD As String
        Dim HIN_NM As String
        Dim KIKAKU As String
        Dim SUR As Decimal
        Dim BIKOU As String
        Dim SEIBI_MEI_SEQ As Integer
        Dim KENSYU_DATA_NO As Integer
        Dim KENSYU_MEI_SEQ As Integer
        Dim SYANAI_SEIBI_1_SUR As Decimal
        Dim SYANAI_SEIBI_2_SUR As Decimal
        Dim SYANAI_SEIBI_3_SUR As Decimal
    End Structure

    'ボタンフォントサイズ設定用変数

    '--- 更新履歴表示項目の更新 ---
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        Dim wHd As HistoryRecord

        ' Returns 0 once the labels, spread and button fonts show m_Rireki(m_nRirekiPos).
        ' Otherwise it returns -255 with PO_ErrMsg set. An index outside the list, including any
        ' index into an empty m_Rireki, throws from Item and is reported through the Catch.
        RefreshRireki = -255
        PO_ErrMsg = ""

        Try

            ' List.Item returns a copy of the structure, so wHd is read-only in effect here;
            ' changing it would not alter m_Rireki.
            wHd = m_Rireki.Item(m_nRirekiPos)

            Me.lblDenYmd.Text = Com06.ToYMDFormat(wHd.SEIBI_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            Me.lblSoukoCd.Text = wHd.SOUKO_CD
            Me.lblSoukoRm.Text = wHd.SOUKO_RM
            Me.lblTanCd.Text = wHd.TAN_CD
            Me.lblTanRm.Text = wHd.TAN_RM
            Me.lblJigyouRm.Text = wHd.JIGYOU_RM
            Me.lblTekiCd.Text = wHd.TEKI_CD
            Me.lblTekiNm1.Text = wHd.TEKI_NM
            Me.lblKensyuSoukoCd.Text = wHd.D53_SOUKO_CD
            Me.lblKensyuSoukoRm.Text = wHd.D53_SOUKO_RM
            Me.lblHenkYmd.Text = Com06.ToYMDFormat(wHd.D53_HENK_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            Me.lblLeaseEndYmd.Text = Com06.ToYMDFormat(wHd.D53_LEASE_END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            Me.lblKensyuYmd.Text = Com06.ToYMDFormat(wHd.D53_KENSYU_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

            ' After the copied values reach the labels, wHd is cleared, and the remaining reads go
            ' to m_Rireki.Item directly.
            wHd = Nothing

            '--- 明細表示 ---
            If SetSpdFromList(m_Rireki.Item(m_nRirekiPos).Bd, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' The label is one-based, so index 0 shows 1.
            Me.lblRirekiPos.Text = CStr(m_nRirekiPos + 1)
            Me.lblInpManRm.Text = m_Rireki.Item(m_nRirekiPos).INPMAN_RM
            ' MNT_YMD is reformatted to include seconds only when it parses as a date. Otherwise
            ' its stored text is shown unchanged.
            If IsDate(m_Rireki.Item(m_nRirekiPos).MNT_YMD) Then
                Me.lblMntYmd.Text = Format(CDate(m_Rireki.Item(m_nRirekiPos).MNT_YMD), "yyyy/MM/dd HH:mm:ss")
            Else
                Me.lblMntYmd.Text = m_Rireki.Item(m_nRirekiPos).MNT_YMD
            End If
            With Me.lblLogFl
                ' LOG_FL values outside the four known kinds show "(不明)" in black rather than
                ' raising an error.
                Select Case m_Rireki.Item(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.CURRENT
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Bold marks a direction that can still move. With 3 entries at index 0, First and
            ' Previous are plain while Next and Last are bold; at index 2 it is the reverse, and
            ' with a single entry all four are plain.
            If m_nRirekiPos > 0 Then
                Me.btnMoveFirst.Font = m_fntBold
                Me.btnMovePrevious.Font = m_fntBold
            Else
                Me.btnMoveFirst.Font = m_fntUnBold
                Me.btnMovePrevious.Font = m_fntUnBold
            End If

            If m_nRirekiPos < m_Rireki.Count - 1 Then
                Me.btnMoveLast.Font = m_fntBold
                Me.btnMoveNext.Font = m_fntBold
            Else
                Me.btnMoveLast.Font = m_fntUnBold
                Me.btnMoveNext.Font = m_fntUnBold
            End If

            Me.lblMntPgId.Text = m_Rireki.Item(m_nRirekiPos).MNT_PG_ID
            Me.lblMntPcNm.Text = m_Rireki.Item(m_nRirekiPos).MNT_PC_NM

            RefreshRireki = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & _
                        vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    '***************************************************************************
    '*	機能	: Spread Reset
    '*	引数	:IN
    '*			:OUT
    '*			:IN/OUT
    '*	備考	:
    '***************************************************************************
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of MaintenanceBody), ByRef PO_ErrMsg As String) As Integer

        ' PI_Bd must be the Bd of m_Rireki(m_nRirekiPos), because SpdResizeRowCount sizes the
        ' spread from that entry rather than from PI_Bd.
        SetSpdFromList = -255
        PO_ErrMsg = ""

        Dim i As Integer, wR As Integer
        With m_SpdInfo

            Try
                If SpdResizeRowCount(PO_ErrMsg) <> 0 Then
                    Exit Try
                End If

                For i = 0 To PI_Bd.Count - 1
                    ' Each detail line takes DanSuu spread rows. With DanSuu 2, line i = 3 starts
                    ' at row 6, each field goes to row 6 plus its Dan in column Retu, and the row
                    ' header of row 6 shows 4.
                    wR = i * .DanSuu
                    Me.spd1_Main.RowHeader.Cells(wR, 0).Value = i + 1
                    '
                    SetCellValue_String(Me.spd1_Main, wR + .Fld(CInt(fldId.HIN_CD)).Dan, .Fld(CInt(fldId.HIN_CD)).Retu, PI_Bd.Item(i).HIN_CD, False)
                    SetCellValue_String(Me.spd1_Main, wR + .Fld(CInt(fldId.HIN_NM)).Dan, .Fld(CInt(fldId.HIN_NM)).Retu, PI_Bd.Item(i).HIN_NM, False)
                    SetCellValue_String(Me.spd1_Main, wR + .Fld(CInt(fldId.KIKAKU)).Dan, .Fld(CInt(fldId.KIKAKU)).Retu, PI_Bd.Item(i).KIKAKU, False)
                    SetCellValue_Decimal(Me.spd1_Main, wR + .Fld(CInt(fldId.SUR)).Dan, .Fld(CInt(fldId.SUR)).Retu, PI_Bd.Item(i).SUR, False)
                    SetCellValue_String(Me.spd1_Main, wR + .Fld(CInt(fldId.BIKOU)).Dan, .Fld(CInt(fldId.BIKOU)).Retu, PI_Bd.Item(i).BIKOU, False)
                    SetCellValue_Decimal(Me.spd1_Main, wR + .Fld(CInt(fldId.SYANAI_SEIBI_1_SUR)).Dan, .Fld(CInt(fldId.SYANAI_SEIBI_1_SUR)).Retu, PI_Bd.Item(i).SYANAI_SEIBI_1_SUR, False)
                    SetCellValue_Decimal(Me.spd1_Main, wR + .Fld(CInt(fldId.SYANAI_SEIBI_2_SUR)).Dan, .Fld(CInt(fldId.SYANAI_SEIBI_2_SUR)).Retu, PI_Bd.Item(i).SYANAI_SEIBI_2_SUR, False)
                    SetCellValue_Decimal(Me.spd1_Main, wR + .Fld(CInt(fldId.SYANAI_SEIBI_3_SUR)).Dan, .Fld(CInt(fldId.SYANAI_SEIBI_3_SUR)).Retu, PI_Bd.Item(i).SYANAI_SEIBI_3_SUR, False)
                Next
                SetSpdFromList = 0

            Catch ex As Exception
                Dim st As StackFrame = New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & _
                            vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            End Try

        End With

    End Function

    '***************************************************************************
    '*	機能	: 明細行数の調整
    '*	引数	:IN
    '*			:OUT
    '*			:IN/OUT
    '*	備考	:
    '***************************************************************************
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        ' Fits spd1_Main to exactly Bd.Count × DanSuu rows for the current entry. For example, 5
        ' lines at DanSuu 2 need 10 rows: a 14-row spread is cut to 10, and a 6-row spread gets
        ' rows added starting at index 6.
        SpdResizeRowCount = -255
        PO_ErrMsg = ""

        Try
            Dim RowCount As Integer = Me.spd1_Main.RowCount
            Dim iCalRowCnt As Integer = m_Rireki.Item(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu
            ' Surplus rows are dropped by lowering RowCount, and equal counts leave the spread
            ' untouched.
            If RowCount > iCalRowCnt Then
                Me.spd1_Main.RowCount = iCalRowCnt
            ElseIf RowCount < iCalRowCnt Then
                Dim i As Integer = RowCount
                ' The loop advances only because AddNewRow enlarges spd1_Main. After each call, i
                ' is re-read from RowCount rather than incremented.
                Do While i < iCalRowCnt
                    '罫線を引き方
                    AddNewRow(m_SpdInfo, Me.spd1_Main, i, cellBorderType.Meisai_Top, Nothing)
                    With Me.spd1_Main
                        'チラつき防止：明細クリア処理の背景色固定化
                        .Cells(i, 0, i, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(i + 1, 0, i + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    i = Me.spd1_Main.RowCount
                Loop
            End If

            SpdResizeRowCount = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & _
                        vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Matches the passed button by control Name and moves m_nRirekiPos, then redraws through
    ''' RefreshRireki. A press that cannot change the index beeps and skips the redraw, for example
    ''' Next at index 2 of 3 entries. Errors from here or from RefreshRireki are shown in a message
    ''' box.
    ''' </summary>
    Private Sub SubMoveBtnSyori( _
    ByVal PI_Button As Button _
    )

        Dim ErrMsg As String = ""

        Try
            Select Case PI_Button.Name
                Case Me.btnMoveFirst.Name
                    ' First only counts as a move when the index is not already 0, so pressing it
                    ' at the start beeps just as Previous does.
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep()
                        Exit Try
                    End If
                Case Me.btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep()
                        Exit Try
                    End If
                Case Me.btnMoveNext.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep()
                        Exit Try
                    End If
                Case Me.btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep()
                        Exit Try
                    End If
                ' Buttons with any other name leave the index unchanged, skip the redraw and show
                ' nothing.
                Case Else
                    Exit Try
            End Select

            ' The return code is not checked here; a failure shows up as a non-empty ErrMsg, which
            ' the Finally block displays.
            RefreshRireki(ErrMsg)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & _
                vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            If ErrMsg <> "" Then
                ' The title literal has the same text as C_MSGBOX_TITLE in MDL_Main.
                MessageBox.Show(ErrMsg, "整備完了更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

#Region " 基幹業務メンバ "

#Region " 基幹処理 バックグラウンド起動 "

    '--- Delegate ---
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    Private Enum bgKickType
        Empty = 0
    End Enum
    '(非同期)環伝ＤＢ登録等結果ｺｰﾄﾞ
    Private Enum bgKickResult
        Ok = 0     '登録：正常終了
        Err = 1     '登録：異常終了
    End Enum

    '--- Ｍｙ構造体 ---
    Private Structure typBgKickInfo
        ''' <summary>
        ''' Describes one background launch: the program to start and its command line, followed by
        ''' result fields that are filled after the attempt.
        ''' </summary>
        Dim TaskType As bgKickType
        Dim TagerPdId As String
        Dim ExeFullPath As String    '起動ファイルパス
        Dim ExeCmdLine As String     '起動ファイルコマンドライン
        '--- 結果 ---
        Dim DoujiHtuIdx As Integer
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        '***************************************************************************
        '*機能   |初期化
        '***************************************************************************
        Public Sub Initialize()
            ' A new structure starts with Nothing strings and DoujiHtuIdx 0. Initialize replaces
            ' these with empty strings, False flags, the Empty task type and DoujiHtuIdx -1.
            TaskType = bgKickType.Empty
            TagerPdId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
#End Region

#End Region

End Class

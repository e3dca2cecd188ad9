Imports LornefenCommonLib
Imports Common
Imports Com

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001
    '=========================================================================
    '　List of class level variable
    '=========================================================================

    '画面のInitializeComponent で利用されるコントロールを定義します

    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer
        ' Reads the input-item definitions for this company and, for each listed item name, takes
        ' the matching header control out of the tab order or flags the matching grid field as
        ' skipped; 0 means success, -255 failure with a message in PO_ErrMsg.
        Const FUNCTION_NAME = "SkipSetting_By_C11_KOUMOKU"

        ' Assigning the function name sets the default result, so any exit by Exit Try or by an
        ' exception returns -255 unless a Return runs first.
        SkipSetting_By_C11_KOUMOKU = -255

        Dim s_Str As String
        Dim dsList As DataSet = Nothing

        Try
            ' 初期設定
            PO_ErrMsg = ""

            s_Str = ""
            s_Str &= "SELECT"
            s_Str &= " A.* "
            s_Str &= "FROM"
            s_Str &= " C11_KOUMOKU AS A "   '--入力項目定義情報          (ms)
            s_Str &= "WHERE"
            s_Str &= " A.DEN_BNR_CD = '5' AND"
            s_Str &= " A.CHECK_FL = 1 AND"
            s_Str &= " A.SIYO_KBN = 1 AND"
            ' Doubling single quotes keeps a company code that contains an apostrophe inside the
            ' SQL literal instead of ending it early.
            s_Str &= " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '検索
            dsList = New DataSet
            ' ExecuteAdapter fills dsList. Only the Ok result walks the rows of its first table;
            ' Inv and any other result skip the loop.
            Select Case gcnnMain.ExecuteAdapter(s_Str, dsList, "")
                Case Com01Def.Com01Err.Ok
                    ' 行ループ
                    For i As Integer = 0 To dsList.Tables(0).Rows.Count - 1
                        ' The item name is matched after trimming spaces, so padded values from
                        ' the table still hit a Case. Names with no Case are ignored, and a
                        ' repeated name just sets the same flag again.
                        Select Case Trim(dsList.Tables(0).Rows(i)("KOUMOKU"))
                            Case "SIME_TYPE"
                                ' Header controls are skipped by clearing TabStop, so Tab moves
                                ' past them but they can still be clicked.
                                cboSimeType.TabStop = False
                            Case "TAX_PROC_FL"
                                cboTaxProcFl.TabStop = False
                            Case "TOKSK_NM1"
                                txtTokskNm1.TabStop = False
                            Case "TOKSK_NM2"
                                txtTokskNm2.TabStop = False
                            Case "KEIJO_FL"
                                chkKeijoFl.TabStop = False
                            Case "DEN_YMD"
                                txtDenYmd.TabStop = False
                            Case "SIME_YMD"
                                txtSimeYmd.TabStop = False
                            Case "GENBA_CD"
                                txtGenbaCd.TabStop = False
                            Case "GENBA_NM1"
                                txtGenbaNm1.TabStop = False
                            Case "GENBA_NM2"
                                txtGenbaNm2.TabStop = False
                            Case "POST_NO"
                                txtPostNo.TabStop = False
                            Case "ADR1"
                                txtAdr1.TabStop = False
                            Case "ADR2"
                                txtAdr2.TabStop = False
                            Case "TELNO"
                                txtTelNo.TabStop = False
                            Case "HAIT_YMD"
                                txtHaitYmd.TabStop = False
                            Case "HAIT_TIME"
                                txtHaitTime.TabStop = False
                            Case "GOTANTOU"
                                txtGotantou.TabStop = False
                            Case "TAN_CD"
                                txtTanCd.TabStop = False
                            Case "KENMEI"
                                txtKenmei.TabStop = False
                            Case "TOKSK_TNO"
                                txtTokskTno.TabStop = False
                            Case "TEKI_CD"
                                txtTekiCd.TabStop = False
                            Case "TEKI_NM"
                                txtTekiNm.TabStop = False
                            Case "MEMO"
                                btnMemo.TabStop = False
                            Case "DENKU_CD"
                                ' Grid items are not changed here; only the IsSkip flag in
                                ' m_SpdInfo is set, for the grid's own navigation code to read.
                                ' Several code items map to their *_RM field rather than a field
                                ' with the same name.
                                m_SpdInfo.Fld(fldId.DENKU_RM).IsSkip = True
                            Case "SYUKKA_FL"
                                m_SpdInfo.Fld(fldId.SYUKKA_RM).IsSkip = True
                            Case "HIN_NM1"
                                m_SpdInfo.Fld(fldId.HIN_NM1).IsSkip = True
                            Case "SOUKO_CD"
                                m_SpdInfo.Fld(fldId.SOUKO_RM).IsSkip = True
                            Case "SUR"
                                m_SpdInfo.Fld(fldId.SUR).IsSkip = True
                            Case "TANI_NM"
                                m_SpdInfo.Fld(fldId.TANI_NM).IsSkip = True
                            Case "HIN_SYU_CD"
                                m_SpdInfo.Fld(fldId.HIN_SYU_RM).IsSkip = True
                            Case "HAIT_KBN"
                                m_SpdInfo.Fld(fldId.HAIT_KBN_NM).IsSkip = True
                            Case "GENTANKA"
                                m_SpdInfo.Fld(fldId.GENTANKA).IsSkip = True
                            Case "GENKA"
                                m_SpdInfo.Fld(fldId.GENKA).IsSkip = True
                            Case "TANKA"
                                m_SpdInfo.Fld(fldId.TANKA).IsSkip = True
                            Case "KIN"
                                m_SpdInfo.Fld(fldId.KIN).IsSkip = True
                            Case "KIHON_GENTANKA"
                                m_SpdInfo.Fld(fldId.KIHON_GENTANKA).IsSkip = True
                            Case "KIHON_GENKA"
                                m_SpdInfo.Fld(fldId.KIHON_GENKA).IsSkip = True
                            Case "KIHON_TANKA"
                                m_SpdInfo.Fld(fldId.KIHON_TANKA).IsSkip = True
                            Case "KIHON_KIN"
                                m_SpdInfo.Fld(fldId.KIHON_KIN).IsSkip = True
                            Case "SIRSK_CD"
                                m_SpdInfo.Fld(fldId.SIRSK_RM).IsSkip = True
                            Case "BIKOU"
                                m_SpdInfo.Fld(fldId.BIKOU).IsSkip = True
                            Case "CHECK_MK"
                                m_SpdInfo.Fld(fldId.CHECK_MK).IsSkip = True
                            Case "KAZEI_CD"
                                m_SpdInfo.Fld(fldId.KAZEI_RM).IsSkip = True
                            Case "IKKATUZEI"
                                ' IKKATUZEI is handled like the header items, through TabStop on
                                ' txtZeiSum, not through a grid field.
                                txtZeiSum.TabStop = False
                        End Select

                    Next i
                ' The Inv result returns 0 like success, with no skip settings applied.
                Case Com01Def.Com01Err.Inv
                    Return 0
                Case Else
                    ' エラー
                    PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                    ' Exit Try jumps to Finally and leaves the function with the -255 default and
                    ' the read-failure message set.
                    Exit Try
            End Select

            Return 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' エラーメッセージ退避
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        Finally
            ' Cleanup has its own Try so a failure while disposing cannot replace the result or
            ' the message already chosen.
            Try
                If dsList IsNot Nothing Then
                    dsList.Dispose()
                    dsList = Nothing
                End If
            Catch ex As Exception
                ' 後処理なので何もしない
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Hides each header sub-panel whose children are all hidden, then sets the height of grpHd
    ''' from the lowest visible panel. The two passes must run in this order because the second pass
    ''' reads the visibility the first one sets.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME = "ShrinkHeaderPanel"

        ShrinkHeaderPanel = -255

        Dim objControl As New Control
        Dim objSubControl As New Control
        Dim flgVisibleSubControl As Boolean
        Dim intBottom As Integer = 0

        Try
            ' 初期設定
            PO_ErrMsg = ""

            ' 各Panelに対し実施
            For Each objControl In pnlHd.Controls
                ' The match is on the exact type name "Panel", so controls of a class derived from
                ' Panel are left out of both passes.
                If objControl.GetType.Name = "Panel" Then
                    flgVisibleSubControl = False
                    ' サブコントロールに対し、1つでも表示状態なのがあればtrueとする
                    For Each objSubControl In objControl.Controls
                        ' One visible child is enough to keep the panel, so the loop stops at the
                        ' first one found.
                        If objSubControl.Visible Then
                            flgVisibleSubControl = True
                            Exit For
                        End If
                    Next objSubControl
                    ' サブコントロールが一つでも表示状態になっていなければ非表示とする
                    If Not flgVisibleSubControl Then
                        objControl.Visible = False
                    Else
                        ' Panels are also made visible again here, so this method can be called
                        ' again after item visibility changes and still give the right layout.
                        objControl.Visible = True
                    End If
                End If
            Next objControl

            ' 各Panelに対し実施
            For Each objControl In pnlHd.Controls
                ' Only panels still visible after the first pass count toward the height.
                If objControl.GetType.Name = "Panel" And objControl.Visible Then
                    With objControl
                        ' intBottom ends as the largest Top+Height. For example, panels at Top 0
                        ' with Height 30 and at Top 30 with Height 40 give 70.
                        If (.Top + .Height) > intBottom Then
                            intBottom = .Top + .Height
                        End If
                    End With
                End If
            Next objControl

            ' The fixed 37-pixel margin is added to the lowest bottom, so the example gives a
            ' height of 107. If no panel is visible, the height is 37.
            grpHd.Height = intBottom + 37

            Return 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' エラーメッセージ退避
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sets up the grid's look and behaviour, then hides every column that no displayed field
    ''' covers. The column layout comes from m_SpdInfo, which must already be filled in.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME = "SpdInitialize"

        SpdInitialize = -255

        Dim intCount As Integer             'カウンター
        Dim blnDisp() As Boolean            '列表示
        Dim intFldCnt As Integer

        Try
            ' 初期設定
            PO_ErrMsg = ""

            'スプレッドのタブを非表示
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never

            'スプレッドをフォームサイズに合わせ変更
            spd1.Dock = DockStyle.Fill

            'フォーカスインジケータをセット
            SpdComm.SetFocusIndicator(spd1)

            '入力マップを変更
            SpdComm.ChangeInputmap(spd1)

            '複数行選択不可
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                ' Every column is created, including the ones past the display range. For example,
                ' with ColCnt_Dsp 20 and ColCnt_All 25, columns 20 to 24 exist but are hidden on
                ' the next line.
                .ColumnCount = m_SpdInfo.ColCnt_All

                '操作不能列以降を非表示
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '非表示列を非表示
                ReDim blnDisp(m_SpdInfo.ColCnt_Dsp - 1)

                ' Every display column starts unmarked, and only fields with IsDisp mark theirs.
                For intCount = 0 To blnDisp.Length - 1
                    blnDisp(intCount) = False
                Next intCount

                '表示項目を検索
                For intFldCnt = 0 To 30
                    With m_SpdInfo.Fld(intFldCnt)
                        If .IsDisp Then
                            For intCount = .Retu To .Retu + .ColSpan - 1
                                blnDisp(intCount) = True
                            Next intCount
                        End If
                    End With
                Next intFldCnt

                '表示項目でない列は非表示
                For intCount = 0 To blnDisp.Length - 1
                    If Not blnDisp(intCount) Then
                        ' Columns are only ever hidden here and never made visible again, so
                        ' columns hidden earlier stay hidden.
                        spd1_Main.Columns(intCount).Visible = False
                    End If
                Next intCount

            End With

            Return 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' エラーメッセージ退避
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Moves the editor to the target row PI_Row and enables the row insert, move-up and move-down
    ''' menus based on the screen's permissions and where that row sits among the record blocks. A
    ''' record spans DanSuu grid rows.
    ''' </summary>
    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        Const FUNCTION_NAME = "ChangeMenuEnabled"

        ChangeMenuEnabled = -255

        Dim intRowFrom As Integer
        Dim intRowTo As Integer
        Dim intMaxRow As Integer

        Try
            ' 初期設定
            PO_ErrMsg = ""

            ' Both rows are rounded down to the first row of their record block. For example, with
            ' DanSuu 2, current row 5 becomes 4 and PI_Row 8 stays 8.
            intRowFrom = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            intRowTo = PI_Row - PI_Row Mod m_SpdInfo.DanSuu

            '操作ボタンのEnabled設定
            Call HideEditor(True)
            ' The editor reopens at the current row shifted by whole blocks, so it stays on the
            ' same line within the record: 5 + (8 - 4) = 9 in the example.
            Call ShowEditor(m_curRow + (intRowTo - intRowFrom), m_curCol, True, False)

            '最大行取得
            intMaxRow = (spd1_Main.RowCount - 1)

            If m_GamenKyoka.RowAdd Then
                ' With row adding allowed, the last block is left out of the range used for the
                ' menu checks. For example, with RowCount 10 and DanSuu 2, the last usable row
                ' drops from 9 to 7.
                intMaxRow = intMaxRow - m_SpdInfo.DanSuu
            End If

            '行挿入
            If m_GamenKyoka.EditValue AndAlso _
                m_GamenKyoka.RowAdd AndAlso _
                PI_Row <= intMaxRow Then
                ' Insert is allowed on any row up to intMaxRow, which is row 7 in the example.
                mnuRowIns.Enabled = True
            Else
                mnuRowIns.Enabled = False
            End If

            '行上移動
            If m_GamenKyoka.EditValue AndAlso _
                m_GamenKyoka.RowMov AndAlso _
                (PI_Row > (m_SpdInfo.DanSuu - 1)) AndAlso _
                PI_Row <= intMaxRow Then
                ' Moving up is refused in the first block (rows 0 to DanSuu-1), because there is
                ' no block above it.
                mnuRowUp.Enabled = True
            Else
                mnuRowUp.Enabled = False
            End If

            '行下移動
            If m_GamenKyoka.EditValue AndAlso _
                m_GamenKyoka.RowMov AndAlso _
                (PI_Row >= 0) AndAlso _
                (PI_Row <= (intMaxRow - m_SpdInfo.DanSuu)) Then
                ' Moving down is refused in the last usable block. In the example it is allowed
                ' only up to row 5, so rows 6 and 7 cannot move down.
                mnuRowDown.Enabled = True
            Else
                mnuRowDown.Enabled = False
            End If

            ' The menu states are only set when every step above succeeds. After an exception the
            ' method returns -255, and the menus may be left partly updated.
            Return 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' エラーメッセージ退避
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

    End Function

End Class

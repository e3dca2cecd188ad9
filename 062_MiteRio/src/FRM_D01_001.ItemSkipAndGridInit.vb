' Prepares a form's header area and spreadsheet, and keeps the row menus in step with the selected
' row. The skip routine reads per-company settings. Each listed item either drops a header control
' from the tab order or flags a spreadsheet field in m_SpdInfo as skipped. ShrinkHeaderPanel hides
' empty sub-panels and fits grpHd to the panels that remain, and SpdInitialize lays out
' spd1_Main's columns from the same m_SpdInfo field table. ChangeMenuEnabled moves the cell editor
' between row groups of m_SpdInfo.DanSuu rows and enables insert, up and down according to
' m_GamenKyoka. Each function presets its result to -255 and sets 0 only after its last step, so
' an exception leaves -255 with the reason in PO_ErrMsg.
Option Explicit On

Imports FarPoint.Win


Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001




    ''' <summary>
    ''' 項目スキップに応じた処理実施('13/01/16)
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容格納数</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    Private Function SkipSetting_By_C11_KOUMOKU(ByRef PO_ErrMsg As String) As Integer

        Dim ls_Sql As String
        Dim ds As DataSet
        Dim lRet As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""
            ' Preset to failure so that both an early Exit Function and a caught exception report
            ' -255; only the end of the Try sets 0.
            SkipSetting_By_C11_KOUMOKU = -255
            ds = Nothing
            ls_Sql = ""

            ls_Sql = ls_Sql & "SELECT"
            ls_Sql = ls_Sql & " A.* "
            ls_Sql = ls_Sql & "FROM"
            ls_Sql = ls_Sql & " C11_KOUMOKU AS A "
            ls_Sql = ls_Sql & "WHERE"
            ls_Sql = ls_Sql & " A.DEN_BNR_CD = 'C' AND"
            ls_Sql = ls_Sql & " A.CHECK_FL = 1 AND"
            ls_Sql = ls_Sql & " A.SIYO_KBN = 1 AND"
            ' Rows are limited to the current company in gstrKaiCd, with each single quote doubled
            ' so the value stays inside the SQL string literal; the other filters are fixed
            ' constants.
            ls_Sql = ls_Sql & " A.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            lRet = gcnnMain.ExecuteAdapter(ls_Sql, ds, "")
            ' Any nonzero result other than Inv leaves the function at -255 with a message; Inv,
            ' meaning no matching rows, counts as success with nothing skipped.
            If lRet <> 0 Then
                If lRet = Com01Def.Com01Err.Inv Then     '該当するデータがない(通常エラーではない)
                    SkipSetting_By_C11_KOUMOKU = 0
                    Exit Function
                End If

                PO_ErrMsg = "項目スキップテーブルの読み込みに失敗しました。"
                Exit Function
            End If

            'GcTxtに許可のないコントロールのタブを false に
            With ds
                ' Each row names one item in KOUMOKU. Header items lose their tab stop, while grid
                ' items only get IsSkip set in m_SpdInfo for other code to act on. Names with no
                ' Case are ignored, and a duplicate row just repeats the same assignment.
                For i = 0 To .Tables(0).Rows.Count - 1
                    ' Trimmed so that a value padded with spaces still matches the Case labels
                    ' exactly.
                    Dim ls_KOUMOKU As String = Trim(.Tables(0).Rows(i)("KOUMOKU"))
                    Select Case ls_KOUMOKU
                        Case "TAX_PROC_FL"
                            cboTaxProcFl.TabStop = False

                        Case "TOKSK_NM1"
                            txtTokskNm1.TabStop = False

                        Case "TOKSK_NM2"
                            txtTokskNm2.TabStop = False

                        Case "DEN_YMD"
                            txtDenYmd.TabStop = False

                        Case "MIT_STATE"
                            ' MIT_STATE covers all three radio buttons and also records the skip
                            ' in m_IsSkip_MitState.
                            radMitState_Kari.TabStop = False
                            radMitState_Mit.TabStop = False
                            radMitState_Sit.TabStop = False
                            m_IsSkip_MitState = True        '2015.10.29add

                        Case "JYU_KAKUDO"
                            txtJyuKakudo.TabStop = False

                        Case "TAN_CD"
                            txtTanCd.TabStop = False

                        Case "NOUNYUKIGEN_CD"
                            txtNounyuKigenCd.TabStop = False

                        Case "NOUNYUKIGEN_NM"
                            txtNounyuKigenNm.TabStop = False

                        Case "TORIHIKI_CD"
                            txtTorihikiCd.TabStop = False

                        Case "TORIHIKI_NM"
                            txtTorihikiNm.TabStop = False

                        Case "YUKOKIGEN_CD"
                            txtYukoKigenCd.TabStop = False

                        Case "YUKOKIGEN_NM"
                            txtYukoKigenNm.TabStop = False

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

                        Case "START_YMD"
                            txtStartYmd.TabStop = False

                        Case "GOTANTOU"
                            txtGotantou.TabStop = False

                        Case "HAIT_YMD"
                            txtHaitYmd.TabStop = False

                        Case "HAIT_TIME"
                            txtHaitTime.TabStop = False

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
                            ' Several setting names map to a field id with a different name, such
                            ' as DENKU_CD to DENKU_RM here; keep these pairs aligned if fields are
                            ' renamed.
                            m_SpdInfo.Fld(fldId.DENKU_RM).IsSkip = True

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

                        Case "HENK_YMD"
                            m_SpdInfo.Fld(fldId.HENK_YMD).IsSkip = True

                        Case "HAIT_KBN"
                            m_SpdInfo.Fld(fldId.HAIT_KBN_NM).IsSkip = True

                        Case "TUKISU"
                            m_SpdInfo.Fld(fldId.TUKISU).IsSkip = True

                        Case "NISSU"
                            m_SpdInfo.Fld(fldId.NISSU).IsSkip = True

                        Case "HOSYO_NISSU"
                            m_SpdInfo.Fld(fldId.HOSYO_NISSU).IsSkip = True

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
                            ' IKKATUZEI is handled like a header item: it affects the txtZeiSum
                            ' control, not a grid field.
                            txtZeiSum.TabStop = False

                    End Select
                Next
            End With

            SkipSetting_By_C11_KOUMOKU = 0

            'エラーならエラーMSG作成
        Catch ex As Exception
            Dim ST As New StackTrace()
            ' Frame 0 of a new StackTrace is this method, so the message adds this class and
            ' function name after the exception text; the result stays -255.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & ST.GetFrame(0).GetMethod.Name
        Finally
            Try
                ' Finally also runs on the Exit Function paths, so the dataset is disposed on
                ' every exit; errors during disposal are swallowed.
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        Dim obj1 As New Control
        Dim obj2 As New Control
        Dim BlnHasVisibleCtl As Boolean

        Try

            PO_ErrMsg = ""
            ShrinkHeaderPanel = -255


            ' Only direct children of pnlHd whose runtime type name is exactly "Panel" are
            ' considered. A subclass with another name is left untouched. A panel is hidden when
            ' none of its children is visible, which includes a panel with no children.
            For Each obj1 In pnlHd.Controls
                If obj1.GetType.Name = "Panel" Then
                    BlnHasVisibleCtl = False
                    For Each obj2 In obj1.Controls
                        If obj2.Visible = True Then
                            BlnHasVisibleCtl = True
                            Exit For
                        End If
                    Next
                    If BlnHasVisibleCtl = False Then
                        obj1.Visible = False
                    Else
                        obj1.Visible = True
                    End If
                End If
            Next obj1


            Dim intPanelBottomMax As Integer

            intPanelBottomMax = 0
            ' The second pass finds the lowest bottom edge (Top + Height) among the panels left
            ' visible by the first pass.
            For Each obj1 In pnlHd.Controls
                If obj1.GetType.Name = "Panel" And obj1.Visible = True Then
                    With obj1
                        If .Top + .Height > intPanelBottomMax Then
                            intPanelBottomMax = .Top + .Height
                        End If
                    End With
                End If
            Next obj1


            ' Example: visible panels ending at 90 and 140 give grpHd a height of 140 + 37 = 177;
            ' with no visible panel the height becomes 37.
            grpHd.Height = intPanelBottomMax + 37

            ShrinkHeaderPanel = 0

            'エラーならエラーMSG作成
        Catch ex As Exception
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & ST.GetFrame(0).GetMethod.Name
        End Try
    End Function

    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim inti As Integer
        Dim IsKettyouji() As Boolean
        Dim s As Integer
        Try

            PO_ErrMsg = ""
            SpdInitialize = -255

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill


            ' Focus display and the key input map are delegated to SpdComm helpers; an empty Keys
            ' array is passed as the key list.
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1, New Keys() {})

            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            With spd1_Main

                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                'マルチセレクト＆ブロックの選択にしない。2010.08.04
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                '行の高さは予め20にしておく。
                .Rows.Default.Height = 20

                ' In FarPoint Spread, index -1 refers to all rows, so no data row can be resized
                ' by the user.
                CType(.Rows, FarPoint.Win.Spread.Rows).Item(-1).Resizable = False

                '行・列ヘッダのサイズを変更させない。
                .ColumnHeader.Rows(-1).Resizable = False

                '列のサイズの設定を行う。
                .ColumnCount = m_SpdInfo.ColCnt_All

                '隠し列を非表示にする。
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False


                '罫線（格子）を描画する必要がある箇所を 1 行(m_SpdInfo.DanSuu)分だけ作成
                ReDim IsKettyouji(m_SpdInfo.ColCnt_Dsp - 1)
                ' IsKettyouji holds one flag per display column (0 to ColCnt_Dsp - 1), and this
                ' loop clears all of them. Columns from ColCnt_Dsp onward were already hidden
                ' above.
                For inti = 0 To IsKettyouji.Length - 1
                    IsKettyouji(inti) = False
                Next

                'ヘッダー表示
                With m_SpdInfo

                    ' Only fields 0 to 27 of m_SpdInfo.Fld are examined, and each displayed one
                    ' marks the columns it spans. Example: Retu 4 with ColSpan 3 marks columns 4,
                    ' 5 and 6. A span reaching past ColCnt_Dsp - 1 throws, and the function
                    ' returns -255.
                    For s = 0 To 27
                        With .Fld(s)
                            Dim iSymbol As Integer
                            If .IsDisp Then
                                iSymbol = .Retu
                                For j = iSymbol To (.Retu + .ColSpan - 1)
                                    IsKettyouji(j) = True
                                Next
                            End If
                        End With
                    Next
                End With

                '非表示項目を消す
                For inti = 0 To IsKettyouji.Length - 1
                    ' Display columns not covered by any displayed field are hidden, so only
                    ' columns belonging to a visible field remain on screen.
                    If Not IsKettyouji(inti) Then
                        spd1_Main.Columns(inti).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0

            'エラーならエラーMSG作成
        Catch ex As Exception
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & ST.GetFrame(0).GetMethod.Name
        End Try
    End Function


    Private Function ChangeMenuEnabled(ByVal PI_Row As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intDanStartRow As Integer
        Dim intDanStartRowNew As Integer
        Dim SpdLastRow As Integer

        Try

            PO_ErrMsg = ""
            ChangeMenuEnabled = -255
            ' Both rows are rounded down to the first row of their group of DanSuu rows. Example
            ' with DanSuu 3: m_curRow 4 gives 3, and PI_Row 8 gives 6. A DanSuu of 0 raises a
            ' division error and the result is -255.
            intDanStartRow = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            intDanStartRowNew = PI_Row - PI_Row Mod m_SpdInfo.DanSuu


            ' The old editor is cleared before the new one is shown. The target keeps the same
            ' offset within its group, so the example above puts the editor at row 4 + (6 - 3) =
            ' 7, column m_curCol; m_curRow itself is not changed here.
            HideEditor(True)                                                    ' 移動前段エディタを クリア
            ShowEditor(m_curRow + (intDanStartRowNew - intDanStartRow), m_curCol, True, False)     ' 移動後段エディタを表示

            SpdLastRow = spd1_Main.RowCount - 1
            ' When rows may be added, the last DanSuu rows are excluded from SpdLastRow, so none
            ' of the three menus treats them as an existing group.
            If m_GamenKyoka.RowAdd Then SpdLastRow = SpdLastRow - m_SpdInfo.DanSuu

            '行追加メニュー判定
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowAdd Then
                ' Example: RowCount 10, DanSuu 2 and RowAdd give SpdLastRow 7, so insert is
                ' enabled for rows 0 to 7 and disabled for rows 8 and 9.
                If PI_Row <= SpdLastRow Then                '最終行以下であれば表示
                    mnuRowIns.Enabled = True
                Else
                    mnuRowIns.Enabled = False
                End If
            Else
                mnuRowIns.Enabled = False
            End If

            '上に移動メニュー判定
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov Then
                'コメン段が 2段目以降にある時に表示
                If m_SpdInfo.DanSuu - 1 < PI_Row AndAlso PI_Row <= SpdLastRow Then
                    ' With the same numbers, up is enabled for rows 2 to 7: any row past the first
                    ' group and not beyond SpdLastRow.
                    mnuRowUp.Enabled = True
                Else
                    mnuRowUp.Enabled = False
                End If
            Else
                mnuRowUp.Enabled = False
            End If

            '下に移動メニュー判定
            If m_GamenKyoka.EditValue AndAlso m_GamenKyoka.RowMov Then
                'コメン段が最終段より前にある時に表示
                If PI_Row >= 0 AndAlso PI_Row <= SpdLastRow - m_SpdInfo.DanSuu Then
                    ' With the same numbers, down is enabled for rows 0 to 5, because SpdLastRow -
                    ' DanSuu excludes the last counted group from moving down.
                    mnuRowDown.Enabled = True
                Else
                    mnuRowDown.Enabled = False
                End If
            Else
                mnuRowDown.Enabled = False
            End If


            ' Set only after all three menu states are updated, so a failure partway through still
            ' reports -255.
            ChangeMenuEnabled = 0

            'エラーならエラーMSG作成
        Catch ex As Exception
            Dim ST As New StackTrace()
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & ST.GetFrame(0).GetMethod.ReflectedType.ToString & ControlChars.CrLf & ST.GetFrame(0).GetMethod.Name
        End Try
    End Function
End Class

' Adds and updates row blocks in the main spread grid; each record uses DanSuu grid rows, and each
' cell is located by its field's Dan and Retu offsets from the block's first row. SpdAddNewRow
' creates a block, fills its slip-category code and name from the initial category entry, and sets
' the lock state of the delete-check and check-mark cells. SpdInput_On_DelChk locks and greys a
' block or releases it when its delete check changes, then renumbers the rows and refreshes the
' totals. Both methods show any exception in a message box instead of passing it on.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    ' 定数
    '----------------------------------------------------------------------

    '----------------------------------------------------------------------
    ' 変数
    '----------------------------------------------------------------------

    '2014.03.22 追加----------------------------------------------->

    '初期表示時の伝区インデックス

    '--------------------------------------------------------------<

#Region "SPREAD関連処理 独自処理"
    ''' <summary>
    ''' PI_RowPos is the first grid row of the new block, and every field offset is added to it.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)

        ' Despite its name, this holds the error text, and the Finally block shows it only when it
        ' is non-empty.
        Dim strSQL As String = ""

        Try
            '追加
            Call AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")
            ' 2014.03.22
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                ' The new block's category code and name both come from the entry at
                ' m_nInitDenkuIdx, so that index must be in range for m_DenkuJyuAll.
                Call SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, _
                    m_DenkuJyuAll(m_nInitDenkuIdx).DENKU_CD, False)
            End With
            '伝区名 2014.04.06
            With m_SpdInfo.Fld(fldId.DENKU_RM)
                Call SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, _
                    m_DenkuJyuAll(m_nInitDenkuIdx).DENKU_RM, False)
            End With

            '削除チェック
            If m_GamenKyoka.RowDel Then
                ' RowCount is read after AddNewRow has run. For example, with DanSuu 2 and
                ' RowCount 10, blocks starting at rows 0 to 7 get an editable delete check, while
                ' the block at row 8 (the last) stays locked.
                If PI_RowPos < (spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                    '行削除可能かつ最終明細行以外は編集ロックOFF
                    With m_SpdInfo.Fld(fldId.DelChk)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                        Call SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                    End With
                Else
                    '最終明細行なので、ロック状態
                    With m_SpdInfo.Fld(fldId.DelChk)
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                        Call SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                    End With
                End If
            Else
                With m_SpdInfo.Fld(fldId.DelChk)
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                    Call SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                End With
            End If

            'ユーザー編集ロック要否
            With m_SpdInfo.Fld(fldId.CHECK_MK)
                ' The check-mark cell's Locked flag mirrors whatever editable state the cell
                ' already has.
                If GetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu) Then
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False
                Else
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                End If
            End With

            ' SpdSetCellState_OneLine runs last, so it sees the values and locks set above.
            Call SpdSetCellState_OneLine(PI_RowPos)

        Catch ex As Exception

            ' The StackTrace is built inside the Catch block, so frame 0 is this method, and the
            ' message names this class and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strSQL = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strSQL <> "" Then
                MessageBox.Show(strSQL, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------------------
    '   機能：指定行削除チェックボタン押下時の処理
    '   引数：PI_FirstRow   データがある先頭行の位置
    '  戻値：なし
    '------------------------------------------------------------------------------------
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)

        Dim strSQL As String = ""

        Try
            With m_SpdInfo

                ' The delete-check cell decides the branch: checked freezes the whole block, and
                ' unchecked releases it.
                If GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) Then
                    ' チェックON
                    '２．行全体ロック
                    '　チェックボックス列から拡張項目の最終列まで
                    '' 2012.01.30 集計行もロックするように変更
                    For nRow As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1 'データ列.行数
                        ' Columns after the delete-check column up to ColCnt_Dsp - 1 are covered,
                        ' so the checkbox itself stays editable and can be unchecked again.
                        For jj As Integer = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                            Call SetCellState_Editable(spd1_Main, nRow, jj, False)
                        Next
                    Next

                    ' The check-mark cell is locked explicitly as well, because setting the
                    ' editable state alone does not set Locked.
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(fldId.CHECK_MK).Dan, m_SpdInfo.Fld(fldId.CHECK_MK).Retu).Locked = True      '②

                    '' 2012.01.30 集計行の背景色もグレーにする
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = spdDeathRowBackColor

                Else
                    '３．行編集ロック解除
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor

                    ' Only the background colour is reset here, and SpdSetCellState_OneLine then
                    ' re-applies the per-cell states for the block.
                    Call SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With

            ' The totals are refreshed after renumbering in both branches, so whether a block
            ' counts toward the totals follows its current delete check.
            Call SpdReNumber()
            '合計再集計------------------
            Call RefreshTotal(PI_FirstRow)
            '----------------------------

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strSQL = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strSQL <> "" Then
                MessageBox.Show(strSQL, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class

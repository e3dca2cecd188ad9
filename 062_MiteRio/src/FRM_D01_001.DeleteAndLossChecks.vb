' Two handlers react to a record's delete checkbox or loss checkbox in the main spread grid, where
' one record spans DanSuu physical rows starting at PI_FirstRow. When the box is checked, every
' cell to the right of that checkbox on all of the record's rows is made non-editable, some flag
' cells are locked, and the block is shaded with a delete or loss color. When the box is cleared,
' the block goes back to the locked background and SpdSetCellState_OneLine restores the cell
' states. Both handlers then recompute the total row, and any exception is reported in one message
' box.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread


Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数宣言(リテラル)"
#End Region
#Region "定数宣言(フィールド)"
    '----------------------------------------------------------------------
    'フィールドデータ
    '----------------------------------------------------------------------
#End Region

#Region "入力チェック"
    '-------------------------------------------------------------------------------
    '　機能：削チェックイベント
    '　引数：なし
    '-------------------------------------------------------------------------------
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Const THIS_PROC_NAME As String = "SpdInput_On_DelChk"

        Dim WW_ErrMsg As String = ""

        Try

            Dim WW_Chk As Boolean

            '削チェックON
            With m_SpdInfo
                ' The checkbox sits on row PI_FirstRow plus its Dan offset, so a record starting
                ' at row 6 with DelChk on Dan 1 is read from row 7.
                WW_Chk = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu)

                If WW_Chk = True Then
                    '削チェックボックス以降の列を操作不可にする
                    For j As Integer = 0 To .DanSuu - 1
                        ' Columns start one past the checkbox, so the checkbox itself stays
                        ' untouched and can still be cleared.
                        For i = .Fld(fldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + j, i, False)
                        Next
                    Next
                    '担当者、承認者を入力不可に
                    With .Fld(fldId.LOSS_FL)
                        ' These cells are locked directly through the Locked property on top of
                        ' the loop, whichever column they occupy.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    With .Fld(fldId.JYU_SUMI_FL)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    With .Fld(fldId.CHECK_MK)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With

                    '行網掛け設定
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    '行網掛け設定
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.DelChk).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor

                    ' This runs after the background is reset, so whatever states it applies take
                    ' effect over the reset color.
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With
            '連番の再付番
            SpdReNumber()

            '合計行再設定
            RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            Dim st As New StackTrace

            Dim stFrame As StackFrame = st.GetFrame(0)

            ' Frame 0 of a new StackTrace is this handler, so the message names this method rather
            ' than the place where the exception was raised.
            WW_ErrMsg = ex.Message + vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            '終了メッセージ
            If WW_ErrMsg <> "" Then
                ' WW_ErrMsg is non-empty only when the Catch block ran, so a normal run shows
                ' nothing.
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　機能：ロスイベント
    '　引数：なし
    '-------------------------------------------------------------------------------
    Private Sub SpdInput_On_LossChk(ByVal PI_FirstRow As Integer)
        Const THIS_PROC_NAME As String = "SpdInput_On_LossChk"

        Dim WW_ErrMsg As String = ""

        Try

            Dim WW_Chk As Boolean

            'ロスチェックON
            With m_SpdInfo
                ' The loss flag is read the same way as the delete checkbox, offset by its own
                ' Dan.
                WW_Chk = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(fldId.LOSS_FL).Dan, .Fld(fldId.LOSS_FL).Retu)

                If WW_Chk = True Then
                    'ロスチェックボックス以降の列を操作不可にする
                    For j = 0 To .DanSuu - 1
                        ' Only columns to the right of LOSS_FL are disabled, so the loss checkbox
                        ' can still be toggled.
                        For i = .Fld(fldId.LOSS_FL).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + j, i, False)
                        Next
                    Next
                    '担当者、承認者を入力不可に
                    With .Fld(fldId.JYU_SUMI_FL)
                        ' Unlike the delete handler, this handler leaves LOSS_FL itself unlocked
                        ' and does not call SpdReNumber.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    With .Fld(fldId.CHECK_MK)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    '行網掛け設定
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.LOSS_FL).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdLossRowBackColor
                Else
                    '行網掛け設定
                    spd1_Main.Cells(PI_FirstRow, .Fld(fldId.LOSS_FL).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    ' The background is reset before this call, matching the order used in the
                    ' delete handler.
                    SpdSetCellState_OneLine(PI_FirstRow)

                End If

            End With

            '合計行再設定
            RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            Dim st As New StackTrace

            Dim stFrame As StackFrame = st.GetFrame(0)

            ' The message is built the same way as in the delete handler and is shown from the
            ' Finally block.
            WW_ErrMsg = ex.Message + vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name

        Finally
            '終了メッセージ
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class

' Rebuilds the new sales-detail list m_UriNew.Bd from the bulk-tax rows of spd1_Main. For each
' block of DanSuu rows, a hidden cell gives an index into m_SpdHideFldLst, and that record's
' MEI_SEQ finds the matching detail in m_UriOld.Bd. Values read from the sheet and the hidden
' record's tax fields are laid over that detail, which is marked for update and appended.
' m_UriOld.Bd and m_SpdHideFldLst must already be filled. The function returns 0 on success,
' otherwise -255 with PO_ErrMsg set.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "スプレッドシートからリストに読み込み処理(一括税)"                                                                                         '2019/08/06 A-8000に伴う画面改良 ADD START
    '    機能: スプレッドシートの内容をリストに保存処理を行う
    ' 返り値: 0=正常、0以外=異常終了
    '   引数: (O)PO_ErrMsg=メッセージ
    Private Function ReadSpdToList_IkkatuZei(ByRef PO_ErrMsg As String) As Integer                                              '2019/08/06 A-8000に伴う画面改良 ADD E N D

        ' Starts at -255 so that a jump to PROC_EXIT or an exception leaves a failure code; only
        ' finishing the loop sets 0.
        ReadSpdToList_IkkatuZei = -255

        '        変数の定義
        Dim WV_RowCnt As Integer                                                                                                '2020/09/25 ADD
        Dim WT_UriBd As CLS_D11_Uri.gtypUriBd = Nothing                                                                         '2020/09/25 ADD
        Dim WV_SpdHideFld As typSpdHideFld = Nothing                                                                            '2025/05/21 ADD
        Dim WV_MeiSeq As Integer                                                                                                '2025/05/21 ADD
        Dim WV_FindIdx As Integer                                                                                               '2025/05/21 ADD

        Try
            PO_ErrMsg = ""

            'リスト初期化
            m_UriNew.Bd.Clear()
            '--------------------
            ' 明細部の読み込み
            '--------------------
            '表示行数(見出し2行+新規追加行1行分)を減じる                                                                        '2023/10/04 ADD START
            Dim WV_LastOfmeiDanRow As Integer = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then
                ' When rows may be added, the last DanSuu rows form the blank entry block and are
                ' left out. With RowCount 10 and DanSuu 2, the last row is 9 - 2 = 7, and the loop
                ' runs 0 To 6 Step 2, reading blocks starting at rows 0, 2, 4 and 6.
                WV_LastOfmeiDanRow = WV_LastOfmeiDanRow - m_SpdInfo.DanSuu
            End If
            With m_SpdInfo
                ' WV_RowCnt is the first row of a block; each field's cell is that row plus its
                ' Dan offset, in its Retu column.
                For WV_RowCnt = 0 To (WV_LastOfmeiDanRow - .DanSuu + 1) Step .DanSuu

                    ' This cell holds a list index, not the sequence; the same variable then takes
                    ' MEI_SEQ from the hidden record.
                    WV_MeiSeq = GetCellValue_Integer(spd1_Main, WV_RowCnt + .Fld(fldId.SpdHideFldLstIdx).Dan, .Fld(fldId.SpdHideFldLstIdx).Retu)
                    WV_SpdHideFld = m_SpdHideFldLst(WV_MeiSeq)

                    WV_MeiSeq = WV_SpdHideFld.MEI_SEQ
                    If WV_MeiSeq = 0 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf &
                                    "明細SEQ＝0のデータが検出されました。"
                        GoTo PROC_EXIT
                    End If

                    WV_FindIdx = -1
                    ' Takes the first old detail with the same MEI_SEQ; if none matches, the
                    ' method stops with an error.
                    For WV_UriFindIdx As Integer = 0 To m_UriOld.Bd.Count - 1
                        If m_UriOld.Bd(WV_UriFindIdx).MEI_SEQ = WV_MeiSeq Then
                            WV_FindIdx = WV_UriFindIdx
                            Exit For
                        End If
                    Next
                    If WV_FindIdx = -1 Then
                        PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf &
                                    "明細SEQ＝" & CStr(WV_MeiSeq) & _
                                    "のデータが読み込み時のリスト内に見つかりません。"
                        GoTo PROC_EXIT
                    End If

                    'フィールド内容の取得 -----
                    WT_UriBd = m_UriOld.Bd(WV_FindIdx)

                    WT_UriBd.HIN_NM1 = GetCellValue_String(spd1_Main, WV_RowCnt + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                    WT_UriBd.KIKAKU = GetCellValue_String(spd1_Main, WV_RowCnt + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu)
                    ' The amount column is stored as the bulk tax, while ZEI is set to 0 further
                    ' down.
                    WT_UriBd.IKKATUZEI = GetCellValue_Decimal(spd1_Main, WV_RowCnt + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu)
                    ' The tax rate and taxation code come from the hidden record, not from visible
                    ' cells.
                    WT_UriBd.ZEIRIT = WV_SpdHideFld.ZEIRIT                                                                      '2025/05/21 ADD
                    WT_UriBd.KAZEI_CD = WV_SpdHideFld.KAZEI_CD                                                                  '2025/05/21 ADD
                    WT_UriBd.BIKOU = GetCellValue_String(spd1_Main, WV_RowCnt + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu)                   '2025/05/20 ADD
                    ' The checkbox state is stored as 1 when checked and 0 otherwise.
                    If GetCellValue_Boolean(spd1_Main, WV_RowCnt + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu) = True Then                    '2025/05/27 ADD
                        WT_UriBd.CHECK_MK = 1                                                                                   '2025/05/27 ADD
                    Else                                                                                                        '2025/05/27 ADD
                        WT_UriBd.CHECK_MK = 0                                                                                   '2025/05/27 ADD
                    End If                                                                                                      '2025/05/20 ADD
                    WT_UriBd.ZEI = 0                                                                                            '2025/05/21 ADD
                    WT_UriBd.INPMAN = gstrInpMan
                    ' Every rebuilt detail gets CNTER -1, the current input user and the update
                    ' instruction.
                    WT_UriBd.CNTER = -1

                    WT_UriBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd                                                            '2026/02/03 TMISREQ-782 V0.0.24.0030

                    'リストの追加
                    m_UriNew.Bd.Add(WT_UriBd)
                Next
            End With

            '            戻り変数の設定
            ReadSpdToList_IkkatuZei = 0

' Both error checks jump here with -255 still returned and PO_ErrMsg filled.
PROC_EXIT:
            '            終了処理

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and this
            ' method after the exception text.
            Dim WT_StackFrame As StackFrame = (New StackTrace).GetFrame(0)                      '呼び出し元関数のインスタンス生成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & WT_StackFrame.GetMethod.ReflectedType.ToString & vbCrLf & WT_StackFrame.GetMethod.Name '2020/10/29 MOD
        End Try

    End Function
#End Region
End Class

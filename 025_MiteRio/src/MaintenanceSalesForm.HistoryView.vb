' Helpers for the form's history view. CompareDataList checks whether two history entries match,
' field by field, across the header, the detail lines and each line's maintenance rows.
' SetNumericLabelText writes numbers into labels. ShowSansyoForDenNo shows a slip list and returns
' the picked row through FK05.ShowSansyo. RefreshRireki redraws the screen for the entry
' m_Rireki(m_nRirekiPos), so callers must set that index before calling it. Most methods report
' failure as -255 with a message in an out parameter; ShowSansyoForDenNo instead shows its own
' message box.
Option Explicit On
Option Infer On

Imports FarPoint.Win.Spread

Partial Public Class MaintenanceSalesForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 when every compared field matches, 50 at the first difference, and -255 with
    ''' PO_ErrMsg set if an exception occurs. The arguments are passed ByRef but are only read. Not
    ''' every field is compared; for example, the header's KENSYU_NO and the name fields GENBA_NM1
    ''' and GENBA_NM2 are never checked.
    ''' </summary>
    Private Function CompareDataList(ByRef PI_OneHd1 As HistoryEntry, ByRef PI_OneHd2 As HistoryEntry, ByRef PO_ErrMsg As String) As Integer

        ' The default is 50, so every Exit Try below leaves the result meaning "different".
        Dim Ret As Integer = 50

        Try

            ' Cleared first so the caller never sees an old message after a non-error return.
            PO_ErrMsg = ""

            '***** ヘッダ部比較 *****'
            If PI_OneHd1.HENK_YMD <> PI_OneHd2.HENK_YMD Then : Exit Try : End If
            If PI_OneHd1.TOKSK_NM1 <> PI_OneHd2.TOKSK_NM1 Then : Exit Try : End If
            If PI_OneHd1.TOKSK_NM2 <> PI_OneHd2.TOKSK_NM2 Then : Exit Try : End If
            If PI_OneHd1.GENBA_CD <> PI_OneHd2.GENBA_CD Then : Exit Try : End If
            If PI_OneHd1.SOUKO_CD <> PI_OneHd2.SOUKO_CD Then : Exit Try : End If
            If PI_OneHd1.URI_YMD <> PI_OneHd2.URI_YMD Then : Exit Try : End If
            If PI_OneHd1.KENSYU_YMD <> PI_OneHd2.KENSYU_YMD Then : Exit Try : End If
            If PI_OneHd1.LEASE_END_YMD <> PI_OneHd2.LEASE_END_YMD Then : Exit Try : End If
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then : Exit Try : End If
            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then : Exit Try : End If
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then : Exit Try : End If
            ' Checking the line counts first keeps the index intBdCnt valid for PI_OneHd2.Bd in the loop
            ' below.
            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then : Exit Try : End If
            ' Lines are compared by position, so the same lines in a different order count as a
            ' difference. With zero lines on both sides, the loop is skipped and the header result
            ' decides.
            For intBdCnt As Integer = 0 To PI_OneHd1.Bd.Count - 1
                '***** 明細行比較 *****'
                If PI_OneHd1.Bd(intBdCnt).HIN_CD <> PI_OneHd2.Bd(intBdCnt).HIN_CD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).KIKAKU <> PI_OneHd2.Bd(intBdCnt).KIKAKU Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).SIRSK_CD <> PI_OneHd2.Bd(intBdCnt).SIRSK_CD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).LEASE_END_YMD <> PI_OneHd2.Bd(intBdCnt).LEASE_END_YMD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).SUR <> PI_OneHd2.Bd(intBdCnt).SUR Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_SUR <> PI_OneHd2.Bd(intBdCnt).MESSON_SUR Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_HIN_CD <> PI_OneHd2.Bd(intBdCnt).MESSON_HIN_CD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_HIN_NM <> PI_OneHd2.Bd(intBdCnt).MESSON_HIN_NM Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_TANKA <> PI_OneHd2.Bd(intBdCnt).MESSON_TANKA Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_GENTANKA <> PI_OneHd2.Bd(intBdCnt).MESSON_GENTANKA Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_BIKOU <> PI_OneHd2.Bd(intBdCnt).MESSON_BIKOU Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).MESSON_SIRSK_CD <> PI_OneHd2.Bd(intBdCnt).MESSON_SIRSK_CD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_SUR <> PI_OneHd2.Bd(intBdCnt).ZENSON_SUR Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_HIN_CD <> PI_OneHd2.Bd(intBdCnt).ZENSON_HIN_CD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_HIN_NM <> PI_OneHd2.Bd(intBdCnt).ZENSON_HIN_NM Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_TANKA <> PI_OneHd2.Bd(intBdCnt).ZENSON_TANKA Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_GENTANKA <> PI_OneHd2.Bd(intBdCnt).ZENSON_GENTANKA Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_BIKOU <> PI_OneHd2.Bd(intBdCnt).ZENSON_BIKOU Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).ZENSON_SIRSK_CD <> PI_OneHd2.Bd(intBdCnt).ZENSON_SIRSK_CD Then : Exit Try : End If
                If PI_OneHd1.Bd(intBdCnt).SumSeibiSur <> PI_OneHd2.Bd(intBdCnt).SumSeibiSur Then : Exit Try : End If
                ' Like the outer count check, this keeps intSeibiCnt in range for the second
                ' entry's maintenance rows.
                If PI_OneHd1.Bd(intBdCnt).Bd_Seibi.Count <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi.Count Then : Exit Try : End If
                For intSeibiCnt As Integer = 0 To PI_OneHd1.Bd(intBdCnt).Bd_Seibi.Count - 1
                    '***** 整備行明細行比較 *****'
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).HIN_CD <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).HIN_CD Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).HIN_NM <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).HIN_NM Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).SUR <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).SUR Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).TANI_NM <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).TANI_NM Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).TANKA <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).TANKA Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).GENTANKA <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).GENTANKA Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).BIKOU <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).BIKOU Then : Exit Try : End If
                    If PI_OneHd1.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).SIRSK_CD <> PI_OneHd2.Bd(intBdCnt).Bd_Seibi(intSeibiCnt).SIRSK_CD Then : Exit Try : End If
                Next
            Next

            ' Reached only if no check above took Exit Try.
            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 of a trace created here is this method, so the message ends with the form's
            ' type name and the method name.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Ret = -255
        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' A label of Nothing is ignored. A numeric value is written with thousands separators and no
    ''' decimals, and negative values turn red; for example, -12345 becomes "-12,345" in red. A
    ''' non-numeric value clears the text and turns it black.
    ''' </summary>
    Private Sub SetNumericLabelText(PI_Label As System.Windows.Forms.Label, PI_Value As Object)

        '-- 値セット
        If PI_Label Is Nothing = False Then
            With PI_Label
                '色セット
                If IsNumeric(PI_Value) = True AndAlso CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If
                .Text = ""
                If IsNumeric(PI_Value) = True Then
                    Dim Name As String = PI_Label.Name
                    .Text = Format(CDec(PI_Value), "#,##0")
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Returns 0 only when FK05.ShowSansyo returns 0, and PO_SelIdx is whatever that call sets.
    ''' PO_SelIdx is reset to 0 first. Any other result is -255.
    ''' </summary>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03SEU.gtypFK03Seu), ByRef PO_SelIdx As Integer) As Integer

        Dim Ret As Integer = -255
        Dim sErr As String = ""

        Dim Styles As FK05.gtypFK05ColStyles = New FK05.gtypFK05ColStyles
        Dim DspData As List(Of FK05.gtypFK05Data) = New List(Of FK05.gtypFK05Data)
        ' One item is reused for every row and reset with Initialize before each fill.
        Dim OneData As FK05.gtypFK05Data = New FK05.gtypFK05Data

        Try

            PO_SelIdx = 0

            '-----------------------
            '-- 列スタイル設定
            '-----------------------
            Styles.Initialize()

            '-- スプレッドに設定する
            Styles.FrozenColCnt = 4
            ' Column 0 holds the data number but has zero width, so the value is in each row
            ' without showing. FrozenColCnt keeps the first four columns in place while scrolling.
            With Styles.Col_0
                .Title = "データNo" : .HAlign = CellHorizontalAlignment.Right : .Width = 0 : .Visible = True
            End With
            With Styles.Col_1
                .Title = "削除" : .HAlign = CellHorizontalAlignment.Center : .Width = 40 : .Visible = True
            End With
            With Styles.Col_2
                .Title = "整備売上No" : .HAlign = CellHorizontalAlignment.Right : .Width = 70 : .Visible = True
            End With
            With Styles.Col_3
                .Title = "売上日" : .HAlign = CellHorizontalAlignment.Center : .Width = 80 : .Visible = True
            End With
            With Styles.Col_4
                .Title = "得意先略名" : .HAlign = CellHorizontalAlignment.Left : .Width = 160 : .Visible = True
            End With
            With Styles.Col_5
                .Title = "現場名１" : .HAlign = CellHorizontalAlignment.Left : .Width = 230 : .Visible = True
            End With
            With Styles.Col_6
                .Title = "担当者略名" : .HAlign = CellHorizontalAlignment.Left : .Width = 80 : .Visible = True
            End With

            '-----------------------
            '-- 一覧データ設定
            '-----------------------
            With DspData
                .Clear()
                For intCnt As Integer = 0 To PI_DataLst.Count - 1

                    '-- Itemの初期化
                    OneData.Initialize()

                    '-- データセット
                    OneData.Fld_0 = PI_DataLst(intCnt).SEIBIURI_DATA_NO
                    ' A filled square marks records logged as deleted; every other log kind gets
                    ' an empty square.
                    If PI_DataLst(intCnt).LOG_FL = FKDef.genmLogKbn.Delete Then
                        OneData.Fld_1 = "■"
                    Else
                        OneData.Fld_1 = "□"
                    End If
                    OneData.Fld_2 = PI_DataLst(intCnt).SEIBIURI_NO
                    OneData.Fld_3 = PI_DataLst(intCnt).URI_YMD
                    ' Only an 8-character value is reformatted with slashes; values of any other
                    ' length, including empty, are shown as stored.
                    If OneData.Fld_3.Length = 8 Then
                        OneData.Fld_3 = Com06.ToYMDFormat(OneData.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    OneData.Fld_4 = PI_DataLst(intCnt).TOKSK_NM1
                    OneData.Fld_5 = PI_DataLst(intCnt).GENBA_NM1
                    OneData.Fld_6 = PI_DataLst(intCnt).TAN_RM

                    .Add(OneData)
                Next
            End With

            '-- 照会ForEx呼び出し
            If FK05.ShowSansyo(Me, "伝票No", Styles, DspData, PO_SelIdx) <> 0 Then Exit Try

            ' Skipped when ShowSansyo returns non-zero, so that case returns -255.
            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            ' Only exceptions fill sErr. A non-zero result from ShowSansyo returns -255 without
            ' any message box.
            If sErr <> "" Then
                MessageBox.Show(sErr, "整備売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Expects m_nRirekiPos to be between 0 and m_Rireki.Count - 1; an index outside that range
    ''' throws, and the catch turns it into -255 with PO_ErrMsg. The result is 0 only after the
    ''' header, grid and navigation area have all been updated.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer = -255

        Try

            PO_ErrMsg = ""

            With m_Rireki(m_nRirekiPos)
                '---- ヘッダ部
                lblKensyuNo.Text = .KENSYU_NO
                lblTokskCd.Text = .TOKSK_CD
                lblTokskNm1.Text = .TOKSK_NM1
                lblTokskNm2.Text = .TOKSK_NM2
                lblGenbaCd.Text = .GENBA_CD
                lblGenbaNm1.Text = .GENBA_NM1
                lblGenbaNm2.Text = .GENBA_NM2
                lblUriYmd.Text = Com06.Com06_DayFmt(.URI_YMD)
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                BusinessNameLabel.Text = .JIGYOU_RM
                lblHenkYmd.Text = Com06.Com06_DayFmt(.HENK_YMD)
                ' These two dates use ToYMDFormat with slashes, while the sales and change dates
                ' above use Com06_DayFmt.
                lblLeaseEndYmd.Text = Com06.ToYMDFormat(.LEASE_END_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblKensyuYmd.Text = Com06.ToYMDFormat(.KENSYU_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblSoukoCd.Text = .SOUKO_CD
                lblSoukoRm.Text = .SOUKO_RM
                '***** メモ表示 *****'
                g_sMemo = .MEMO
                If .MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                Else
                    btnMemo.Text = "メモ 有"
                End If
                lblMemo.Text = .MEMO
            End With

            '---- スプレッド部
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Bd, PO_ErrMsg) <> 0 Then Exit Try

            '---- ボタン・ラベル部
            lblRirekiPos.Text = m_nRirekiPos + 1
            ' If SetSpdFromList fails, Exit Try skips this section and the result stays -255 with
            ' its message. The header labels are already updated, but the position, log and button
            ' labels keep their previous values.
            InputPersonNoteLabel.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            MaintenanceDateLabel.Text = m_Rireki(m_nRirekiPos).MNT_YMD
            With lblLogFl
                ' The log kind sets both the text and the colour. Any value not listed shows
                ' "(不明)" in black.
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規" : .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後" : .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前" : .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.CurRec
                        .Text = "現在" : .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)" : .ForeColor = Color.Black
                End Select
            End With
            ' Bold fonts show the directions you can move in. With three entries at position 0,
            ' First and Previous are normal while Next and Last are bold; at position 2 it is the
            ' reverse. With a single entry, all four are normal.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold : btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold : btnMovePrevious.Font = m_fntUnBold
            End If
            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold : btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold : btnMoveNext.Font = m_fntUnBold
            End If

            MaintenancePageIdLabel.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            MaintenanceComputerNameLabel.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM
            ' Set only after every label above has been written, so a partial refresh never
            ' returns 0.
            Ret = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        Return Ret

    End Function

End Class

' Writes one summary row of the sales detail report into XlsxReport1, at the shared row index
' m_xlsOutRowCount, and each successful call moves that index down one row. Both functions follow
' the same order. They first decide whether the sort-key code and name columns are filled, using
' KaiPageGoukei's result or the caller's key-change flags. They then write key 3 and the formatted
' figures, and bold the figures on "計" rows. Any exception is shown in a message box and reported
' as -255, and errors raised by the report component go to Com02_JudgeVBReportError.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Printing
Imports AdvanceSoftware

Partial Public Class SalesDetailForm
	Inherits FRM_COM01_001

    ''' <summary>
	''' 出力行数を超えた場合の改行処理
	''' </summary>
	''' <param name="PI_row">DataRow</param>
	''' <param name="PI_PrintKey1">条件1変わり</param>
	''' <param name="PI_PrintKey2">条件2変わり</param>
	''' <returns>0:=正常終了、-255:=異常終了</returns>
	Private Function PrintRowGoukei(ByRef PI_row As DataRow, ByVal PI_PrintKey1 As Boolean, ByVal PI_PrintKey2 As Boolean) As Integer
		' Stays empty unless Catch fills it, so Finally shows the dialog only after a failure.
		Dim strErrMessage As String = ""				'エラーメッセージ
        Dim intRow As Integer

        ' Preset to the failure code so any exception returns -255; only a run through the whole
        ' Try reaches the 0 below.
        PrintRowGoukei = -255

        Try
		    ' <2> 報告書クラスを制御
		    With XlsxReport1

			    ' <3> ********* 本頁部分の制御を行う ***********
                Dim blnKaiPage As Boolean = KaiPageGoukei()
                ' The row is read once, so every cell of this call lands on the same row. The
                ' counter is raised only after all writes succeed, so a failed call leaves it
                ' unchanged and the next call writes that row again.
                intRow = m_xlsOutRowCount
                ' Key 1 code and name are written only when KaiPageGoukei returns True or the
                ' caller flags a key 1 change. For example, two rows with the same key 1 and no
                ' True from KaiPageGoukei leave the second row's key 1 columns blank.
                If (blnKaiPage Or PI_PrintKey1) Then
                    .Cell("**並べ替え１コード", 0, intRow).Value = CStr(PI_row("KEY1_CD")).Trim
                    .Cell("**並べ替え１名称", 0, intRow).Value = CStr(PI_row("KEY1_NM")).Trim
                Else
                    ' A "計" row still gets its name even without a key change, but not its code.
                    ' The check uses the untrimmed value, so a padded "計 " does not match.
                    If CStr(PI_row("KEY1_NM")) = "計" Then
                        .Cell("**並べ替え１名称", 0, intRow).Value = CStr(PI_row("KEY1_NM")).Trim
                    End If
                End If
                If (blnKaiPage Or PI_PrintKey2) Then
                    .Cell("**並べ替え２コード", 0, intRow).Value = CStr(PI_row("KEY2_CD")).Trim
                    .Cell("**並べ替え２名称", 0, intRow).Value = CStr(PI_row("KEY2_NM")).Trim
                Else
                    If CStr(PI_row("KEY2_NM")) = "計" Then
                        .Cell("**並べ替え２名称", 0, intRow).Value = CStr(PI_row("KEY2_NM")).Trim
                    End If
                End If

                ' Key 3 has no change check and is written on every row.
                .Cell("**並べ替え３コード", 0, intRow).Value = CStr(PI_row("KEY3_CD")).Trim
                .Cell("**並べ替え３名称", 0, intRow).Value = CStr(PI_row("KEY3_NM")).Trim


                ' The quantity format comes from the shared setting gstrFmtSurSyosuDisp. The money
                ' columns use "#,##0", so 1234567 shows as 1,234,567 with no decimals.
                .Cell("**数量", 0, intRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**数量", 0, intRow).Value = PI_row("SUR")
                .Cell("**金額", 0, intRow).Attr.Format = "#,##0"
                ' Here 金額 takes NORMAL_KIN, and 基本料 and 合計金額 are filled as well. The _Zei variant
                ' puts TARGET_KIN in 金額 and writes neither of those columns.
                .Cell("**金額", 0, intRow).Value = PI_row("NORMAL_KIN")
                .Cell("**基本料", 0, intRow).Attr.Format = "#,##0"
                .Cell("**基本料", 0, intRow).Value = PI_row("KIHON_KIN")
                .Cell("**合計金額", 0, intRow).Attr.Format = "#,##0"
                .Cell("**合計金額", 0, intRow).Value = PI_row("TARGET_KIN")
                .Cell("**原価", 0, intRow).Attr.Format = "#,##0"
                .Cell("**原価", 0, intRow).Value = PI_row("GENKA")
                .Cell("**税抜粗利", 0, intRow).Attr.Format = "#,##0"
                .Cell("**税抜粗利", 0, intRow).Value = PI_row("ARARI")
                ' The tax column is filled, and later bolded, only when the summary type is
                ' TotalWithTax.
                If MDL_LU01_Main.m_Joken.SyukeiGokei = CellDefinitions.SummaryType.TotalWithTax Then
                    .Cell("**消費税", 0, intRow).Attr.Format = "#,##0"
                    .Cell("**消費税", 0, intRow).Value = PI_row("TARGET_ZEI")
                End If
                ' The margin rate is written as text with no cell format, so it appears exactly as
                ' the row holds it.
                .Cell("**粗利率", 0, intRow).Value = CStr(PI_row("ARARI_RITU"))

                ' A row counts as a subtotal when key 1 or key 2 name is "計". 基本料 and 合計金額 are not
                ' bolded.
                If CStr(PI_row("KEY1_NM")) = "計" Or CStr(PI_row("KEY2_NM")) = "計" Then
                    .Cell("**数量", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**金額", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**原価", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**税抜粗利", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**粗利率", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    If MDL_LU01_Main.m_Joken.SyukeiGokei = CellDefinitions.SummaryType.TotalWithTax Then
                        .Cell("**消費税", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    End If
                End If

            End With

		    ' 次行に移す
		    m_xlsOutRowCount += 1

            ' 0 is set only after the row counter has moved, so a 0 result always means a row was
            ' consumed.
            PrintRowGoukei = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names its class
            ' and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                ' Runs from Finally, after Catch has set the text, and only on failure.
                MessageBox.Show(strErrMessage, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    ''' <summary>
    ''' 出力行数を超えた場合の改行処理:税あり
    ''' </summary>
    ''' <param name="PI_row">DataRow</param>
    ''' <param name="PI_PrintKey1">条件1変わり</param>
    ''' <param name="PI_PrintKey2">条件2変わり</param>
    ''' <returns>0:=正常終了、-255:=異常終了</returns>
    Private Function PrintRowGoukei_Zei(ByRef PI_row As DataRow, ByVal PI_PrintKey1 As Boolean, ByVal PI_PrintKey2 As Boolean) As Integer
        Dim strErrMessage As String = ""				'エラーメッセージ
        Dim intRow As Integer

        PrintRowGoukei_Zei = -255

        Try
            ' <2> 報告書クラスを制御
            With XlsxReport1

                ' <3> ********* 本頁部分の制御を行う ***********
                Dim blnKaiPage As Boolean = KaiPageGoukei()
                intRow = m_xlsOutRowCount
                If (blnKaiPage Or PI_PrintKey1) Then
                    .Cell("**並べ替え１コード", 0, intRow).Value = CStr(PI_row("KEY1_CD")).Trim
                    ' Unlike PrintRowGoukei, names here are written untrimmed, while codes are
                    ' still trimmed.
                    .Cell("**並べ替え１名称", 0, intRow).Value = CStr(PI_row("KEY1_NM"))
                Else
                    If CStr(PI_row("KEY1_NM")) = "計" Then
                        .Cell("**並べ替え１名称", 0, intRow).Value = CStr(PI_row("KEY1_NM"))
                    End If
                End If
                If (blnKaiPage Or PI_PrintKey2) Then
                    .Cell("**並べ替え２コード", 0, intRow).Value = CStr(PI_row("KEY2_CD")).Trim
                    .Cell("**並べ替え２名称", 0, intRow).Value = CStr(PI_row("KEY2_NM"))
                Else
                    If CStr(PI_row("KEY2_NM")) = "計" Then
                        .Cell("**並べ替え２名称", 0, intRow).Value = CStr(PI_row("KEY2_NM"))
                    End If
                End If

                .Cell("**並べ替え３コード", 0, intRow).Value = CStr(PI_row("KEY3_CD")).Trim
                .Cell("**並べ替え３名称", 0, intRow).Value = CStr(PI_row("KEY3_NM"))


                .Cell("**数量", 0, intRow).Attr.Format = gstrFmtSurSyosuDisp
                .Cell("**数量", 0, intRow).Value = PI_row("SUR")
                .Cell("**金額", 0, intRow).Attr.Format = "#,##0"
                ' In this variant 金額 carries TARGET_KIN instead of NORMAL_KIN.
                .Cell("**金額", 0, intRow).Value = PI_row("TARGET_KIN")
                .Cell("**原価", 0, intRow).Attr.Format = "#,##0"
                .Cell("**原価", 0, intRow).Value = PI_row("GENKA")
                .Cell("**税抜粗利", 0, intRow).Attr.Format = "#,##0"
                .Cell("**税抜粗利", 0, intRow).Value = PI_row("ARARI")
                If MDL_LU01_Main.m_Joken.SyukeiGokei = CellDefinitions.SummaryType.TotalWithTax Then
                    .Cell("**消費税", 0, intRow).Attr.Format = "#,##0"
                    .Cell("**消費税", 0, intRow).Value = PI_row("TARGET_ZEI")
                End If
                .Cell("**粗利率", 0, intRow).Value = CStr(PI_row("ARARI_RITU"))

                If CStr(PI_row("KEY1_NM")) = "計" Or CStr(PI_row("KEY2_NM")) = "計" Then
                    ' The Bold and Italic flags are combined with Or, so the quantity on subtotal
                    ' rows gets both styles; the other columns get Bold only.
                    .Cell("**数量", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold Or VBReport.FontStyle.Italic
                    .Cell("**金額", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**原価", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**税抜粗利", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    .Cell("**粗利率", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    If MDL_LU01_Main.m_Joken.SyukeiGokei = CellDefinitions.SummaryType.TotalWithTax Then
                        .Cell("**消費税", 0, intRow).Attr.FontStyle = VBReport.FontStyle.Bold
                    End If
                End If

            End With

            ' 次行に移す
            m_xlsOutRowCount += 1

            PrintRowGoukei_Zei = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMessage = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMessage <> "" Then
                MessageBox.Show(strErrMessage, "売上明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    ' エラーイベントトラップ
    Private Sub XlsxReport1_Error(ByVal sender As System.Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by the report object are passed, with its event arguments, to the shared
        ' judging routine.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

End Class

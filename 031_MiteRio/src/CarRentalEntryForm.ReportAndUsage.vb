' Prints a car-rental slip from the record in m_CarNew into an Excel template, and keeps the
' screen's derived usage and fee fields up to date while the user edits. PrintData writes the
' template's "**" named cells between a Report.Start/Page.Start pair and a Page.End/Report.End
' pair, and returns 0 or -255 with a message. The Validating handlers run only when the sender's
' Modified flag is set, and they clear that flag before recomputing a difference (time or
' distance) or an amount (quantity times unit price). The three amount handlers call RefreshTotal
' only after a result within range has been stored. Overflow and exception messages are collected
' in strMsg and shown once, in Finally, as a warning box.
Imports AdvanceSoftware.VBReport8

Partial Public Class CarRentalEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 帳票印刷処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>INTエラーコード  0：正常終了  -255：異常終了</returns>
    ''' <remarks></remarks>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer

        ' The result starts as the failure code and only becomes 0 after both End calls succeed,
        ' so any exception returns -255 with the message in PO_ErrMsg.
        PrintData = -255

        Try
            ' The message is cleared first so a caller reusing the variable never sees text from
            ' an earlier call after a success.
            PO_ErrMsg = ""
            With Me.XlsxReport1

                ' The template path is the shared Excel directory joined to m_ExcelTemplateNm, and
                ' m_nowDocNm is passed to both Report.Start and Page.Start, so the report and its
                ' single page "1" share that name.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(m_nowDocNm)

                ' Cells can be written only between Page.Start and Page.End, and the page must end
                ' before the report ends, as the calls below do.
                .Report.File()
                .Page.Start(m_nowDocNm, "1")

                '日付
                .Cell("**発行日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                '借受人-氏名
                .Cell("**借受人_氏名").Value = m_CarNew.KARI_NAME
                '借受人-TEL
                .Cell("**借受人_TEL").Value = m_CarNew.KARI_TEL
                '借受人-住所
                .Cell("**借受人_住所").Value = m_CarNew.KARI_ADR

                '運転者-氏名
                .Cell("**運転者_氏名").Value = m_CarNew.UNTE_NAME
                '運転者-TEL
                .Cell("**運転者_TEL").Value = m_CarNew.UNTE_TEL
                '運転者-住所
                .Cell("**運転者_住所").Value = m_CarNew.UNTE_ADR
                '運転者-生年月日
                .Cell("**運転者_生年月日").Value = m_CarNew.UNTE_NENGO & Com06.ToYMDFormat(m_CarNew.UNTE_DATE_OF_BIRTH, Com06.FORMAT_DATE_TYPE.JP_2YMD)
                '運転者-性別
                If m_CarNew.UNTE_SEX = 0 Then
                    ' A UNTE_SEX of 0 prints 男 and any other value, including an unexpected code,
                    ' prints 女.
                    .Cell("**運転者_性別").Value = "男"
                Else
                    .Cell("**運転者_性別").Value = "女"
                End If
                '運転者-免許証番号
                .Cell("**運転者_免許証番号").Value = m_CarNew.UNTE_LICENSE_NO
                '運転者-免許証有効期限
                .Cell("**運転者_免許証有効期限").Value = m_CarNew.UNTE_LICENSE_LIMIT_NENGO & Com06.ToYMDFormat(m_CarNew.UNTE_LICENSE_LIMIT_YMD, Com06.FORMAT_DATE_TYPE.JP_2YMD)
                '運転者-免許証種別
                .Cell("**運転者_免許証種別").Value = m_CarNew.UNTE_LICENSE_SYU

                '貸渡開始日時
                .Cell("**貸渡開始日時").Value = Com06.ToYMDFormat(m_CarNew.KASI_KIKAN_FROM_YMD, Com06.FORMAT_DATE_TYPE.JP_YMD) & " " & m_CarNew.KASI_KIKAN_FROM_TIME
                '貸渡終了日時
                .Cell("**貸渡終了日時").Value = Com06.ToYMDFormat(m_CarNew.KASI_KIKAN_TO_YMD, Com06.FORMAT_DATE_TYPE.JP_YMD) & " " & m_CarNew.KASI_KIKAN_TO_TIME

                '貸渡車両(ﾅﾝﾊﾞｰ)
                .Cell("**貸渡車両ﾅﾝﾊﾞｰ").Value = m_CarNew.M57_CAR_LISENCE_NO
                '貸渡車種
                .Cell("**貸渡車種").Value = m_CarNew.M57_CAR_SYU_NM
                '貸渡車名
                .Cell("**貸渡車名").Value = m_CarNew.M57_CAR_NAME
                '貸渡車色
                .Cell("**貸渡車色").Value = m_CarNew.M57_CAR_COLOR

                '使用目的
                .Cell("**使用目的").Value = m_CarNew.KASI_MOKUTEKI
                '人数
                .Cell("**人数").Value = m_CarNew.KASI_NINZU

                '貸渡事務所名
                .Cell("**貸渡事務所名").Value = m_CarNew.KASI_MISE_NM_OUT
                '返還事務所名
                .Cell("**返還事務所名").Value = m_CarNew.KASI_MISE_NM_IN

                'メモ①
                .Cell("**メモ１").Value = m_CarNew.KASI_MEMO1
                'メモ②
                .Cell("**メモ２").Value = m_CarNew.KASI_MEMO2
                'メモ③
                .Cell("**メモ３").Value = m_CarNew.KASI_MEMO3

                '発扱者
                .Cell("**発扱者").Value = m_CarNew.KASININ_TAN_NM_OUT
                '着扱者
                .Cell("**着扱者").Value = m_CarNew.KASININ_TAN_NM_IN

                '領収日
                If chkInziRyosyuYmd.Checked Then
                    ' The receipt date is written only when chkInziRyosyuYmd is checked; otherwise
                    ' this method leaves that template cell untouched.
                    .Cell("**領収日").Value = Com06.ToYMDFormat(m_CarNew.RYOSYU_YMD, Com06.FORMAT_DATE_TYPE.JP_YMD)
                End If

                '出庫日時
                .Cell("**出庫日時").Value = Com06.ToYMDFormat(m_CarNew.SIYO_OUT_YMD, Com06.FORMAT_DATE_TYPE.JP_YMD) & " " & m_CarNew.SIYO_OUT_TIME
                '出庫Km
                .Cell("**出庫Km").Attr.Format = "#,##0"
                ' The format is set before the value, so a distance of 12345 prints as 12,345; the
                ' other numeric cells below follow the same pattern.
                .Cell("**出庫Km").Value = m_CarNew.SIYO_OUT_KYORI
                '入庫日時
                .Cell("**入庫日時").Value = Com06.ToYMDFormat(m_CarNew.SIYO_IN_YMD, Com06.FORMAT_DATE_TYPE.JP_YMD) & " " & m_CarNew.SIYO_IN_TIME
                '入庫Km
                .Cell("**入庫Km").Attr.Format = "#,##0"
                .Cell("**入庫Km").Value = m_CarNew.SIYO_IN_KYORI
                '差引時間
                .Cell("**差引時間").Value = m_CarNew.SIYO_DIFF_HOUR & " 時間 " & m_CarNew.SIYO_DIFF_MINUTE & " 分"
                '差引Km
                .Cell("**差引Km").Attr.Format = "#,##0"
                .Cell("**差引Km").Value = m_CarNew.SIYO_DIFF_KYORI

                '基本料金_単価
                Select Case If(FK01.gKetaTANKA_SYOSU_DISP = 0, enmInjiDecimalZero.Zero, m_TankaInjiDecZero)
                    ' m_TankaInjiDecZero decides how the four unit prices show their decimal
                    ' places. Zero uses ToEffectiveDigit_Zero, Space uses ToEffectiveDigit, and
                    ' any other value uses the Zero form with trailing zeros stripped. With no
                    ' decimal places shown there is nothing to strip, so the Zero form is used and
                    ' 1,500 prints whole.
                    Case enmInjiDecimalZero.Zero
                        .Cell("**基本料金_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_KIHON_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                        '超過料金_時間_単価
                        .Cell("**超過料金_時間_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_OVER_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                        '超過料金_Km_単価
                        .Cell("**超過料金_Km_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_OVERKM_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                        '燃料代金_単価
                        .Cell("**燃料代金_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_GAS_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                    Case enmInjiDecimalZero.Space
                        .Cell("**基本料金_単価").Value = ToCurrency(Com06.ToEffectiveDigit(m_CarNew.KIN_KIHON_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                        '超過料金_時間_単価
                        .Cell("**超過料金_時間_単価").Value = ToCurrency(Com06.ToEffectiveDigit(m_CarNew.KIN_OVER_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                        '超過料金_Km_単価
                        .Cell("**超過料金_Km_単価").Value = ToCurrency(Com06.ToEffectiveDigit(m_CarNew.KIN_OVERKM_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                        '燃料代金_単価
                        .Cell("**燃料代金_単価").Value = ToCurrency(Com06.ToEffectiveDigit(m_CarNew.KIN_GAS_TANKA, FK01.gKetaTANKA_SYOSU_DISP))
                    ' The trims remove trailing "0" characters and then a trailing ".", so a
                    ' string such as "1,500.50" becomes "1,500.5" and "1,500.00" becomes "1,500".
                    Case Else
                        '基本料金_単価
                        .Cell("**基本料金_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_KIHON_TANKA, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                        '超過料金_時間_単価
                        .Cell("**超過料金_時間_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_OVER_TANKA, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                        '超過料金_Km_単価
                        .Cell("**超過料金_Km_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_OVERKM_TANKA, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                        '燃料代金_単価
                        .Cell("**燃料代金_単価").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_GAS_TANKA, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                End Select

                '基本料金_時間
                .Cell("**基本料金_時間").Attr.Format = "#,##0"
                .Cell("**基本料金_時間").Value = m_CarNew.KIN_KIHON_HOUR
                '基本料金
                .Cell("**基本料金").Attr.Format = "#,##0"
                ' The amounts here are copied as stored in m_CarNew; this method recomputes none
                ' of them, so they must already agree with the hours and unit prices.
                .Cell("**基本料金").Value = m_CarNew.KIN_KIHON_KIN


                '超過料金_時間_時間
                .Cell("**超過料金_時間_時間").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_OVER_HOUR, 2))
                '超過料金_時間
                .Cell("**超過料金_時間").Attr.Format = "#,##0"
                .Cell("**超過料金_時間").Value = m_CarNew.KIN_OVER_KIN
                '超過料金_Km_Km
                .Cell("**超過料金_Km_Km").Attr.Format = "#,##0"
                .Cell("**超過料金_Km_Km").Value = m_CarNew.KIN_OVERKM_KM
                '超過料金_Km
                .Cell("**超過料金_Km").Attr.Format = "#,##0"
                .Cell("**超過料金_Km").Value = m_CarNew.KIN_OVERKM_KIN

                '燃料代金_ﾘｯﾄﾙ
                .Cell("**燃料代金_ﾘｯﾄﾙ").Value = ToCurrency(Com06.ToEffectiveDigit_Zero(m_CarNew.KIN_GAS_LITER, 2))
                '燃料代金
                .Cell("**燃料代金").Attr.Format = "#,##0"
                ' Like the over-time hours, the litres use a fixed 2 decimal places rather than
                ' FK01.gKetaTANKA_SYOSU_DISP, and they are written as strings without an
                ' Attr.Format.
                .Cell("**燃料代金").Value = m_CarNew.KIN_GAS_KIN

                'その他代金１_ﾀｲﾄﾙ
                .Cell("**その他代金１_ﾀｲﾄﾙ").Value = m_CarNew.KIN_OTHER_TITLE1
                'その他代金１_名称
                .Cell("**その他代金１_名称").Value = m_CarNew.KIN_OTHER_NM1
                'その他代金１_金額
                .Cell("**その他代金１_金額").Attr.Format = "#,##0"
                .Cell("**その他代金１_金額").Value = m_CarNew.KIN_OTHER_KIN1

                'その他代金２_ﾀｲﾄﾙ
                .Cell("**その他代金２_ﾀｲﾄﾙ").Value = m_CarNew.KIN_OTHER_TITLE2
                'その他代金２_名称
                .Cell("**その他代金２_名称").Value = m_CarNew.KIN_OTHER_NM2
                'その他代金２_金額
                .Cell("**その他代金２_金額").Attr.Format = "#,##0"
                .Cell("**その他代金２_金額").Value = m_CarNew.KIN_OTHER_KIN2

                'その他代金３_ﾀｲﾄﾙ
                .Cell("**その他代金３_ﾀｲﾄﾙ").Value = m_CarNew.KIN_OTHER_TITLE3
                'その他代金３_名称
                .Cell("**その他代金３_名称").Value = m_CarNew.KIN_OTHER_NM3
                'その他代金３_金額
                .Cell("**その他代金３_金額").Attr.Format = "#,##0"
                .Cell("**その他代金３_金額").Value = m_CarNew.KIN_OTHER_KIN3

                '税抜合計
                .Cell("**税抜合計").Attr.Format = "#,##0"
                ' The totals, tax and deposit figures are also taken straight from m_CarNew, so
                ' values that have not been refreshed on the record print as they are.
                .Cell("**税抜合計").Value = m_CarNew.KIN_ZEINUKI
                '消費税率
                .Cell("**消費税率").Value = m_CarNew.KIN_ZEIRITU
                '消費税
                .Cell("**消費税").Attr.Format = "#,##0"
                .Cell("**消費税").Value = m_CarNew.KIN_ZEI_KIN
                '税込合計
                .Cell("**税込合計").Attr.Format = "#,##0"
                .Cell("**税込合計").Value = m_CarNew.KIN_ZEIKOMI
                '保険料_名称
                .Cell("**保険料_名称").Value = m_CarNew.KIN_HOKEN_NM
                '保険料
                .Cell("**保険料").Attr.Format = "#,##0"
                .Cell("**保険料").Value = m_CarNew.KIN_HOKEN_KIN
                '合計
                .Cell("**合計").Attr.Format = "#,##0"
                .Cell("**合計").Value = m_CarNew.KIN_SYOKEI
                '前受金
                .Cell("**前受金").Attr.Format = "#,##0"
                .Cell("**前受金").Value = m_CarNew.KIN_MAE_KIN
                '差引額
                .Cell("**差引額").Attr.Format = "#,##0"
                .Cell("**差引額").Value = m_CarNew.KIN_SASI_KIN

                ' The page is closed before the report; the Finally block below repeats both
                ' calls.
                .Page.End()
                .Report.End()
            End With
            PrintData = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds this class's type
            ' name and "PrintData" after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            ' Both End calls run again here, so the report is closed even when an exception
            ' stopped the With block; after a normal finish they may throw, so each has its own
            ' empty Catch, which lets the second still run and keeps Finally from raising.
            Try
                Me.XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                Me.XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Errors raised by the report component are passed, along with the component itself, to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' その他代金のコンボから名称を設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboKinOtherTitle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
        cboKinOtherTitle1.SelectedIndexChanged, cboKinOtherTitle2.SelectedIndexChanged, cboKinOtherTitle3.SelectedIndexChanged

        Dim cboOtherTitle As Ctl_GcColorCombo
        Dim txtOtherNm As Ctl_GcColorText

        ' The sender's Name selects the combo and text pair to update; a sender not named as combo
        ' 1 or 2 falls to set 3.
        Select Case DirectCast(sender, Control).Name
            Case cboKinOtherTitle1.Name
                cboOtherTitle = cboKinOtherTitle1
                txtOtherNm = txtKinOtherNm1
            Case cboKinOtherTitle2.Name
                cboOtherTitle = cboKinOtherTitle2
                txtOtherNm = txtKinOtherNm2
            Case Else
                cboOtherTitle = cboKinOtherTitle3
                txtOtherNm = txtKinOtherNm3
        End Select

        ' SelectedIndex -1 means nothing is selected, which clears the name; otherwise the
        ' selected item's Tag, trimmed, becomes the name text.
        If cboOtherTitle.SelectedIndex > -1 Then
            txtOtherNm.Text = CStr(cboOtherTitle.SelectedItem.Tag).Trim
        Else
            txtOtherNm.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the usage duration from the check-out and check-in date and time fields whenever
    ''' one of the four is left after an edit.
    ''' </summary>
    Private Sub txtSiyo_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles _
            txtSiyoInYmd.Validating, txtSiyoOutYmd.Validating, txtSiyoInTime.Validating, txtSiyoOutTime.Validating
        Dim strMsg As String = ""
        Dim ymdFrom As DateTime, ymdTo As DateTime
        Dim hourVal As Integer = 0
        Dim minuteVal As Integer = 0

        Try
            ' Only an edited field triggers the work, and Modified is cleared at once, so leaving
            ' the field again without a change does nothing.
            If CType(sender, Ctl_GcColorDate_NoFormat).Modified Then
                ' Editing the check-in date also copies it to the receipt date, before the
                ' duration is checked.
                If CType(sender, Control).Name = txtSiyoInYmd.Name Then txtRyosyuYmd.Text = txtSiyoInYmd.Text
                CType(sender, Ctl_GcColorDate_NoFormat).Modified = False
                ' Both dates are required; if either is empty, the duration fields keep their
                ' current values.
                If txtSiyoOutYmd.Value.HasValue And txtSiyoInYmd.Value.HasValue Then

                    ' When a time is present, the date is formatted and joined with the time plus
                    ' ":00" seconds; without a time, the date alone is parsed as a date.
                    If txtSiyoOutTime.Value.HasValue Then
                        ymdFrom = Com06_ToDate(Com06_DayFmt(txtSiyoOutYmd.Text) & " " & txtSiyoOutTime.Text & ":00", Com06.DATESTR_TYPE.ALL)
                    Else
                        ymdFrom = Com06_ToDate(txtSiyoOutYmd.Text, Com06.DATESTR_TYPE.YMD)
                    End If
                    If txtSiyoInTime.Value.HasValue Then
                        ymdTo = Com06_ToDate(Com06_DayFmt(txtSiyoInYmd.Text) & " " & txtSiyoInTime.Text & ":00", Com06.DATESTR_TYPE.ALL)
                    Else
                        ymdTo = Com06_ToDate(txtSiyoInYmd.Text, Com06.DATESTR_TYPE.YMD)
                    End If

                    ' Only a check-in after check-out is computed, so equal or reversed times
                    ' leave the duration fields as they were.
                    If ymdFrom < ymdTo Then
                        ' The whole minutes are split into hours and minutes; for example, 1,590
                        ' minutes gives 26 hours and 30 minutes.
                        Dim numval As Integer = CInt(DateDiff(DateInterval.Minute, ymdFrom, ymdTo))
                        hourVal = numval \ 60
                        minuteVal = numval Mod 60
                        ' More than 99,999 hours resets both fields to 0 with a warning instead of
                        ' storing a partial value.
                        If 99999D < hourVal Or hourVal < 0D Then
                            strMsg = "使用内容の差引の自動計算でオーバーフローしました。"
                            txtSiyoDiffHour.Value = 0
                            ' Modified is cleared after each programmatic set, because that flag
                            ' is what these handlers test to decide that the user changed a field.
                            txtSiyoDiffHour.Modified = False
                            txtSiyoDiffMinute.Value = 0
                            txtSiyoDiffMinute.Modified = False
                        ElseIf 59D < minuteVal Or minuteVal < 0D Then
                            strMsg = "使用内容の差引の自動計算でオーバーフローしました。"
                            txtSiyoDiffHour.Value = 0
                            txtSiyoDiffHour.Modified = False
                            txtSiyoDiffMinute.Value = 0
                            txtSiyoDiffMinute.Modified = False
                        Else
                            txtSiyoDiffHour.Value = hourVal
                            txtSiyoDiffHour.Modified = False
                            txtSiyoDiffMinute.Value = minuteVal
                            txtSiyoDiffMinute.Modified = False
                        End If
                    End If


                End If
            End If
        Catch ex As Exception
            ' An exception, for example from a date that cannot be parsed, becomes the message
            ' with this class and method name and is shown in Finally.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            ' At most one warning is shown per validation, whether it comes from an overflow or an
            ' exception.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the distance driven from the check-out and check-in odometer readings after
    ''' either one is edited.
    ''' </summary>
    Private Sub txtSiyoKm_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtSiyoInKyori.Validating, txtSiyoOutKyori.Validating
        Dim strMsg As String = ""
        Dim KmVal As Decimal = 0

        Try
            If CType(sender, Ctl_GcColorNum).Modified Then
                CType(sender, Ctl_GcColorNum).Modified = False
                ' Comparing the nullable values gives no result when either is empty, so the
                ' difference is computed only when both are present and the check-in reading is
                ' larger; for example, 12,000 and 12,350 give 350.
                If txtSiyoOutKyori.Value < txtSiyoInKyori.Value Then
                    KmVal = txtSiyoInKyori.Value.Value - txtSiyoOutKyori.Value.Value
                    ' A difference above 9,999,999 sets the stored distance to 0 with a warning.
                    If 9999999D < KmVal Or KmVal < 0D Then
                        strMsg = "使用内容の差引の自動計算でオーバーフローしました。"
                        txtSiyoDiffKyori.Value = 0
                        txtSiyoDiffKyori.Modified = False
                    Else
                        txtSiyoDiffKyori.Value = KmVal
                        txtSiyoDiffKyori.Modified = False
                    End If
                End If
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 基本料金(単価)入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKinKihon_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtKinKihonTanka.Validating, txtKinKihonHour.Validating
        ' Each handler here recomputes one fee amount from its quantity and unit price when either
        ' input is edited.
        Dim strMsg As String = ""
        Dim wkVal As Decimal = 0

        Try
            If CType(sender, Ctl_GcColorNum).Modified Then
                CType(sender, Ctl_GcColorNum).Modified = False

                ' Value.Value throws when either field is empty, and the Catch turns that into the
                ' warning message; the product is converted to Double and rounded to 0 decimals,
                ' so 3.5 hours at 1,250 gives 4,375.
                wkVal = COM07_RoundDecimal(CType(txtKinKihonHour.Value.Value * txtKinKihonTanka.Value.Value, Double), 0, Com07.Com07_RoundKbn.UpDown, False)

                ' The allowed range is ±99,999,999,999; outside it the amount is set to 0 and
                ' RefreshTotal is not called, so the totals keep their earlier values.
                If -99999999999D > wkVal Or 99999999999D < wkVal Then
                    strMsg = "基本料金の自動計算でオーバーフローしました。"
                    txtKinKihonKin.Value = 0
                    txtKinKihonKin.Modified = False
                Else
                    txtKinKihonKin.Value = wkVal
                    txtKinKihonKin.Modified = False
                    ' The totals are refreshed only after a valid amount has been stored.
                    RefreshTotal()
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 超過料金(時間)入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKinOver_ValueValidating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtKinOverTanka.Validating, txtKinOverHour.Validating
        Dim strMsg As String = ""
        Dim wkVal As Decimal = 0

        Try
            If CType(sender, Ctl_GcColorNum).Modified Then
                CType(sender, Ctl_GcColorNum).Modified = False

                ' The same calculation is applied to the over-time hours and their unit price; an
                ' empty field again ends in the Catch.
                wkVal = COM07_RoundDecimal(CType(txtKinOverHour.Value.Value * txtKinOverTanka.Value.Value, Double), 0, Com07.Com07_RoundKbn.UpDown, False)


                ' Past the 11-digit bound, the over-time amount is set to 0 and the totals are
                ' left unrefreshed.
                If -99999999999D > wkVal Or 99999999999D < wkVal Then
                    strMsg = "超過料金(時間)の自動計算でオーバーフローしました。"
                    txtKinOverKin.Value = 0
                    txtKinOverKin.Modified = False
                Else
                    txtKinOverKin.Value = wkVal
                    txtKinOverKin.Modified = False
                    RefreshTotal()
                End If
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' 超過料金(距離)入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtKinOverKm_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtKinOverKmTanka.Validating, txtKinOverKmKm.Validating
        Dim strMsg As String = ""
        Dim wkVal As Decimal = 0

        Try
            If CType(sender, Ctl_GcColorNum).Modified Then
                CType(sender, Ctl_GcColorNum).Modified = False

                ' The excess distance is multiplied by its per-km price and rounded to a whole
                ' amount in the same way; for example, 120 km at 15 gives 1,800.
                wkVal = COM07_RoundDecimal(CType(txtKinOverKmKm.Value.Value * txtKinOverKmTanka.Value.Value, Double), 0, Com07.Com07_RoundKbn.UpDown, False)

                ' The same ±99,999,999,999 bound applies here, and an overflow sets the amount to
                ' 0 without calling RefreshTotal.
                If -99999999999D > wkVal Or 99999999999D < wkVal Then
                    strMsg = "超過料金(距離)の自動計算でオーバーフローしました。"
                    txtKinOverKmKin.Value = 0
                    txtKinOverKmKin.Modified = False
                Else
                    txtKinOverKmKin.Value = wkVal
                    txtKinOverKmKin.Modified = False
                    RefreshTotal()
                End If
            End If
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

End Class

' Drives the slip-number key area and lays out the detail grid for the sales update history
' inquiry screen. Pressing Enter validates the typed number, and opens the FK03Uri lookup dialog
' only when the box ends up empty. Space and F4 always open that dialog. A successful pick or
' lookup fills m_nDataNo and the header labels, then calls SubModeRirekiDsp. The setup functions
' return NO_ERROR or C_ERROR and hand back their message through PO_ErrMsg. SetSpdInfo names the
' cell styles that SpdMakeNamedStyle registers on spd1. DispSetting_By_DenpyoKinou reads column
' positions from m_SpdInfo, so it depends on SetSpdInfo having filled it.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

    '【 プロパティ定数の定義 】============================================================================

    '明細スプレッド用 - スタイル

    '【 コントロールフィールドの定義 】========================================================================

    '【 メンバー変数の定義 】======================================================================

    '【 イベント処理[Control] 】===========================================================================

    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) _
     Handles txtDenNo.KeyDown
        ' Receives the rows picked in the lookup dialog; only element 0 is read afterwards.
        Dim typFK03UriLst As New List(Of FK03Uri.gtypFK03Uri)()
        ' Result of ShowSansyo: 0 means a row was picked, and any other value leaves the screen as
        ' it was and clears m_bAutoDenpyoBox.
        Dim nCancelFlg As Integer


        '-------------------------------------------------------
        '[Enterキー]または[スペースキー]押下時、照会処理を実行
        '[F4:照会ボタン押下時
        '-------------------------------------------------------
        Select Case e.KeyCode
            Case Keys.Return
                ' Marks Enter as handled so the default key processing does not also run.
                e.Handled = True
                ' Runs the same lookup as leaving the box, so a typed number is resolved before
                ' the emptiness check; Nothing is passed because the handler never reads e.
                Call Me.txtDenNo_Validating(sender, Nothing)
                ' The dialog opens only if the box is still empty after validation, either because
                ' nothing was typed or because the lookup failed and cleared it.
                If Trim(Me.txtDenNo.Text) = "" Then
                    '何も入力されていない場合
                    '照会画面表示
                    nCancelFlg = FK03Uri.ShowSansyo(Me, typFK03UriLst, FK03Uri.genmFK03InitialCond_KeijoFl.Any,
                                                    False,
                                                    False,
                                                    FK03Uri.genmFK03UriInitialCond_LogData.Include)
                    ' Called as soon as the dialog closes, whether or not a row was picked.
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nCancelFlg = 0 Then
                        Me.txtDenNo.Text = typFK03UriLst(0).DEN_NO
                        ' Clearing Modified stops the next Validating from looking the number up
                        ' again and overwriting the labels filled from the dialog row.
                        Me.txtDenNo.Modified = False

                        '明細検索用キー情報を保存
                        m_nDataNo = typFK03UriLst(0).DATA_NO
                        With typFK03UriLst(0)
                            Me.lblJyuNo.Text = .JYU_NO
                            Me.lblKensyuNo.Text = .KENSYU_NO
                            Me.lblTokskCd.Text = .TOKSK_CD
                            Me.lblTokskNm1.Text = .TOKSK_NM1
                            Me.lblTokskNm2.Text = .TOKSK_NM2

                            ' The tax label text is derived from the two flags inside
                            ' SetZeiKbnText.
                            SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        End With

                        ' Records that the current slip came from the lookup dialog; a cancelled
                        ' dialog sets it back to False.
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If

                ' Runs for a typed number that validation kept and for a dialog pick; an empty box
                ' after a cancelled dialog shows no history.
                If Trim(Me.txtDenNo.Text) <> "" Then
                    Call Me.SubModeRirekiDsp()
                End If

            ' Space and F4 open the dialog directly, even when the box already holds a number.
            Case Keys.Space, Keys.F4
                '照会ボタン押下時
                If Me.txtDenNo.ReadOnly = True Then Exit Sub

                ' Set only after the ReadOnly check, so in a read-only box these keys keep their
                ' normal behaviour.
                e.Handled = True
                '照会画面表示
                nCancelFlg = FK03Uri.ShowSansyo(Me, typFK03UriLst, FK03Uri.genmFK03InitialCond_KeijoFl.Any,
                                                False,
                                                False,
                                                FK03Uri.genmFK03UriInitialCond_LogData.Include)
                ' Called right after the dialog closes, as on the Enter path.
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                If nCancelFlg = 0 Then
                    Me.txtDenNo.Text = typFK03UriLst(0).DEN_NO
                    Me.txtDenNo.Modified = False

                    '明細検索用キー情報を保存
                    m_nDataNo = typFK03UriLst(0).DATA_NO
                    With typFK03UriLst(0)
                        Me.lblJyuNo.Text = .JYU_NO
                        Me.lblKensyuNo.Text = .KENSYU_NO
                        Me.lblTokskCd.Text = .TOKSK_CD
                        Me.lblTokskNm1.Text = .TOKSK_NM1
                        Me.lblTokskNm2.Text = .TOKSK_NM2

                        SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                    End With

                    m_bAutoDenpyoBox = True
                    ' Unlike the Enter path, history is shown only inside the success branch,
                    ' because here the box is never validated first.
                    Call Me.SubModeRirekiDsp()
                Else
                    m_bAutoDenpyoBox = False
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Runs only after an edit. The text is converted with CInt and looked up, and the result fills
    ''' m_nDataNo and the header labels; any failure clears them all.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As CancelEventArgs) _
     Handles txtDenNo.Validating
        Dim ErrMessage As String = ""
        Dim nErrCode As Integer
        Dim lst As New List(Of FK03Uri.gtypFK03Uri)

        With Me.txtDenNo
            If .Modified = False Then
                Exit Sub
            End If

            If .Text <> "" Then
                ' A return of 0 means lst was filled with the slips matching the number.
                nErrCode = FK03Uri.GetDenpyoLstWithLog(CInt(.Text), lst, ErrMessage)
                If nErrCode = 0 Then
                    ' Stays 0 when only one slip matches.
                    Dim nSelIdx As Integer = 0  '照会選択されたインデックス

                    ' When several slips share the number, ShowSansyoForDenNo is handed nSelIdx so
                    ' the user can choose among them.
                    If lst.Count > 1 Then
                        Call ShowSansyoForDenNo(lst, nSelIdx)
                    End If

                    With lst(nSelIdx)
                        ' Writes back the slip's own DEN_NO so the box shows it as stored.
                        Me.txtDenNo.Text = .DEN_NO
                        m_nDataNo = lst(nSelIdx).DATA_NO
                        lblJyuNo.Text = lst(nSelIdx).JYU_NO
                        lblKensyuNo.Text = lst(nSelIdx).KENSYU_NO
                        lblTokskCd.Text = lst(nSelIdx).TOKSK_CD
                        lblTokskNm1.Text = lst(nSelIdx).TOKSK_NM1
                        lblTokskNm2.Text = lst(nSelIdx).TOKSK_NM2

                        Call SetZeiKbnText(lst(nSelIdx).GENKAKE_FL,
                                           lst(nSelIdx).TAX_PROC_FL)

                    End With
                Else
                    ' On any lookup error, the box, m_nDataNo (reset to 0) and every header label
                    ' are cleared, so a later Enter finds an empty box and opens the dialog.
                    Me.txtDenNo.Text = ""
                    m_nDataNo = 0
                    lblJyuNo.Text = ""
                    lblKensyuNo.Text = ""
                    lblTokskCd.Text = ""
                    lblTokskNm1.Text = ""
                    lblTokskNm2.Text = ""
                    lblZeiKbn.Text = ""

                    ' Code 15 (no rows) clears the fields silently; every other code also shows
                    ' the message returned by the lookup.
                    If nErrCode <> 15 Then  'エラーコード[15:行なし]は除く
                        MessageBox.Show(ErrMessage, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                ' An empty box gets the same clearing without a lookup.
                Me.txtDenNo.Text = ""
                m_nDataNo = 0
                lblJyuNo.Text = ""
                lblKensyuNo.Text = ""
                lblTokskCd.Text = ""
                lblTokskNm1.Text = ""
                lblTokskNm2.Text = ""
                lblZeiKbn.Text = ""
            End If

            ' Reset so the next Validating runs only after a new edit.
            .Modified = False

        End With
    End Sub

    ''' <summary>
    ''' Shows MemoForm modally, then moves focus on from the button; any exception is reported in a
    ''' message box once the dialog is disposed.
    ''' </summary>
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) _
     Handles btnMemo.Click
        Dim ErrMessage As String = ""
        Dim frmM As MemoForm = Nothing

        Try

            frmM = New MemoForm
            Call frmM.ShowDialog(Me)
            ' Setting frmM to Nothing after Dispose keeps the Finally block from disposing it a
            ' second time.
            Call frmM.Dispose() : frmM = Nothing
            '黄色（入力可能）背景項目に戻す
            Me.SelectNextControl(btnMemo, True, True, True, True)

        Catch ex As Exception
            ' The message joins the exception text with the type and method names taken from the
            ' current stack frame.
            With New StackTrace().GetFrame(0)
                ErrMessage = ex.Message & vbCrLf & vbCrLf _
                                & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                & .GetMethod().Name
            End With
        Finally
            ' Disposes the dialog only when an exception left it alive; any error raised by that
            ' Dispose is swallowed.
            If frmM IsNot Nothing Then
                Try
                    Call frmM.Dispose() : frmM = Nothing
                Catch ex As Exception
                End Try
            End If

            ' An empty ErrMessage means no exception occurred, so no box is shown.
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_GotFocus(sender As Object, e As EventArgs) _
     Handles spd1.GotFocus
        ' Passes the grid's control name with -1, -1 as the row and column, so ShowSetumei gets no
        ' cell position.
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    Private Sub btnMove_Click(sender As Object, e As EventArgs) _
     Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        ' All four move buttons share SubMoveBtnSyori, which receives sender to tell them apart.
        SubMoveBtnSyori(sender)
    End Sub

    '【 イベント処理[Function Key] 】=======================================================================

    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()
        ' F6 puts the screen back into its initial mode through SubModeInit.
        Call SubModeInit()
    End Sub
    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub
    Protected Overrides Sub SubF10Syori()

    End Sub

    Protected Overrides Sub SubF11Syori()


    End Sub

    '【 サブルーチン処理[ 初期化 ] 】======================================================================
    Private Sub SetNrmCtlProperty()

        ' Applied separately to the key group and to the header group.
        Call InitChildCtrlAllowDrop(New Control() {Me.grpKey})
        Call InitChildCtrlAllowDrop(New Control() {Me.grpHd})

    End Sub

    ''' <summary>
    ''' Registers each named cell style on spd1 in turn. The first non-zero return leaves through
    ''' Exit Try with RtnValue still C_ERROR and PO_ErrMsg as filled by SpdComm. NO_ERROR is
    ''' returned only if all eleven styles are added.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim RtnValue As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, True,
             CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' The three text styles share the 255 length limit and differ only in horizontal
            ' alignment.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True,
             CellHorizontalAlignment.Left, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
             CellHorizontalAlignment.Center, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, "") <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.ShortDate, True,
             CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            ' Money style with 0 decimal places, limited to plus or minus 99999999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True,
             PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False,
             PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ' Differs from C_STYLENAME_INTEGER only in the flag after PO_ErrMsg (False instead of
            ' True) and in LeadingZero.No.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False,
             PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                Exit Try
            End If

            ' Decimal places come from the FK01 display settings, so how precisely quantities show
            ' follows that setting; the range is plus or minus 9999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True,
             PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True,
             PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If
            ' Unit prices also take their decimal places from FK01, with the wider range of plus
            ' or minus 999999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True,
             PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                Exit Try
            End If

            RtnValue = NO_ERROR

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                & .GetMethod().Name
            End With
        End Try

        Return RtnValue
    End Function

    ''' <summary>
    ''' Fills m_SpdInfo with 30 field definitions indexed by fldId. Fields 0 to 28 are shown in a
    ''' band two rows high, where Dan picks the row and Retu picks the column. Field 29 is hidden
    ''' and placed after them. A fldId value with no matching Case sets PO_ErrMsg and returns
    ''' C_ERROR.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Dim RtnValue As Integer = C_ERROR
        Dim nDan, nRetu As Integer  '行数、列数

        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                .DanSuu = C_SPD_DANSUU_ONELINE
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' These counts must match the loop bounds 0 to 28 and 29 to 29 and the members of
                ' fldId.
                .FldCnt_Dsp = 29
                .FldCnt_All = 30
                ' One slot per field; the slot index is the fldId value.
                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                '▼項目定義 

                For ndx As Integer = 0 To 28
                    With m_SpdInfo.Fld(ndx)
                        .Initialize()
                        ' The name is taken from the enum member, which keeps each slot and its
                        ' name paired.
                        .Nm = CType(ndx, fldId).ToString
                        .IsDisp = True
                        ' Every shown field is skippable and not editable on a new row, so the
                        ' grid is display-only.
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        ' Paired fields share a column on different rows; for example, GENTANKA is
                        ' column 11 row 0 and TANKA sits below it at column 11 row 1.
                        Select Case ndx
                            Case fldId.DENKU_RM            '伝区
                                .Retu = 0
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.HIN_CD            '品コード

                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case fldId.HIN_NM1            '品名
                                .Retu = 1
                                .Dan = 1
                                ' The product name spans columns 1 and 2 on row 1, beneath HIN_CD
                                ' and KIKAKU.
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""


                            Case fldId.KIKAKU
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case fldId.SOUKO_RM            '倉庫名称
                                .Retu = 3
                                .Dan = 0
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case fldId.SUR                  '数量
                                .Retu = 3
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = Decimal.Zero

                            Case fldId.TANI_NM                '単位
                                .Retu = 4
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""


                            Case fldId.HIN_SYU_RM
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case fldId.KIKAN_FROM
                                .Retu = 6
                                .Dan = 0
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""
                            ' Fixed separator cell; its new-row value is the literal "～" rather
                            ' than a blank.
                            Case fldId.Kikan_Between
                                .Retu = 8
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "～"
                            Case fldId.KIKAN_TO
                                .Retu = 7
                                .Dan = 1
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""
                            Case fldId.HAIT_KBN_NM
                                .Retu = 9
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""


                            Case fldId.TUKISU
                                .Retu = 10
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = Decimal.Zero
                            Case fldId.NISSU
                                .Retu = 10
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = Decimal.Zero
                            Case fldId.GENTANKA
                                .Retu = 11    '原単価
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = Decimal.Zero
                            Case fldId.GENKA
                                .Retu = 12    '原価
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = Decimal.Zero

                            Case fldId.TANKA
                                .Retu = 11
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = Decimal.Zero
                            Case fldId.KIN
                                .Retu = 12    '金額
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = Decimal.Zero

                            Case fldId.KIHON_GENTANKA
                                .Retu = 13
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = Decimal.Zero
                            Case fldId.KIHON_GENKA
                                .Retu = 14
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = Decimal.Zero

                            Case fldId.KIHON_TANKA
                                .Retu = 13
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = Decimal.Zero
                            Case fldId.KIHON_KIN
                                .Retu = 14    '金額(基本行)
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = Decimal.Zero


                            Case fldId.SIRSK_RM
                                .Retu = 15
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""


                            Case fldId.BIKOU
                                .Retu = 15
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""


                            Case fldId.IDLE_NISSU
                                .Retu = 16
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = ""


                            Case fldId.KensyuHinCd
                                .Retu = 17
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case fldId.KensyuHinNm
                                .Retu = 17    '検収用品名称
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""


                            Case fldId.CHECK_MK

                                .Retu = 18
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                            Case fldId.KAZEI_RM

                                .Retu = 19
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case Else
                                ' Reached when an index from 0 to 28 has no Case, meaning fldId
                                ' and this Select disagree; the GoTo leaves the Try block with
                                ' RtnValue still C_ERROR.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                 "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                GoTo Exit_Try

                        End Select

                        ' ColCnt_Dsp ends as the largest Retu + ColSpan over the shown fields. For
                        ' example, SOUKO_RM at Retu 3 with ColSpan 2 raises it to at least 5.
                        ' ColCnt_All is kept equal here and only grows later for hidden fields.
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With
                Next

                ' Hidden fields start at the first column after the shown ones. nDan starts at -1
                ' so the first hidden field lands on row 0, and each column takes two hidden
                ' fields before nRetu advances. For example, if ColCnt_Dsp is 20, Dummy goes to
                ' Retu 20, Dan 0, and ColCnt_All becomes 21.
                nRetu = m_SpdInfo.ColCnt_Dsp
                nDan = -1


                For ndx As Integer = 29 To 29
                    nDan = nDan + 1
                    If nDan > 1 Then
                        nDan = 0
                        nRetu = nRetu + 1
                    End If
                    With m_SpdInfo.Fld(ndx)
                        .Initialize()
                        .Nm = CType(ndx, fldId).ToString
                        .Retu = nRetu
                        .Dan = nDan
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case ndx
                            ' The single hidden field uses the integer style and starts at 0 on
                            ' new rows.
                            Case fldId.Dummy
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                 "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                GoTo Exit_Try
                        End Select

                        ' Hidden fields widen only ColCnt_All; ColCnt_Dsp still counts the shown
                        ' columns alone.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If

                    End With
                Next
                '▲項目定義 

            End With

            RtnValue = NO_ERROR

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                & .GetMethod().Name
            End With
        End Try

' Reached both after the Try block ends normally and through the GoTo from either Case Else.
Exit_Try:

        Return RtnValue
    End Function

    ''' <summary>
    ''' Sets up the form's shortcuts on GcShortcut1, passing an empty array of enabled menu IDs.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim RtnValue As Integer = C_ERROR
        Dim enaleMenuId As New List(Of String)

        Try
            PO_ErrMsg = ""
            enaleMenuId.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, enaleMenuId.ToArray, False)

            RtnValue = NO_ERROR

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                & .GetMethod().Name
            End With
        End Try

        Return RtnValue
    End Function

    ''' <summary>
    ''' Adjusts the grid to system settings. The KIKAKU header cell, located by its Dan and Retu in
    ''' m_SpdInfo, gets the title from FK01. The warehouse column is removed when warehouses are not
    ''' in use.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Dim RtnValue As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            With Me.m_SpdInfo.Fld(fldId.KIKAKU)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            ' Any setting other than Ari marks SOUKO_RM as not in use and not shown, and blanks
            ' its header cell.
            If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                With Me.m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            RtnValue = NO_ERROR

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                & .GetMethod().Name
            End With
        End Try

        Return RtnValue
    End Function

    ''' <summary>
    ''' Hides each header Panel that has no visible child, then sets grpHd's height from the lowest
    ''' panel bottom.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer
        Dim RtnValue As Integer = C_ERROR
        Dim objPnl, objCtrl As New Control
        Dim bExistActive As Boolean
        Dim nMaxHeight As Integer = 0
        Dim nPostWidth As Integer = 0
        Dim nPostHeight As Integer = 0

        Try
            PO_ErrMsg = ""
            For Each objPnl In pnlHd.Controls
                ' Matches on the exact runtime type name, so controls of a type derived from Panel
                ' are not treated as panels.
                If objPnl.GetType().Name = "Panel" Then
                    bExistActive = False
                    For Each objCtrl In objPnl.Controls
                        If objCtrl.Visible = True Then
                            bExistActive = True
                            Exit For
                        End If
                    Next

                    ' Visibility is decided fresh on every call, so a panel hidden earlier
                    ' reappears once one of its children is visible again.
                    If bExistActive = False Then
                        objPnl.Visible = False
                    Else
                        objPnl.Visible = True
                    End If
                End If
            Next

            ' Every Panel counts toward nMaxHeight, including panels just hidden in the loop
            ' above.
            For Each objPnl In pnlHd.Controls
                If objPnl.GetType().Name = "Panel" Then

                    With objPnl
                        If .Top + .Height > nMaxHeight Then
                            nMaxHeight = .Top + .Height
                        End If
                    End With

                End If
            Next

            ' Adds a 37-pixel margin; for example, a lowest panel with Top 60 and Height 40 gives
            ' grpHd a height of 137.
            grpHd.Height = nMaxHeight + 37

            For Each objPnl In pnlHd.Controls
                If objPnl.GetType().Name = "Panel" Then
                    If objPnl.Height > 0 Then
                        For Each objCtrl In objPnl.Controls
                            If objCtrl.Visible = True Then
                                If (objPnl.Left + objCtrl.Left + objCtrl.Width) > nPostWidth Then
                                    nPostWidth = objPnl.Left + objCtrl.Left + objCtrl.Width
                                End If

                                If (objPnl.Top + objCtrl.Top + objCtrl.Height) > nPostHeight Then
                                    nPostHeight = objPnl.Top + objCtrl.Top + objCtrl.Height
                                End If
                            End If
                        Next
                    End If

                End If
            Next

            RtnValue = NO_ERROR

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                & .GetMethod().ReflectedType.ToString() & vbCrLf _
                                & .GetMethod().Name
            End With
        End Try

        Return RtnValue
    End Function

End Class

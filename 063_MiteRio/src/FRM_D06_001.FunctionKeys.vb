' Handles the function-key actions for a partial form class derived from FRM_COM01_001, along with
' setup helpers for its input controls, tax combo box and spreadsheet named styles. F5 and F11
' branch on m_Mode: they insert in Add_2 and update in Edit_2, and F5 also deletes in Delete_2.
' The insert and update branches write an operation log line first. F6 to F9 switch screen modes,
' and F10 fills g_CopySetting from the current order, shows a confirmation dialog and then enters
' copy-add mode. The helper functions return 0 on success or -255 on failure, with the message
' passed back through the ByRef argument.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine

Imports VBReport.Viewer
Imports VBReport.Document

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "フォームロード処理"

#Region "定数定義"
#End Region

#End Region

    '画面遷移用

    '親画面データ

    '' <summary>
    '' Ctrlキーなど、F5単独押下と同じ処理（受注、出荷処理）を行いたいときに使う
    '' </summary>
    Protected Overrides Sub SubF5Syori()
        ' F5 passes True as its second argument to SubDataInsert and SubDataUpdate, and its first
        ' argument depends on the branch. F11 passes only a single False.
        Select Case m_Mode
            Case MyMode.Add_2
                FK01.FK01_WriteOpeLog("更新/出荷", "新規　得意先コード: " & Me.txtTokskCd.Text & ", 開始日: " & txtStartYmd.Text.Trim)
                Call SubDataInsert(True, True)
            Case MyMode.Edit_2
                FK01.FK01_WriteOpeLog("更新/出荷", "修正　受注No: " & Me.txtJyuNo.Text & ", 得意先コード: " & Me.txtTokskCd.Text & ", 開始日: " & txtStartYmd.Text.Trim)
                ' When m_KanrenExist.Henk is True, the update always runs with False as its first
                ' argument and skips the closing-date test below.
                If (m_KanrenExist.Henk = True) Then
                    '関連データ存在時は修正処理へ
                    Call SubDataUpdate(False, True)
                Else
                    Dim strSimeYmd As String = ""
                    Dim strNextSimeYmd As String = ""
                    ' Both strings are filled by reference. The tests below compare them as
                    ' strings against the converted SEIQ_KAKUTEI_YMD, so the ordering holds only
                    ' when all three share one fixed-width date format.
                    Calc_SimeYmd_Rental_Hanbai(strSimeYmd, strNextSimeYmd)


                    ' The closing-date test is skipped entirely when the selected item's Tag
                    ' converts to genmSimeType.Tudo.
                    If CInt(cboSimeType.SelectedItem.Tag) = genmSimeType.Tudo Then
                        '都度の時は処理へ（未登録or固定化未確定でもOK）
                        Call SubDataUpdate(True, True)
                    ElseIf Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD) < strSimeYmd OrElse Com06.Com06_99toDD(g_Toksk.SEIQ_KAKUTEI_YMD) < strNextSimeYmd Then
                        '締日以降に請求確定ならOK
                        Call SubDataUpdate(True, True)
                    Else
                        ' Reached only when the converted SEIQ_KAKUTEI_YMD is not earlier than
                        ' either computed date, for example when it equals the later of the two.
                        ' In that case the update runs with False.
                        Call SubDataUpdate(False, True)
                    End If
                End If
            Case MyMode.Delete_2
                ' Unlike the other two branches, deletion writes no operation log here.
                Call SubDataDelete()
        End Select


    End Sub

    ''' <summary>
    ''' F6 一覧に戻る
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        ' F6 only resets the screen through SubModeInit.
        Call SubModeInit()
    End Sub

    Protected Overrides Sub SubF7Syori()
        '新規行追加ボタン　押下
        Call SubModeAdd_1()
    End Sub

    Protected Overrides Sub SubF8Syori()
        ' F8 and F9 share SubModeEdit_1 and differ only in the mode argument, Edit_1 or Delete_1.
        Call SubModeEdit_1(MyMode.Edit_1)
    End Sub

    Protected Overrides Sub SubF9Syori()
        Call SubModeEdit_1(MyMode.Delete_1)
    End Sub

    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""
        Dim frmD06_004 As FRM_D06_004 = Nothing

        Try


            '格納して渡す

            With g_CopySetting

                ' The old values come from the loaded order record and the customer data, and the
                ' customer names are trimmed.
                .Old_JDATA_NO = m_JyuOld.JDATA_NO
                .Old_TOKSK_CD = m_JyuOld.TOKSK_CD
                .Old_TOKSK_NM1 = g_Toksk.NM1.Trim
                .Old_TOKSK_NM2 = g_Toksk.NM2.Trim

                ' The New_ customer fields start as copies of the Old_ ones, so the copy keeps the
                ' same customer unless something later changes them.
                .New_TOKSK_CD = .Old_TOKSK_CD
                .New_TOKSK_NM1 = .Old_TOKSK_NM1
                .New_TOKSK_NM2 = .Old_TOKSK_NM2
            End With


            'コピー登録確認画面　起動
            frmD06_004 = New FRM_D06_004(g_clsTok)
            Call frmD06_004.ShowDialog(Me)
            ' Any result other than OK leaves the Try block. Finally still disposes the dialog,
            ' and copy-add mode is not entered.
            If (frmD06_004.DialogResult <> DialogResult.OK) Then
                Exit Try
            End If

            ' Disposing and clearing the reference here makes the Finally block skip a second
            ' Dispose on the success path.
            Call frmD06_004.Dispose()
            frmD06_004 = Nothing

            '複写追加モード実行
            Call SubModeCopyAdd_2()

        Catch oExcept As Exception
            ' GetFrame(0) is the current method, so the message names SubF10Syori and its
            ' declaring type.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If (frmD06_004 IsNot Nothing) Then
                ' Exceptions from Dispose are swallowed so they cannot replace the error message
                ' shown just after.
                Try
                    frmD06_004.Dispose()
                    frmD06_004 = Nothing
                Catch oExcept As Exception

                End Try
            End If

            ' The warning appears only after cleanup, and only if the Catch block set a message.
            If (strErrMsg <> "") Then
                Call MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    Protected Overrides Sub SubF11Syori()
        ' F11 uses the same mode dispatch as F5 but has no delete branch and no closing-date test.
        Select Case m_Mode
            Case MyMode.Add_2
                FK01.FK01_WriteOpeLog("一時保存", "新規　得意先コード: " & Me.txtTokskCd.Text & ", 開始日: " & txtStartYmd.Text.Trim)
                Call SubDataInsert(False)
            Case MyMode.Edit_2
                FK01.FK01_WriteOpeLog("一時保存", "修正　受注No: " & Me.txtJyuNo.Text & ", 得意先コード: " & Me.txtTokskCd.Text & ", 開始日: " & txtStartYmd.Text.Trim)
                Call SubDataUpdate(False)
        End Select

    End Sub
#Region "入力コントロール用　初期化処理"

    ''' <summary>
    ''' 通常のコントロール　初期化処理
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtJyuNo
            ' The order number and estimate number share the DenNo format and a 9-character limit.
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With txtMitNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With


        With txtTokskCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        txtTokskNm1.MaxLength = 100
        txtTokskNm2.MaxLength = 100

        ' The list is cleared before adding, so a repeated call does not duplicate items. Only two
        ' closing types are offered, with values 0 and 2.
        cboSimeType.Items.Clear()
        cboSimeType.AddList("月締", 0)
        cboSimeType.AddList("都度", 2)

        With txtGenbaCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 6
        End With
        txtGenbaNm1.MaxLength = 100
        txtGenbaNm2.MaxLength = 100

        ' Each date control accepts 1901/01/01 to 2999/12/31 and displays the weekday after the
        ' date.
        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            .DisplayFields.AddRange(New String() {"yyyy/MM/dd(ddd)"})  ''曜日表示
        End With
        With txtStartYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            .DisplayFields.AddRange(New String() {"yyyy/MM/dd(ddd)"})  ''曜日表示
        End With
        With txtHaitYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            .DisplayFields.AddRange(New String() {"yyyy/MM/dd(ddd)"})  ''曜日表示
        End With
        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        txtTanCd.MaxLength = 4
        txtUnsoTanCd.MaxLength = 4

        With txtGotantouCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 4
        End With
        txtGotantou.MaxLength = 20

        txtPostNo.MaxLength = 8
        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtTelNo.MaxLength = 15
        txtTokskTno.MaxLength = 20
        txtKenmei.MaxLength = 40
        txtTekiCd.MaxLength = 7
        txtTekiNm.MaxLength = 40

        ' Both bounds are eleven nines, matching the 11 passed to SetInputFields. The display uses
        ' comma grouping.
        With txtZeiSum
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0)
            .SetDisplayFields(0, ",")
        End With

        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


        '子コンテナへのドラッグ＆ドロップ許可
        Call InitChildCtrlAllowDrop(New Control() {grpKey})
        ' Drag-and-drop is allowed only for children of grpKey and grpHd.
        Call InitChildCtrlAllowDrop(New Control() {grpHd})

    End Sub

#End Region

#Region "コンボボックスデータソース作成"
    ''' <summary>
    ''' 固定リストコンボボックス作成
    ''' </summary>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        ' The function starts at -255 so that an exception leaves the failure code in place. It
        ' becomes 0 only after all items are added.
        SetStaticCombo = -255
        Try
            PO_ErrMsg = ""

            'コントロールクリア
            With cboTaxProcFl
                .Items.Clear()
                ' The add order SeiqSoto, DenSoto, Nasi gives indices 0, 1 and 2, and
                ' SetSelectedIndex_CboTaxProcFl depends on that order.
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With

            SetStaticCombo = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
        End Try
        Exit Function
    End Function

#End Region

#Region " 選択内容（内部コード → 選択インデックス）"

    ''' <summary>
    ''' 選択内容（内部コード → 選択インデックス）　コンボボックス　請求時外税など
    ''' </summary>
    ''' <param name="PI_TaxProcFl"></param>
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        ' The method maps a tax flag to its combo position. For example, DenSoto selects index 1.
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                Me.cboTaxProcFl.SelectedIndex = 0
            Case FKDef.genmTaxProcFl.DenSoto
                Me.cboTaxProcFl.SelectedIndex = 1
            Case Else
                ' Any value other than SeiqSoto or DenSoto, including Nasi, selects index 2, which
                ' is the last item.
                Me.cboTaxProcFl.SelectedIndex = 2
        End Select
    End Sub

#End Region

#Region "スプレッドの名前付きスタイルを作成"
    ''' <summary>
    ''' スプレッドの名前付きスタイルを作成
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' The first style helper that returns non-zero stops the chain. PO_ErrMsg then holds that
        ' helper's message and the result stays -255.
        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            'チェックなど

            If (SpdComm.AddNamedStyle_CheckBox(Me.spd1, C_STYLENAME_CHK, PO_ErrMsg) <> 0) Then
                ' Later styles are never created after a failure, so no partial success is
                ' reported.
                Exit Try
            End If

            'テキスト
            If (SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            ' The centre and right text styles differ from C_STYLENAME_TEXT only in their extra
            ' alignment arguments.
            If (SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, , True, CellHorizontalAlignment.Center) <> 0) Then
                Exit Try
            End If
            If (SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, , True, CellHorizontalAlignment.Right) <> 0) Then
                Exit Try
            End If

            '年月日
            If (SpdComm.AddNamedStyle_DateTime(Me.spd1, C_STYLENAME_YMD, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            '金額
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            '個数
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg) <> 0) Then
                Exit Try
            End If

            ' The rate and unit-price styles take their decimal places from FK01 settings, while
            ' the amount and cost styles use 0 places with eleven-digit bounds.
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            ' The cost style uses the same places and bounds as the amount style.
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GENKA, 0, -99999999999, 99999999999, True, PO_ErrMsg) <> 0) Then
                Exit Try
            End If
            If (SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GEN_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg) <> 0) Then
                Exit Try
            End If

            ' Reached only when every named style was added without error.
            SpdMakeNamedStyle = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
        End Try
        Exit Function
    End Function
#End Region

End Class

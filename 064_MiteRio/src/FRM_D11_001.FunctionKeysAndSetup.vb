' Handles the function-key commands and the control and grid setup for the FRM_D11_001 slip form,
' a partial class over FRM_COM01_001. F5 dispatches on m_Mode to insert, update or delete the
' slip, using the _IkkatuZei routines when the loaded m_UriOld.DEN_NO is 999999999. F6 to F9
' switch modes, F10 fills g_CopySetting from the loaded slip and opens FRM_D11_004 before
' copy-adding, and F11 toggles the header group. The setup functions fill the static combo boxes,
' register named cell styles on spd1, and describe each grid field's column, row and style in
' m_SpdInfo. The Integer functions all return 0 on success and -255 otherwise, passing the reason
' back through PO_ErrMsg, which they clear on entry.
Option Strict On
Option Explicit On
Option Infer Off

Imports FpSpreadJp.FpSpreadJP
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "ヘルプメニュー"
    '***************************************************************************
    '*メソッド 名前: mnuHint_Click()
    '* 機能 明細の入力ヒントを表示する
    '* 返り値
    '* 機能説明
    '* 変更履歴 2016.02.22
    '***************************************************************************
    Private Sub mnuHint_Click( _
     ByVal sender As System.Object, _
     ByVal e As System.EventArgs) Handles mnuHint.Click
        ' Msg starts empty, and the next line and each heading line prepend vbCrLf, so the dialog
        ' text opens with two blank lines before the first heading.
        Dim Msg As String = ""

        Msg = Msg & vbCrLf
        Msg = Msg & vbCrLf & "【前行コピー】"
        Msg = Msg & vbCrLf & "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、"
        Msg = Msg & vbCrLf & "  　一つ上の行の内容をコピー入力できます。"
        Msg = Msg & vbCrLf
        Msg = Msg & vbCrLf & "【行の挿入】"
        Msg = Msg & vbCrLf & "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、"
        Msg = Msg & vbCrLf & "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。"
        Msg = Msg & vbCrLf
        Msg = Msg & vbCrLf & "【行を上に移動】"
        Msg = Msg & vbCrLf & "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、"
        Msg = Msg & vbCrLf & "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。"
        Msg = Msg & vbCrLf
        Msg = Msg & vbCrLf & "【行を下に移動】"
        Msg = Msg & vbCrLf & "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、"
        Msg = Msg & vbCrLf & "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。"

        ' The hint is only text shown without an icon; nothing here binds the Ctrl+F, Ctrl+I,
        ' Ctrl+U or Ctrl+D keys it describes.
        Call MessageBox.Show(Msg, "明細の入力ヒント", _
            MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub
#End Region

#Region "ボタン処理"
    ''' <summary>
    ''' [F5]処理
    ''' </summary>
    ''' <remarks>追加/変更/削除を実行</remarks>
    Protected Overrides Sub SubF5Syori()

        ' Only the three _2 modes act; in any other mode F5 falls through the Select and does
        ' nothing.
        Select Case m_Mode
            Case MyMode.Add_2 'データ追加モード時

                Call SubDataInsert()

            Case MyMode.Edit_2 '変更モード時

                ' Edit_2 and Delete_2 both send a loaded slip whose DEN_NO equals 999999999 to the
                ' _IkkatuZei routines; any other number takes the ordinary update or delete.
                If m_UriOld.DEN_NO = 999999999 Then
                    Call SubDataUpdate_IkkatuZei()
                Else
                    Call SubDataUpdate()
                End If

            Case MyMode.Delete_2 '削除モード時

                If m_UriOld.DEN_NO = 999999999 Then
                    Call SubDataDelete_IkkatuZei()
                Else
                    Call SubDataDelete()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' [F6]処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        ' F6 hands straight to SubModeInit, with no confirmation here.
        Call SubModeInit()

    End Sub

    ''' <summary>
    ''' [F7]処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

        ' F7 enters the first stage of add mode through SubModeAdd_1.
        Call SubModeAdd_1()

    End Sub

    ''' <summary>
    ''' [F8]処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

        ' F8 and F9 share SubModeEdit_1, differing only in passing Edit_1 or Delete_1.
        Call SubModeEdit_1(MyMode.Edit_1)

    End Sub

    ''' <summary>
    ''' [F9]処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

        Call SubModeEdit_1(MyMode.Delete_1)

    End Sub

    ''' <summary>
    ''' [F10]処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        ' strErrMsg collects exception text; the Finally block shows it once, after the copy
        ' dialog has been disposed.
        Dim strErrMsg As String = ""
        Dim frmOBJD111 As FRM_D11_004 = Nothing

        Try

            Dim i As Integer

            'レンタル系明細があった場合は、複写後の伝票には引き継がれない旨の警告メッセージを表示する
            With m_UriOld
                ' Scans every detail line of the loaded slip; a slip with no matching line goes
                ' straight to the copy settings without asking.
                For i = 0 To .Bd.Count - 1

                    If .Bd(i).DENKU_CD = "510" _
                        OrElse .Bd.Item(i).DENKU_CD = "520" _
                        Then
                        ' A line qualifies only when DENKU_CD is "510" or "520" and HIN_SYU_BNR is
                        ' at least 101; the warning text says such lines are not carried into the
                        ' copied slip.
                        If .Bd.Item(i).HIN_SYU_BNR >= 101 _
                            Then
                            Dim dr As DialogResult = MessageBox.Show( _
                                                        "種別がレンタル系の明細は複写後の伝票には引き継がれませんが、よろしいですか？", _
                                                        C_GAMEN_NAME, _
                                                        MessageBoxButtons.YesNo, _
                                                        MessageBoxIcon.Question _
                                                        )
                            ' Any answer other than Yes leaves before g_CopySetting is touched;
                            ' Exit Sub still runs the Finally block.
                            If dr <> Windows.Forms.DialogResult.Yes Then
                                Exit Sub
                            End If
                            ' Exit For stops the scan after the first qualifying line, so the
                            ' question is asked at most once however many lines match.
                            Exit For
                        End If
                    End If

                Next
            End With

            ' Old_ fields record the slip being copied, with customer names trimmed of padding,
            ' and the New_ customer fields start equal to the old ones so an unchanged customer
            ' carries straight through to the copy.
            With g_CopySetting
                .Old_DATA_NO = m_UriOld.DATA_NO
                .Old_TOKSK_CD = m_UriOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_Toksk.NM1.Trim
                .Old_TOKSK_NM2 = m_Toksk.NM2.Trim
                .Old_SEQSK_CD = m_UriOld.SEQSK_CD

                .New_TOKSK_CD = .Old_TOKSK_CD
                .New_TOKSK_NM1 = .Old_TOKSK_NM1
                .New_TOKSK_NM2 = .Old_TOKSK_NM2
            End With

            ' The copy-parameter dialog is built with m_clsToksk and shown modally with this form
            ' as owner.
            frmOBJD111 = New FRM_D11_004(m_clsToksk) '得意先複写パラメータ指定画面インスタンス化
            frmOBJD111.ShowDialog(Me) '得意先複写パラメータ指定画面表示
            ' Cancel or closing the dialog exits here; the Finally block then disposes it.
            If frmOBJD111.DialogResult <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' Disposed and set to Nothing here so the Nothing check in Finally skips a second
            ' Dispose.
            frmOBJD111.Dispose() : frmOBJD111 = Nothing

            ' The copy-add runs only after the warning and the dialog have both been accepted.
            Call SubModeCopyAdd_2()

        Catch ex As Exception
            ' A new StackTrace's frame 0 is this method, so the message names the form class and
            ' SubF10Syori rather than the method that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally
            If Not (frmOBJD111 Is Nothing) Then
                ' Cleanup has its own Try so a failing Dispose cannot replace or hide the message
                ' gathered in strErrMsg.
                Try
                    frmOBJD111.Dispose() : frmOBJD111 = Nothing
                Catch ex As Exception
                End Try
            End If
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' [F11]処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        Dim strErrMsg As String = ""

        Try

            ' Each F11 press flips the header group; hiding it needs no further work.
            grpHd.Visible = Not (grpHd.Visible)
            If grpHd.Visible = True Then
                Select Case m_Mode
                    ' In Add_2, Edit_2 and Delete_2 the header panel is shrunk; ShrinkHeaderPanel
                    ' writes any error into strErrMsg, which the Finally block shows.
                    Case MyMode.Add_2, MyMode.Delete_2, MyMode.Edit_2
                        Call ShrinkHeaderPanel(strErrMsg)
                End Select
                ' spd1_Enter is called directly with Nothing for sender and arguments, so that
                ' handler must not depend on either.
                Call spd1_Enter(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

#End Region

#Region "Setting関数群"
    ''' <summary>
    ''' 入力支援の設定関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()

        ' The three slip-number boxes share the DenNo character set and IME mode and accept at
        ' most 9 characters.
        With Me.txtJyuNo
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With Me.txtKensyuNo
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With Me.txtSeibiUriNo
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        ' Customer and site codes use the MstCd character set, allowing 14 and 6 characters
        ' respectively.
        With Me.txtTokskCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        ' Items are cleared first so a repeated call does not duplicate them; the two entries
        ' carry values 0 and 2, with no item for 1.
        Me.cboSimeType.Items.Clear()
        Me.cboSimeType.AddList("月締", 0)
        Me.cboSimeType.AddList("都度", 2)
        With Me.txtGenbaCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 6
        End With
        txtGenbaNm1.MaxLength = 100
        txtGenbaNm2.MaxLength = 100
        ' All date boxes here accept 1901/01/01 through 2999/12/31.
        With Me.txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With Me.txtHaitYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
            .DisplayFields.Clear()
            ' The custom pattern shows the weekday after the date, e.g. 2020/04/01(Wed) on an
            ' English locale.
            .DisplayFields.AddRange(New String() {"yyyy/MM/dd(ddd)"})
        End With
        txtTanCd.MaxLength = 4
        txtGotantou.MaxLength = 20
        txtPostNo.MaxLength = 8
        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtTelNo.MaxLength = 15
        txtTokskTno.MaxLength = 20
        txtKenmei.MaxLength = 40
        txtTekiCd.MaxLength = 7
        txtTekiNm.MaxLength = 40
        With Me.txtZeiSum
            ' The tax total allows up to eleven integer digits either sign and no decimals, the
            ' same bounds as the KIN grid style.
            .MinValue = -99999999999D
            .MaxValue = 99999999999D
            .SetInputFields(11, 0)
            .SetDisplayFields(0, ",")
        End With
        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' grpKey and grpHd are passed in separate calls, each as a one-element array.
        Call InitChildCtrlAllowDrop(New Control() {Me.grpKey})
        Call InitChildCtrlAllowDrop(New Control() {Me.grpHd})
    End Sub

    ''' <summary>
    ''' コンボボックス（静的なもの）の設定関数
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT：エラーメッセージ</param>
    ''' <returns>0=Normal End,0以外=Error End</returns>
    ''' <remarks></remarks>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every combo item is added; an exception leaves it there
        ' with PO_ErrMsg filled.
        SetStaticCombo = -255

        Try

            PO_ErrMsg = ""

            '税計算区分（伝票方法によって項目数が異なるため、ロード時に使用できる項目を決定する）
            With cboTaxProcFl
                ' The AddList order fixes the index mapping that SetSelectedIndex_CboTaxProcFl
                ' relies on: 0 is SeiqSoto, 1 DenSoto, 2 Nasi. Reordering these lines requires
                ' changing that method too.
                .Items.Clear()
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With 'cboTaxProcFl

            ' The shipment combo gets two items, All then Itibu, cleared first so reloading does
            ' not duplicate them.
            With cboEditor_Syukka
                .Items.Clear()
                .AddList("全数", FKDef.genmSyukkaFl.All)
                .AddList("一部", FKDef.genmSyukkaFl.Itibu)
            End With ' cboEditor_Syukka

            SetStaticCombo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Selects by position, not by item value, so it depends on the order set in SetStaticCombo;
    ''' Nasi and any value not listed, such as an undefined number cast to the enum, select index 2.
    ''' </summary>
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)

        Select Case PI_TaxProcFl

            Case FKDef.genmTaxProcFl.SeiqSoto

                cboTaxProcFl.SelectedIndex = 0

            Case FKDef.genmTaxProcFl.DenSoto

                cboTaxProcFl.SelectedIndex = 1

            Case Else
                cboTaxProcFl.SelectedIndex = 2

        End Select

    End Sub

#Region "スプレッド設定"
    ''' <summary>
    ''' スプレッドの書式テンプレートを作成
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT：エラーメッセージ</param>
    ''' <returns>0=Normal End,0以外=Error End</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle( _
        ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every named style is registered.
        SpdMakeNamedStyle = -255

        Try

            PO_ErrMsg = ""

            ' Each SpdComm call returns nonzero on failure with PO_ErrMsg set; Exit Try then skips
            ' the remaining registrations, so later style names are absent from spd1 and the
            ' result stays -255.
            If SpdComm.AddNamedStyle_CheckBox(spd1, _
                                            C_STYLENAME_CHK, PO_ErrMsg) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spd1, _
                                            C_STYLENAME_TEXT, PO_ErrMsg) <> 0 Then Exit Try

            ' The centred and right-aligned text styles differ from C_STYLENAME_TEXT only by the
            ' horizontal alignment argument.
            If SpdComm.AddNamedStyle_Text(spd1, _
                                        C_STYLENAME_TEXT_MID, PO_ErrMsg, , , _
                                         CellHorizontalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spd1, _
                                         C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, , , _
                                         CellHorizontalAlignment.Right) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_DateTime(spd1, _
                                            C_STYLENAME_YMD, PO_ErrMsg, _
                                            DateTimeFormat.LongDate) <> 0 Then Exit Try

            ' KIN and GENKA take no decimals and bounds of plus or minus 99999999999, matching
            ' txtZeiSum.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, _
                                              -99999999999.0, _
                                              99999999999.0, True, PO_ErrMsg) <> 0 Then Exit Try

            ' INTEGER and INTEGER_HIDE_ZERO share bounds of plus or minus 999999999; the second
            ' adds LeadingZero.No and a further False argument.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, _
                                              -999999999.0, _
                                              999999999.0, False, PO_ErrMsg) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, _
                                              -999999999.0, _
                                              999999999.0, False, PO_ErrMsg, False, , , , , _
                                              LeadingZero.No) <> 0 Then Exit Try

            ' SUR and JUR take their decimal places from the global gKeta settings and are bounded
            ' at plus or minus 9999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, _
                                              -9999999.0, _
                                              9999999.0, True, PO_ErrMsg) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, _
                                              -9999999.0, _
                                              9999999.0, True, PO_ErrMsg) <> 0 Then Exit Try

            ' TANKA and GEN_TANKA both use gKetaTANKA_SYOSU_DISP decimals within plus or minus
            ' 999999999.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, _
                                              -999999999.0, _
                                              999999999.0, True, PO_ErrMsg) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GENKA, 0, _
                                              -99999999999.0, _
                                              99999999999.0, True, PO_ErrMsg) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GEN_TANKA, gKetaTANKA_SYOSU_DISP, _
                                              -999999999.0, _
                                              999999999.0, True, PO_ErrMsg) <> 0 Then Exit Try

            SpdMakeNamedStyle = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' スプレッドの１行あたりの列・項目数変更時の設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT：エラーメッセージ</param>
    ''' <returns>0=Normal End,0以外=Error End</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless all 32 field entries are defined.
        SetSpdInfo = -255

        Try

            PO_ErrMsg = ""

            With m_SpdInfo

                Dim id As Integer

                'ヘッダー部、明細部に表示されている金額項目がタブストップとして伝票内すべてのセルに設定されてしまい
                'セル監視の際に移動方向を色々変える関係でタブでは移動しないセルが存在するのは混乱しやすいので、
                'これを回避するためにあえて、ヘッダー部を段数表示なし、明細部は段数表示２として処理を行う。
                'ただし、セル編集不可なので、タブストップとして認識されず、２段目内でタブ移動してしまうが、それは許容する。

                'スプレッド全体設定項目
                .DanSuu = C_SPD_DANSUU_ONELINE    '（段数ありで２段）

                ' Both column counters restart at 0 so the maxima computed below reflect only this
                ' call.
                .ColCnt_Dsp = 0
                .ColCnt_All = 0

                '共通項目（空白セルのデータ等）
                .FldCnt_Dsp = 31 '表示する項目数
                ' FldCnt_All of 32 makes ReDim create Fld(0) to Fld(31): indices 0 to 30 are the
                ' 31 displayed fields set in the first loop, and 31 is the hidden field set in the
                ' second.
                .FldCnt_All = 32 '全項目数

                ReDim .Fld(.FldCnt_All - 1)
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                '項目定義
                For id = 0 To 30

                    With .Fld(id)
                        .Initialize()

                        ' Each field's name comes from the fldId enum value with the same number,
                        ' so the Case numbers below must follow the enum's order.
                        .Nm = CType(id, fldId).ToString

                        '初期値設定
                        .IsDisp = True     '表示対象項目
                        .IsSkip = False    'タブストップ対象項目
                        .CanEditAsNewRow = False '新規行でも編集可能な扱い


                        ' Retu is the grid column and Dan the row within a record's two-row band;
                        ' DispSetting_By_DenpyoKinou addresses header cells as Cells(Dan, Retu).
                        Select Case id
                            Case 0 'チェック

                                ' The check box alone spans both rows of its column and is
                                ' excluded from tab stops.
                                .Retu = 0
                                .Dan = 0
                                .RowSpan = 2

                                .IsSkip = True

                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                            Case 1

                                .Retu = 1
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                                ' Only fields 1, 3, 25 and 29 are marked editable on a new row;
                                ' every other field keeps False.
                                .CanEditAsNewRow = True

                            Case 2

                                .Retu = 1
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 3

                                .Retu = 2
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                                .CanEditAsNewRow = True

                            Case 4

                                .Retu = 2
                                .Dan = 1
                                ' Field 4 spans columns 2 and 3 on the second row, beside field 5
                                ' at column 3 on the first row, so the two do not overlap.
                                .ColSpan = 2

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 5
                                .Retu = 3
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 6

                                .Retu = 4
                                .Dan = 0
                                .ColSpan = 2

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 7 '数量

                                .Retu = 4
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case 8

                                .Retu = 5
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 9

                                .Retu = 6
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 10

                                .Retu = 7
                                .Dan = 0
                                ' The date pair is laid out as field 10 on columns 7 and 8 of the
                                ' first row, the fixed "～" of field 11 at column 9 of the first
                                ' row, and field 12 on columns 8 and 9 of the second row; all
                                ' three are skipped by tab.
                                .ColSpan = 2
                                .IsSkip = True

                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case 11 '日付区切り線

                                .Retu = 9
                                .Dan = 0
                                .IsSkip = True

                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "～"

                            Case 12

                                .Retu = 8
                                .Dan = 1
                                .ColSpan = 2
                                .IsSkip = True

                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            Case 13

                                .Retu = 10
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 14

                                .Retu = 11
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D

                            Case 15

                                .Retu = 11
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D

                            Case 16

                                .Retu = 12
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_GEN_TANKA
                                .ValueAsNewRow = 0D

                            Case 17

                                .Retu = 13
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_GENKA
                                .ValueAsNewRow = 0D

                            Case 18

                                .Retu = 12
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            Case 19

                                .Retu = 13
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case 20

                                .Retu = 14
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_GEN_TANKA
                                .ValueAsNewRow = 0D

                            Case 21

                                .Retu = 15
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_GENKA
                                .ValueAsNewRow = 0D

                            Case 22

                                .Retu = 14
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            Case 23

                                .Retu = 15
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case 24

                                .Retu = 16
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case 25

                                .Retu = 16
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                                .CanEditAsNewRow = True

                            Case 26

                                .Retu = 17
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                                .CanEditAsNewRow = False

                            Case 27

                                .Retu = 18
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                                .CanEditAsNewRow = False

                            Case 28

                                .Retu = 18
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                                .CanEditAsNewRow = False

                            Case 29

                                .Retu = 19
                                .Dan = 0

                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                                .CanEditAsNewRow = True
                            Case 30

                                .Retu = 19
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try

                        End Select


                        '各行の空白セルの列数をカウント
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' m_SpdInfo is named explicitly because inside With .Fld(id) a leading
                            ' dot means the field. The counters keep the largest right edge seen:
                            ' field 4 at column 2 with span 2 gives 4, and field 12 at column 8
                            ' with span 2 gives 10.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan '非表示項目は後から処理で増やす
                        End If

                    End With

                Next

                'ほかの非表示の項目の定義を行う
                '初期表示時点では非表示だが後から表示可能な項目の定義

                Dim lngDanCnt As Integer = .ColCnt_Dsp
                ' lngDanCount starts at -1 so the first hidden field steps to row 0 at column
                ' ColCnt_Dsp, the first column past the displayed ones; every third field would
                ' reset to row 0 one column further right, putting two hidden fields per column.
                Dim lngDanCount As Integer = -1

                ' The loop covers only id 31, the single hidden field.
                For id = 31 To 31
                    lngDanCount += 1

                    If lngDanCount > 1 Then
                        lngDanCount = 0
                        lngDanCnt += 1
                    End If

                    With .Fld(id)
                        .Initialize()

                        ' The hidden field is not displayed, not a tab stop and not editable on a
                        ' new row, with 0 as its new-row value.
                        .Nm = CType(id, fldId).ToString
                        .Retu = lngDanCnt
                        .Dan = lngDanCount
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        If id = 31 Then
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                        End If

                        ' Hidden fields take one column each, so with displayed fields ending at
                        ' column N the hidden one sits at N and ColCnt_All becomes N plus 1.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If

                    End With

                Next

            End With

            ' Reached only when both loops finish, so 0 means all 32 entries hold positions and
            ' styles.
            SetSpdInfo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' ショートカットの設定関数
    ''' </summary>
    ''' <param name="PO_ErrMsg">OUT：エラーメッセージ</param>
    ''' <returns>0=Normal End,0以外=Error End</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll _
        (ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if the shortcut setup throws.
        SetShortcutsAll = -255

        Dim lstDsbl As New List(Of String)
        Try

            PO_ErrMsg = ""

            '使用禁止キー
            lstDsbl.Clear()
            ' The disabled-key list is passed empty, so no key is barred; Clear on the new list
            ' has no effect but keeps the spot for adding keys.
            CtlDef.SetShortcuts(Me, GcShortcut1, lstDsbl.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally

        End Try

    End Function
#End Region
#End Region

#Region "その他Sub処理"
#Region "＜指定伝票処理＞(Private Method)"
    ''' <summary>
    ''' 伝票機能毎の表示設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 if either header update throws.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            With Me.m_SpdInfo
                '規格・入数 or 形態・重量・規格
                With .Fld(fldId.KIKAKU)
                    ' The KIKAKU column header takes its label from gstrKIKAKU_TITLE at the
                    ' field's Dan and Retu, so SetSpdInfo's positions must already be assigned.
                    Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
                End With
                ' Unless gunyUSE_SOUKO is Ari, the SOUKO_RM field is marked invalid, hidden and
                ' skipped by tab, and its header label is blanked; otherwise it keeps the settings
                ' from SetSpdInfo.
                If gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                    With .Fld(fldId.SOUKO_RM)
                        .IsYuko = False
                        .IsDisp = False
                        .IsSkip = True
                        Me.spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                    End With
                End If
            End With

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                           sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                           sf.GetMethod.Name
        Finally

        End Try

    End Function
#End Region
#End Region

End Class

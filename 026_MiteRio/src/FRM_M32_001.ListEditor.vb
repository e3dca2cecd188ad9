' Edits the master list grid in place through a few shared floating editor controls. SetEditor
' picks the editor for the active cell (m_curRow, m_curCol) and copies input rules onto it from
' the matching detail-form control. HideEditor first calls CellUpdateFromEditor, which writes the
' editor's value back to the sheet, flags the row as changed, updates dependent columns and may
' append a row; only then does it hide the editor. SetLineBackColor locks and colours a row by its
' delete flag. The form field m_curEditor is the state they share: SetEditor sets it, the others
' do nothing while it is Nothing, and HideEditor clears it last.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread.Model
Imports jp.co.DorlaNex.ACMLib
Imports VBReport

Partial Public Class FRM_M32_001
    Inherits FRM_COM01_001

#Region "一覧編集セットキー"
    ''' <summary>
    ''' 一覧編集セットキー
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        ' SpdComm decides whether the cell can be edited. A locked cell leaves m_curEditor as
        ' Nothing, so a later HideEditor or CellUpdateFromEditor returns at once without writing
        ' anything.
        Dim SpdState As Boolean = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)

        If SpdState = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' This resets AllowSpace on every call. Several branches below overwrite
        ' txtItiranStr.AllowSpace from their source control, and the branches that set nothing
        ' would otherwise inherit the value left by the previously edited column.
        Me.txtItiranStr.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow + GrapeCity.Win.Editors.AllowSpace.Wide

        ' Most text columns share the single txtItiranStr. Each branch copies MaxLength, ImeMode
        ' and Format from the detail-area control for the same field, so a grid cell accepts the
        ' same input as the form.
        Select Case m_curCol
            Case enmCol.Cd
                ' The Cd cell gets an editor only while the row's TrkYmd cell is empty. Rows with
                ' a TrkYmd value keep their code read-only through the grid.
                If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            Case enmCol.Nm1
                With txtNm1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                ' The reading buffer is emptied and IME reading output is sent to txtItiranKm. The
                ' readings typed into the name therefore collect there, and CellUpdateFromEditor
                ' appends them to the Km cell when Nm1 changes.
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm))
            Case enmCol.Nm2
                With txtNm2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm))
            Case enmCol.KeisyoNm
                m_curEditor = cboItiranKeisyoNm
            Case enmCol.Rm
                With txtRm
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.PostNo
                With txtPostNo
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Adr1
                With txtAdr1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Adr2
                With txtAdr2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Telno
                With txtTelno
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Faxno
                With txtFaxno
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Mail
                With txtMail
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Url
                With txtUrl
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Km
                With txtKm
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Bikou
                With txtBikou
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Bikou2
                With txtBikou2
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.Bikou3
                With txtBikou3
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            ' The range covers every enum value from TokskKbn1 to TokskKbn5. All five columns take
            ' their limits from txtTokskKbn1, so this relies on those enum members being
            ' consecutive.
            Case enmCol.TokskKbn1 To enmCol.TokskKbn5
                With txtTokskKbn1
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.JigyouRm
                ' SetItiranCboList fills the shared cboItiranCombo with the choices for this row
                ' and column before it becomes the editor. Every combo column except KeisyoNm and
                ' NyukinGrpKbn goes through this call.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.TokskBnrCd
                ' txtItiranMstCd is one code box shared by all master-code columns.
                ' orgTargetMaster is retargeted here so that the CdCheck call in
                ' CellUpdateFromEditor looks the code up in the right master. m_SeqSansyoGamen is
                ' True only for SousaiSirskCd.
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case enmCol.EigTntCd
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case enmCol.SeqskCd
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case enmCol.NyukinGrpKbn
                ' The NyukinGrpKbn combo reads its value back as plain text in
                ' CellUpdateFromEditor, so it copies only IME mode and length from the form combo.
                cboItiranNyukinGrpKbn.ImeMode = cboNyukinGrpKbn.ImeMode
                cboItiranNyukinGrpKbn.MaxLength = cboNyukinGrpKbn.MaxLength
                m_curEditor = cboItiranNyukinGrpKbn
            Case enmCol.SimeTypeNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.KaisyuCd1,
                enmCol.KaisyuCdTudo,
                enmCol.ChuketKaisyuCd,
                enmCol.HonketKaisyuCd

                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case enmCol.Ysn_t_day,
                 enmCol.Ysn_r_day

                m_curEditor = txtItiranDate

            Case enmCol.Ysn_t_gak

                With txtYsn_t_gak
                    ' The shared numeric editor is reconfigured on each selection. Integer and
                    ' decimal digit counts come from the form control's orgInputIntKeta and
                    ' orgInputDecKeta, and the allowed range from its orgMinValue and orgMaxValue.
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum

            Case enmCol.Ysn_r_gak

                With txtYsn_r_gak
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum

            Case enmCol.SekPrnFlNm,
                 enmCol.KngHsuFlNm,
                 enmCol.TaxProcFlNm,
                 enmCol.TaxGenbaBetuNm,
                 enmCol.TaxHsuFlNm,
                 enmCol.GenkakeFlNm,
                 enmCol.TokskSyubetuNm,
                 enmCol.TesuuryoFlNm,
                 enmCol.HosyoSeqKbnNm,
                 enmCol.TkaSyuruiNm,
                 enmCol.TkaSyuruiRentNm,
                 enmCol.TkaSyuruiKihonNm,
                 enmCol.NhnPrnFlNm,
                 enmCol.NhnSeqPrnFlNm,
                 enmCol.HikitoriPrnFlNm,
                 enmCol.KensyuPrnFlNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.TkaKakeRate,
                 enmCol.TkaKakeRateRent,
                 enmCol.TkaKakeRateKihon
                With txtTkaKakeRate
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            Case enmCol.Gotantou
                With txtGotantou
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr

            Case enmCol.TegataSite
                With txtTegataSite
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum

            Case enmCol.KozaCd
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                    .m_SeqSansyoGamen = False
                End With
                m_curEditor = txtItiranMstCd
            Case enmCol.SousaiSirskCd
                With txtItiranMstCd
                    .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                    ' This is the only master-code column that sets m_SeqSansyoGamen to True;
                    ' every other code column sets it back to False.
                    .m_SeqSansyoGamen = True
                End With
                m_curEditor = txtItiranMstCd
            Case enmCol.IraininNm
                With txtIraininNm
                    ' Unlike the earlier text columns, this branch also copies AllowSpace from the
                    ' form control, replacing the default set at the top of the method.
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format

                End With
                m_curEditor = txtItiranStr
            Case enmCol.JidoHikiKozaFlNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.JidoBankCd
                With txtJidoBankCd
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.JidoBankNm
                With txtJidoBankNm
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr

            Case enmCol.JidoSitenCd
                With txtJidoSitenCd
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr

            Case enmCol.JidoSitenNm
                With txtJidoSitenNm
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr

            Case enmCol.JidoKozaSyuNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo

            Case enmCol.JidoKozaNo
                With txtJidoKozaNo
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr

            Case enmCol.JidoMeigi
                With txtJidoMeigi
                    txtItiranStr.AllowSpace = .AllowSpace
                    txtItiranStr.MaxLength = .MaxLength
                    txtItiranStr.ImeMode = .ImeMode
                    txtItiranStr.Format = .Format
                End With
                m_curEditor = txtItiranStr
            Case enmCol.YayoiHjo
                m_curEditor = txtItiranYayoiHjo
            Case enmCol.BugyoTorisk
                m_curEditor = txtItiranBugyoTorisk
            Case enmCol.DaijinHjo
                m_curEditor = txtItiranDaijinHjo

            Case enmCol.SiyoKbnNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.OyaFlNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.HosyoNissu
                With txtHosyoNissu
                    txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                    txtItiranNum.orgMaxValue = .orgMaxValue
                    txtItiranNum.orgMinValue = .orgMinValue
                End With
                m_curEditor = txtItiranNum
            ' JidoHikiYouhi matches but assigns nothing, so m_curEditor keeps whatever value it
            ' already held.
            Case enmCol.JidoHikiYouhi
            ' Any column not listed gets no editor.
            Case Else
                m_curEditor = Nothing
        End Select

    End Sub
#End Region

#Region "一覧エディターを隠す"
    ''' <summary>
    ''' 一覧エディターを隠す
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        ' msg stays empty unless an exception is caught. The Finally block shows a warning box
        ' only when it holds text.
        Dim msg As String = ""
        Dim st As StackTrace
        Dim sf As StackFrame

        Try

            If m_curEditor Is Nothing Then Exit Sub

            ' The value is committed before hiding. CellUpdateFromEditor reads m_curEditor and
            ' returns early if it is Nothing, so this call must come before the clear below.
            CellUpdateFromEditor()
            ' Focus moves to the grid before Hide, so the control being hidden is no longer the
            ' active one.
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()

            ' Passing False skips only this second focus assignment; the one above always runs.
            If PI_SpdFocus = True Then Me.ActiveControl = spdMaster

            ' Clearing the editor last makes further HideEditor and CellUpdateFromEditor calls
            ' no-ops until SetEditor chooses a new editor.
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method. The message therefore combines
            ' the exception text with this class and method name.
            st = New StackTrace
            sf = st.GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "一覧エディタ⇒スプレッド設定"
    ''' <summary>
    ''' 一覧エディタ⇒スプレッド設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Dim msg As String = ""
        Dim st As StackTrace
        Dim sf As StackFrame
        ' changeFlg is set by whichever type branch detects a difference. It gates the shared
        ' steps after the Select: change marker, dependent columns, row append and mode change.
        Dim changeFlg As Boolean = False        ''変更フラグ

        Try
            If m_curEditor Is Nothing Then Exit Sub

            ''他セルにフォーカスを移してフォーカスロストを促す
            Me.ActiveControl = Me.txtPostNo
            ' Focus returns to the editor so it is the active control again while its value is
            ' read below.
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                ' Select Case True takes the first branch whose TypeOf test matches the editor's
                ' runtime type. Text and code boxes fall through to Case Else.
                Select Case True
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox
                        Dim cb As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)

                        Select Case m_curCol
                            ' For SimeTypeNm nothing is written from the combo. That cell is
                            ' rebuilt by CreateSimeTypeString when SeqskCd changes.
                            Case enmCol.SimeTypeNm
                            Case enmCol.KeisyoNm,
                                enmCol.NyukinGrpKbn
                                ' KeisyoNm and NyukinGrpKbn store only their trimmed text. A
                                ' difference is judged against the cell's current text.
                                If .Cells(m_curRow, m_curCol).Text <> Trim(cb.Text) Then
                                    changeFlg = True

                                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                                End If
                            Case Else
                                ' For the other combos, the column just left of the name column
                                ' holds the code. The item Tag is compared with that code, and a
                                ' change writes both cells. Later checks read OyaFl,
                                ' JidoHikiKozaFl and TaxProcFl on this basis.
                                If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cb.SelectedItem.Tag) Then
                                    changeFlg = True
                                    .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                    .Cells(m_curRow, m_curCol - 1).Text = CStr(cb.SelectedItem.Tag)
                                End If

                        End Select


                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime
                        ' Slashes are stripped from the cell text before comparing, because the
                        ' cell holds the formatted date and the editor holds it without
                        ' separators. A changed value is stored through Com06_DayFmt.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                            changeFlg = True
                            .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                        End If

                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber
                        ' Commas are stripped for the comparison. For example, a cell showing
                        ' "1,200" and an editor holding "1200" are equal, so no change is flagged.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                            changeFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If

                    Case Else
                        If m_curEditor Is txtItiranMstCd Then

                            ' CdCheck is skipped only for a SeqskCd on a row with no TrkYmd whose
                            ' SeqskCd equals the row's own Cd. In every other case the code is
                            ' looked up before the name cell is filled.
                            If Not (m_curCol = enmCol.SeqskCd And
                                            .Cells(m_curRow, enmCol.TrkYmd).Text = "" And
                                            .Cells(m_curRow, enmCol.Cd).Text = m_curEditor.Text) Then

                                txtItiranMstCd.CdCheck()
                                ' After CdCheck, the cell to the right receives m_Nm1 for KozaCd
                                ' or m_Rm for the other code columns. SeqskCd and the four Kaisyu
                                ' columns get no name written.
                                Select Case m_curCol
                                    Case enmCol.SeqskCd,
                                     enmCol.KaisyuCd1,
                                     enmCol.KaisyuCdTudo,
                                     enmCol.ChuketKaisyuCd,
                                     enmCol.HonketKaisyuCd

                                        '文字を表示しない
                                    Case enmCol.KozaCd
                                        .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Nm1
                                    Case Else
                                        .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                                End Select
                            End If
                        End If
                        ' The comparison trims both sides. txtItiranYayoiHjo is stored exactly as
                        ' typed, and all other editors are stored trimmed.
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            changeFlg = True
                            If m_curEditor Is txtItiranYayoiHjo Then
                                .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                            Else
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        End If
                End Select

                If changeFlg Then

                    ' The change-marker column m_chgCol is set to "1" and the row header is tinted
                    ' gcolorChangeRow. Together these mark the row as edited.
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    Select Case m_curCol
                        Case enmCol.Cd
                            ' When the row's OyaFl is 1, SeqskCd mirrors the row's new code.
                            If CInt(.Cells(m_curRow, enmCol.OyaFl).Value) = 1 Then
                                .Cells(m_curRow, enmCol.SeqskCd).Text = m_curEditor.Text
                            End If

                        Case enmCol.Nm1
                            ' The Nm1 value fills the Rm cell, through txtRm, only when Rm is
                            ' still empty. An existing Rm value is never overwritten here.
                            If Trim(m_curEditor.Text) <> "" And
                                Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If

                            ' The reading collected in txtItiranKm is appended to the existing Km
                            ' text. For example, Km "AB" plus a collected "CD" becomes "ABCD". The
                            ' combined text is then stored back in the cell.
                            txtItiranKm.Text = .Cells(m_curRow, enmCol.Km).Text & txtItiranKm.Text
                            .Cells(m_curRow, enmCol.Km).Text = txtItiranKm.Text

                            ' Only rows without a TrkYmd get YayoiHjo copied from the new Nm1.
                            If .Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                                txtYayoiHjo.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, enmCol.YayoiHjo).Text = txtYayoiHjo.Text
                            End If
                        Case enmCol.OyaFlNm
                            ' Changing the OyaFl choice changes which cells in the row may be
                            ' edited, so the locks for this one row are reapplied. A negative
                            ' result leaves text in msg and exits, and the Finally block shows it.
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, msg) < 0 Then
                                Exit Sub
                            Else
                                ' OyaFl 0 clears SeqskCd, SousaiSirskCd and SousaiSirskRm. Any
                                ' other value points SeqskCd back at the row's own Cd.
                                If CInt(.Cells(m_curRow, enmCol.OyaFl).Value) = 0 Then
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.SeqskCd).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.SousaiSirskCd).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.SousaiSirskRm).Text = ""
                                Else
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.SeqskCd).Text = spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.Cd).Text
                                End If
                            End If


                        Case enmCol.SeqskCd
                            If .Cells(m_curRow, enmCol.SeqskCd).Text <> "" Then
                                ' A non-empty SeqskCd loads the dependent items for the row
                                ' through ReadOyaIzonKoumoku. SimeTypeNm is then rebuilt from
                                ' them. A negative result exits with the message set.
                                If ReadOyaIzonKoumoku(.Cells(m_curRow, enmCol.SeqskCd).Text, m_curRow, msg) < 0 Then
                                    Exit Sub
                                Else
                                    .Cells(m_curRow, enmCol.SimeTypeNm).Text = CreateSimeTypeString(m_curRow)
                                End If
                            End If

                        Case enmCol.JidoHikiKozaFlNm
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, msg) < 0 Then
                                Exit Sub
                            Else
                                ' When JidoHikiKozaFl is 0, the six bank and account columns are
                                ' blanked.
                                If CInt(.Cells(m_curRow, enmCol.JidoHikiKozaFl).Value) = 0 Then

                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.JidoBankCd).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.JidoBankNm).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.JidoSitenCd).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.JidoSitenNm).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.JidoKozaNo).Text = ""
                                    spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.JidoMeigi).Text = ""
                                End If
                            End If
                        Case enmCol.TaxProcFlNm
                            If SetSpdCellLock_ByLine(m_curRow, m_curRow, msg) < 0 Then
                                Exit Sub
                            End If

                            ' Any TaxProcFl other than SeiqSoto forces TaxGenbaBetu to code "0"
                            ' and its label to "しない".
                            If spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.TaxProcFl).Text <> CStr(genmTaxProcFl.SeiqSoto) Then
                                spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.TaxGenbaBetu).Text = "0"
                                spdMaster.ActiveSheet.Cells.Item(m_curRow, enmCol.TaxGenbaBetuNm).Text = "しない"

                            End If

                    End Select

                    ' Editing the last row appends another row through SpdAddRow. The earlier Exit
                    ' Sub paths skip this step and the two below.
                    If (m_curRow = .RowCount - 1) Then
#Disable Warning BC42016 ' アクセス不可能な型への暗黙的な変換です:
                        SpdAddRow()
#Enable Warning BC42016 ' アクセス不可能な型への暗黙的な変換です:
                    End If

                    ' Only Cd, Nm1 and Nm2 changes refresh the current-name display through
                    ' SetCurrentName.
                    If m_curCol = enmCol.Cd Or m_curCol = enmCol.Nm1 Or m_curCol = enmCol.Nm2 Then
                        SetCurrentName(m_curRow)

                    End If


                    ' The form switches to the ItiranChanged mode after any committed change.
                    SubChangeMode(MyMode.ItiranChanged)

                End If

            End With

        Catch ex As Exception
            st = New StackTrace
            sf = st.GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "セル背景色設定"
    ''' <summary>
    ''' セル背景色設定
    ''' </summary>
    ''' <param name="PI_Row">行番号</param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim msg As String = ""
        Dim st As StackTrace
        Dim sf As StackFrame

        Try

            With spdMaster.ActiveSheet

                ' A row whose DelBtn value is True has every column from index 2 onward set to
                ' UnEditable_Skip. The row is painted with the deleted-row colour from Cd to the
                ' last column, and its header is marked as changed.
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) = True Then
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
                Else

                    ' Rows not marked for deletion get their normal locks and colours from
                    ' SetSpdCellLock. A negative result leaves msg set, and the Finally block
                    ' reports it.
                    If SetSpdCellLock(PI_Row, PI_Row, msg) < 0 Then Exit Sub

                End If

            End With

        Catch ex As Exception
            st = New StackTrace
            sf = st.GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region


End Class

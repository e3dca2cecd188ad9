' Chooses, fills and writes back the in-grid editor controls for the spdMaster item grid on this
' form. SetEditor checks whether the active cell at m_curRow and m_curCol may be edited, then
' configures one shared control and stores it in m_curEditor. It copies limits from the matching
' detail control, or loads a combo list. CellUpdateFromEditor compares the editor's text with the
' cell, writes any change back, flags the row as changed and updates linked columns. HideEditor
' calls it, then hides the editor and clears m_curEditor. SetLineBackColor either locks and colors
' a row whose delete cell is checked or applies per-row cell locking.
Option Explicit On

Imports VBReport.Document.v10
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports System

Partial Public Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001

#Region "メンバー変数定義"
#End Region

#Region "スプレッドセル表示の操作"

    ' スプレッドのセルの値をコントロールにセットする
    Private Sub SetEditor()

        '戻り値
        Dim okFlg As Boolean

        ' Filled from the row's ZaikoYouhi cell before the Select, so the TanpinFlNm case can
        ' decide which combo items to show.
        Dim vc As FKDef.genmZaikoYouhi

        '制御セル座標設定をセット
        okFlg = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)

        '非表示時はエディタを消して終了
        If okFlg = False Then
            ' Clearing m_curEditor makes later HideEditor and CellUpdateFromEditor calls return at
            ' once, so nothing is written back to a locked cell.
            m_curEditor = Nothing
            Exit Sub
        End If

        vc = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.ZaikoYouhi).Text

        ' Each case picks the control that becomes m_curEditor. Several columns share one control
        ' (txtItiranStr, txtItiranNum, cboItiranCombo, txtItiranMstCd), so the settings written
        ' here are what tell those columns apart.
        Select Case m_curCol
            'コード
            Case enmCol.Cd
                ' The code column gets an editor only while the row's TrkYmd cell is empty; a row
                ' with TrkYmd text keeps its code fixed.
                If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then 'データなし
                    'コード
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            '名称１
            Case enmCol.Nm1
                ' The shared text editor takes MaxLength, ImeMode and Format from the matching
                ' detail-area control, so grid input follows the same limits as the form field.
                txtItiranStr.MaxLength = txtNm1.MaxLength
                txtItiranStr.ImeMode = txtNm1.ImeMode
                txtItiranStr.Format = txtNm1.Format
                m_curEditor = txtItiranStr
                txtItiranKm.Text = ""
                ' txtItiranKm is cleared and then receives the IME reading typed into
                ' txtItiranStr. CellUpdateFromEditor appends that reading to the Km cell when the
                ' name column is saved.
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, CType(0, GrapeCity.Win.Editors.ReadingStringOutputMode)))
            '名称２
            Case enmCol.Km
                txtItiranStr.MaxLength = txtKm.MaxLength
                txtItiranStr.ImeMode = txtKm.ImeMode
                txtItiranStr.Format = txtKm.Format
                m_curEditor = txtItiranStr
            '名称３
            Case enmCol.Rm
                txtItiranStr.MaxLength = txtRm.MaxLength
                txtItiranStr.ImeMode = txtRm.ImeMode
                txtItiranStr.Format = txtRm.Format
                m_curEditor = txtItiranStr
            '商品分類表示
            Case enmCol.HinSyuCdNm
                ' The combo is refilled from m_listHinSyu each time, and its selection is then set
                ' from the hidden HinSyuCd cell of the same row.
                SetComboItem(m_listHinSyu, cboItiranCombo)
                SetItemHyoji_HinSyu(spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinSyuCd).Text, cboItiranCombo)
                'セルの値から該当する項目を表示
                FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinSyuCd).Text, True)
                m_curEditor = cboItiranCombo
            'ひん区分名称
            Case enmCol.HinBnrCd1
                ' The two sibling HinBnr boxes are loaded from their cells so the editing box sees
                ' the current values of all three codes in the row.
                txtItiranHinBnr2.Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinBnrCd2).Text
                txtItiranHinBnr3.Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinBnrCd3).Text
                m_curEditor = txtItiranHinBnr1
            Case enmCol.HinBnrCd2 'ひん区分名称
                txtItiranHinBnr1.Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinBnrCd1).Text
                txtItiranHinBnr3.Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinBnrCd3).Text
                m_curEditor = txtItiranHinBnr2
            Case enmCol.HinBnrCd3 'ひん区分名称
                txtItiranHinBnr1.Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinBnrCd1).Text
                txtItiranHinBnr2.Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.HinBnrCd2).Text
                m_curEditor = txtItiranHinBnr3

            '主整備分類
            Case enmCol.SeibiBnrCd
                ' One master-code box serves several columns; orgTargetMaster is reset per column
                ' (SeibiBnr here, Toksk and Sirsk below) so its lookup uses the right master.
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SeibiBnr
                m_curEditor = txtItiranMstCd

            Case enmCol.GazoPath '画像パス
                txtItiranStr.MaxLength = txtGazoPath.MaxLength
                txtItiranStr.ImeMode = txtGazoPath.ImeMode
                txtItiranStr.Format = txtGazoPath.Format
                m_curEditor = txtItiranStr
            Case enmCol.Comment 'コメント
                txtItiranMultiLine.MaxLength = txtComment.MaxLength
                txtItiranMultiLine.ImeMode = txtComment.ImeMode
                m_curEditor = txtItiranMultiLine
            '通常計上区分
            Case enmCol.TanpinFlNm
                ' SetItiranCboList builds the list for this row and column before the visibility
                ' pass below changes it.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
                ' When the stock-need value is 0, every item whose Tag is 1 is hidden. Otherwise
                ' all items are made visible again, which undoes hiding left over from an earlier
                ' row. This matches CellUpdateFromEditor resetting TanpinFl to "0" when
                ' ZaikoYouhiNm is set to 0.
                If vc = 0 Then
                    Dim i As Integer
                    For i = 0 To cboItiranCombo.Items.Count - 1
                        If CInt(cboItiranCombo.Items(i).Tag) = 1 Then
                            cboItiranCombo.Items(i).Visible = False
                        End If
                    Next
                Else
                    Dim i As Integer
                    For i = 0 To cboItiranCombo.Items.Count - 1
                        cboItiranCombo.Items(i).Visible = True
                    Next
                End If
            '単価区分
            Case enmCol.KizaiFlNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            '固定単価、実質単価区分
            Case enmCol.NouhinPrinFlNm
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.TaniNm '単位
                m_curEditor = cboItiranTaniNm
            Case enmCol.TaniJur '1単位入数
                ' The numeric editor copies integer digits, decimal digits and min/max from the
                ' detail control, so one value range holds in both places.
                txtItiranNum.SetInputFields(txtTaniJur.orgInputIntKeta, txtTaniJur.orgInputDecKeta)
                txtItiranNum.orgMaxValue = txtTaniJur.orgMaxValue
                txtItiranNum.orgMinValue = txtTaniJur.orgMinValue
                m_curEditor = txtItiranNum
            ' All five HinKbn columns take their text limits from txtHinKbn1.
            Case enmCol.HinKbn1, enmCol.HinKbn2, enmCol.HinKbn3, enmCol.HinKbn4, enmCol.HinKbn5  '品区分名称
                txtItiranStr.MaxLength = txtHinKbn1.MaxLength
                txtItiranStr.ImeMode = txtHinKbn1.ImeMode
                txtItiranStr.Format = txtHinKbn1.Format
                m_curEditor = txtItiranStr
            Case enmCol.JigyouRm  '現場指定区分
                ' The list is loaded first. The read-only switch below applies only when all four
                ' conditions hold, for example a saved row whose PreJigyouCd differs from
                ' gstrInpJigyou while gstrInpYaku is not OtherJigyoOK.
                SetItiranCboList(m_curRow, m_curCol)
                '処理場所・モードで変わる
                '他事業モードで選択されていなく、IDが空ではない場合、かつIDが現ユーザーｘprjでない場合は変更不可
                If gstrInpYaku <> FKDef.genmYaku.OtherJigyoOK AndAlso
                   spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text <> "" AndAlso
                   spdMaster.ActiveSheet.Cells(m_curRow, enmCol.PreJigyouCd).Text.Trim <> "" AndAlso
                   spdMaster.ActiveSheet.Cells(m_curRow, enmCol.PreJigyouCd).Text.Trim <> gstrInpJigyou Then
                    cboItiranCombo.ReadOnly = True
                End If

                m_curEditor = cboItiranCombo
            Case enmCol.KazeiUriRm, enmCol.KazeiSirRm 'メッソーパー在庫区分,メッソーペー在庫区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.HosyoNissu  '保証日数
                txtItiranNum.SetInputFields(txtHosyoNissu.orgInputIntKeta, txtHosyoNissu.orgInputDecKeta)
                txtItiranNum.orgMaxValue = txtHosyoNissu.orgMaxValue
                txtItiranNum.orgMinValue = txtHosyoNissu.orgMinValue
                m_curEditor = txtItiranNum

            Case enmCol.SeibiNissu  '整備日数
                txtItiranNum.SetInputFields(txtSeibiNissu.orgInputIntKeta, txtSeibiNissu.orgInputDecKeta)
                txtItiranNum.orgMaxValue = txtSeibiNissu.orgMaxValue
                txtItiranNum.orgMinValue = txtSeibiNissu.orgMinValue
                m_curEditor = txtItiranNum
            ' These columns all use the generic code/name combo built per cell by
            ' SetItiranCboList; the code itself goes to the column just left of the name on save.
            Case enmCol.KngHsuFlNm, enmCol.KakerituYouhiNm, enmCol.ZaikoYouhiNm, enmCol.GenkaHouNm, enmCol.TanaHouNm, enmCol.JisyaTasyaFlNm, enmCol.IdleValidKbnNm  '経費区分,社内合併区分,自社在庫区分,他社在庫区分,社内在庫区分,計上区分,メッソー在庫区分,
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case enmCol.TokskCd  '相手先
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                m_curEditor = txtItiranMstCd

            Case enmCol.SirskCd  '仕入先（自社在庫）
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                m_curEditor = txtItiranMstCd

            Case enmCol.Bikou '備考１
                txtItiranStr.MaxLength = txtBikou.MaxLength
                txtItiranStr.ImeMode = txtBikou.ImeMode
                txtItiranStr.Format = txtBikou.Format
                m_curEditor = txtItiranStr

            Case enmCol.Bikou2 '備考2
                txtItiranStr.MaxLength = txtBikou2.MaxLength
                txtItiranStr.ImeMode = txtBikou2.ImeMode
                txtItiranStr.Format = txtBikou2.Format
                m_curEditor = txtItiranStr

            Case enmCol.Bikou3 '備考3
                txtItiranStr.MaxLength = txtBikou3.MaxLength
                txtItiranStr.ImeMode = txtBikou3.ImeMode
                txtItiranStr.Format = txtBikou3.Format
                m_curEditor = txtItiranStr

            Case enmCol.SyokeihiFl

            Case enmCol.BugyoKariKmk '部署名称
                txtItiranBugyoKmk.MaxLength = txtBugyoKariKmk.MaxLength
                txtItiranBugyoKmk.ImeMode = txtBugyoKariKmk.ImeMode
                txtItiranBugyoKmk.Format = txtBugyoKariKmk.Format
                m_curEditor = txtItiranBugyoKmk

            Case enmCol.DaijinKariKmk '大陣名称
                txtItiranDaijinKmk.MaxLength = txtDaijinKariKmk.MaxLength
                txtItiranDaijinKmk.ImeMode = txtDaijinKariKmk.ImeMode
                txtItiranDaijinKmk.Format = txtDaijinKariKmk.Format
                m_curEditor = txtItiranDaijinKmk

            Case enmCol.YayoiKariKmk '弥生名称
                txtItiranYayoiHjo.MaxLength = txtYayoiKariKmk.MaxLength
                txtItiranYayoiHjo.ImeMode = txtYayoiKariKmk.ImeMode
                txtItiranYayoiHjo.Format = txtYayoiKariKmk.Format
                m_curEditor = txtItiranYayoiHjo

            Case enmCol.KariHjoFl

            Case enmCol.BugyoKariHjo '部署名称
                txtItiranBugyoHjo.MaxLength = txtBugyoKariHjo.MaxLength
                txtItiranBugyoHjo.ImeMode = txtBugyoKariHjo.ImeMode
                txtItiranBugyoHjo.Format = txtBugyoKariHjo.Format
                m_curEditor = txtItiranBugyoHjo

            Case enmCol.DaijinKariHjo '大陣名称
                txtItiranDaijinHjo.MaxLength = txtDaijinKariHjo.MaxLength
                txtItiranDaijinHjo.ImeMode = txtDaijinKariHjo.ImeMode
                txtItiranDaijinHjo.Format = txtDaijinKariHjo.Format
                m_curEditor = txtItiranDaijinHjo

            Case enmCol.YayoiKariHjo '弥生名称
                txtItiranYayoiHjo.MaxLength = txtYayoiKariHjo.MaxLength
                txtItiranYayoiHjo.ImeMode = txtYayoiKariHjo.ImeMode
                txtItiranYayoiHjo.Format = txtYayoiKariHjo.Format
                m_curEditor = txtItiranYayoiHjo
            ' Case ranges rely on the numeric order of enmCol. Every column whose value lies
            ' between HgenTnkNuki and UriTnk4_NukiTuki inclusive shares txtHgenTnkNuki's digits
            ' and limits, so reordering enmCol changes which columns land here.
            Case enmCol.HgenTnkNuki To enmCol.UriTnk4_NukiTuki '日単位
                txtItiranNum.SetInputFields(txtHgenTnkNuki.orgInputIntKeta, txtHgenTnkNuki.orgInputDecKeta)
                txtItiranNum.orgMaxValue = txtHgenTnkNuki.orgMaxValue
                txtItiranNum.orgMinValue = txtHgenTnkNuki.orgMinValue
                m_curEditor = txtItiranNum
            ' Also a range over enmCol values; each column from MessonTnkNuki to ZaikoTnkNuki uses
            ' txtMessonTnkNuki's digits and limits.
            Case enmCol.MessonTnkNuki To enmCol.ZaikoTnkNuki 'メッソーペー単価,メッソーパー単価
                '単価の表示を変更
                txtItiranNum.SetInputFields(txtMessonTnkNuki.orgInputIntKeta, txtMessonTnkNuki.orgInputDecKeta)
                txtItiranNum.orgMaxValue = txtMessonTnkNuki.orgMaxValue
                txtItiranNum.orgMinValue = txtMessonTnkNuki.orgMinValue

                m_curEditor = txtItiranNum

            Case enmCol.SiyoKbnNm '商品端数計上区分
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo

            ' Unlisted columns get no editor, so edits to them never pass through
            ' CellUpdateFromEditor.
            Case Else
                m_curEditor = Nothing

        End Select

    End Sub

    '非表示制御文字コントロールをスプレッド上に移動する
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        ' An empty message means success; the Finally block shows a dialog only when the Catch has
        ' filled it.
        Dim W_ErrMsg As String = ""

        Try

            '非表示時はエディタに再フォーカスして終了
            If m_curEditor Is Nothing Then
                ' With no active editor there is nothing to write back or hide.
                Exit Sub
            End If

            'フォーカス逸脱したエディタの内容をスプレッドに反映
            CellUpdateFromEditor()

            'フォーカスをスプレッドに移す
            Me.ActiveControl = spdMaster

            'エディタを隠す
            m_curEditor.Hide()

            ' Focus has already moved to the grid before Hide, so the hidden control never keeps
            ' focus. This optional second assignment only repeats that move when the caller wants
            ' grid focus.
            If PI_SpdFocus Then
                Me.ActiveControl = spdMaster
            End If

            'フォーカスを外した文字ボックスを空にする
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is the current method, so the dialog names this
            ' class and method next to the exception message.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & _
                                           vbCrLf & st.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Exit Sub

    End Sub

    ' 非表示制御文字コントロール上の内容をスプレッドに反映
    Private Sub CellUpdateFromEditor()

        ' chgFlg records whether any branch below wrote to the sheet; only then are the row flag,
        ' header color and screen mode updated.
        Dim W_ErrMsg As String = ""
        Dim chgFlg As Boolean = False

        ' Before comparing, focus is moved to txtRm and back to m_curEditor so the editor's leave
        ' handling runs and its Text is final when read below.
        Try

            ' Holds the newly written value, or the selected item's Tag for code combos; the
            ' follow-up step for ZaikoYouhiNm converts it to Integer.
            Dim preValue As String = ""

            '非表示時は終了
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'これをするために、LostFocusを設定している
            Me.ActiveControl = txtRm
            'その後にフォーカス移し
            Me.ActiveControl = m_curEditor

            Dim spS As SheetView
            spS = Me.spdMaster.ActiveSheet


            '変更されている場合のみ更新

            Select Case True
                ' Select Case True runs the first branch whose type test matches, so the combo,
                ' number and date editors each get their own compare rule and everything else
                ' falls to Case Else.
                Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox
                    'コンボ
                    With CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                        ' TaniNm keeps only text. Other combo columns keep the display text in
                        ' m_curCol and the item's Tag in m_curCol - 1, and changes are found by
                        ' comparing that code cell with the Tag. If no item is selected, reading
                        ' Tag raises an exception that the Catch shows as a message.
                        If m_curCol = enmCol.TaniNm Then
                            If spS.Cells(m_curRow, m_curCol).Text <> Trim(.Text) Then
                                chgFlg = True
                                spS.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                preValue = m_curEditor.Text
                            End If
                        Else
                            If spS.Cells(m_curRow, m_curCol - 1).Text <> CType(.SelectedItem.Tag, String) Then
                                chgFlg = True
                                spS.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                spS.Cells(m_curRow, m_curCol - 1).Text = CType(.SelectedItem.Tag, String)
                                preValue = CType(.SelectedItem.Tag, String)
                            End If
                        End If
                    End With
                '数値
                Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber
                    ' Commas are stripped from the cell before comparing, so a cell showing
                    ' "1,200" and an editor holding "1200" count as unchanged.
                    If Replace(Trim(spS.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        chgFlg = True
                        'カンマは消す
                        spS.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        preValue = Trim(m_curEditor.Text)
                    End If
                Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime '日付
                    ' Slashes are removed from the cell before comparing with the editor's plain
                    ' digits; a changed value is written back through Com06_DayFmt.
                    If Trim(spS.Cells(m_curRow, m_curCol).Text).Replace("/", "") <> Trim(m_curEditor.Text) Then
                        chgFlg = True
                        spS.Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                        preValue = Trim(m_curEditor.Text)
                    End If
                Case Else
                    ' CdCheck runs on the master-code box before the compare; its m_Rm is copied
                    ' into the column right of the code further down.
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        txtItiranMstCd.CdCheck()
                    End If
                    'その他
                    If Trim(spS.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        chgFlg = True
                        spS.Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        preValue = Trim(m_curEditor.Text)
                        ' Saving the name column also fills the m_rmCol cell and txtRm with the
                        ' name, but only when the name is non-empty and that cell is still blank.
                        If m_curCol = m_nmCol Then
                            '名称セット
                            If Trim(m_curEditor.Text) <> "" And Trim(spS.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                spS.Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The IME reading collected in txtItiranKm is appended to the existing
                            ' Km cell text, and the result is stored in both the box and the cell.
                            txtItiranKm.Text = spS.Cells(m_curRow, enmCol.Km).Text + txtItiranKm.Text
                            spS.Cells(m_curRow, enmCol.Km).Text = txtItiranKm.Text
                        End If


                        ' For the three HinBnr boxes and the master-code box, the column just
                        ' right of the edited code receives the box's m_Rm.
                        Select Case m_curEditor.Name
                            Case "txtItiranHinBnr1" 'ひん区分名称
                                spS.Cells(m_curRow, m_curCol + 1).Value = txtItiranHinBnr1.m_Rm
                            Case "txtItiranHinBnr2" 'ひん区分名称
                                spS.Cells(m_curRow, m_curCol + 1).Value = txtItiranHinBnr2.m_Rm
                            Case "txtItiranHinBnr3" 'ひん区分名称
                                spS.Cells(m_curRow, m_curCol + 1).Value = txtItiranHinBnr3.m_Rm
                            Case "txtItiranMstCd"
                                spS.Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                        End Select
                    End If
            End Select


            '変更されている場合は、
            If chgFlg Then
                '変更した値をスプレッドに反映
                'データ変更フラグセット
                spS.Cells(m_curRow, m_chgCol).Value = "1"
                ' The change column is set to "1" and the row header is colored gcolorChangeRow.
                spS.RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                '行が追加されていれば

                If m_curRow = spS.RowCount - 1 Then
                    ' A change in the sheet's last row calls SpdAddRow, so another entry row
                    ' follows the one just edited.
                    SpdAddRow()
                End If

                ' Some columns need follow-up after a change: code and name edits refresh names
                ' through SetCurrentName.
                Select Case m_curCol
                    Case enmCol.Cd
                        SetCurrentName(m_curRow)

                    Case enmCol.Nm1 '名称１の場合元マスターデータ更新
                        SetCurrentName(m_curRow)
                    Case enmCol.ZaikoYouhiNm
                        ' preValue here is the selected item's Tag. When it converts to 0,
                        ' TanpinFl is forced to "0" and its name is looked up in m_listTanpinFl,
                        ' matching the items SetEditor hides for that case.
                        If CType(preValue, Integer) = 0 Then
                            spS.Cells(m_curRow, enmCol.TanpinFl).Text = "0"
                            spS.Cells(m_curRow, enmCol.TanpinFlNm).Text = GetValListNm(m_listTanpinFl, "0")
                        End If
                End Select

                '画面に変更ありフラグセット
                SubChangeMode(MyMode.ItiranChanged)
            End If


        Catch ex As Exception
            ' Errors are gathered into W_ErrMsg and shown in the Finally block, so a failed
            ' write-back shows a dialog instead of leaving the method by an exception.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & _
                                           vbCrLf & st.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Exit Sub

    End Sub

    ' 行背景色変更
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        ' W_SpdCellLock receives SetSpdCellLock's result; a negative value ends the method early.
        Dim W_ErrMsg As String = ""
        Dim W_SpdCellLock As Integer

        Try

            Dim spS As SheetView
            spS = Me.spdMaster.ActiveSheet

            ' The DelBtn cell value is read as Boolean. A checked row has every cell from Cd to
            ' the last column set to UnEditable_Skip and painted with the deleted-row color.
            If CType(spS.Cells(PI_Row, enmCol.DelBtn).Value, Boolean) Then
                '取消
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.Cd, PI_Row, spS.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                spS.Cells(PI_Row, enmCol.Cd, PI_Row, spS.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                spS.RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
            Else
                '項目制御
                W_SpdCellLock = SetSpdCellLock(PI_Row, PI_Row, W_ErrMsg)
                ' Exit Sub inside Try still runs Finally, so any message SetSpdCellLock put into
                ' W_ErrMsg is shown.
                If W_SpdCellLock < 0 Then Exit Sub
            End If

            ' Only the local reference to the sheet is cleared here; the sheet itself stays in
            ' spdMaster.
            spS = Nothing


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & _
                                           vbCrLf & st.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Exit Sub

    End Sub


#End Region
End Class

' Handles in-place editing of the spreadsheet grid on the supplier registration form (the 仕入先登録
' dialog title). A shared editor control is chosen for the active cell, its value is written back
' into the grid, and dependent columns and change flags are updated. SetEditor reads m_curRow and
' m_curCol and leaves the chosen control in m_curEditor. HideEditor and CellUpdateFromEditor later
' consume that same field, and a Nothing value makes both of them do nothing. SetLineBackColor
' sets a row's editability and colour from its delete flag. Each method reports its own exceptions
' in a message box instead of rethrowing them.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.TipAppearance
Imports FarPoint.Win
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Input

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

    'Spreadの現在選択されているセルのRow

    'Spreadの現在選択されているセルのColumns

    'エディタに割当てられているコントロール

#Region "SetEditor"
    ''' <summary>
    ''' スプレッドがアクティブになった後、セルがアクティブになる前に処理が行われます
    ''' </summary>
    Private Sub SetEditor()

        '編集可能属性でない場合は処理終了
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            ' Clearing m_curEditor here means a later HideEditor or CellUpdateFromEditor skips
            ' this cell entirely, so nothing is written back into a locked cell.
            m_curEditor = Nothing
            Exit Sub
        End If

        'コントロールを選択したセルへ移動し、テキストを割り当てる
        With spdMaster
            'コントロール選択セルへの割当（値およびフォントの種類）
            Select Case m_curCol
                ' The code column gets an editor only while the row's TrkYmd cell is empty. Once
                ' TrkYmd holds any text, the code cell gets no editor and cannot be changed from
                ' the grid.
                Case enmCol.Cd
                    If spdMaster.ActiveSheet.Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                        m_curEditor = txtItiranCd
                    Else
                        m_curEditor = Nothing
                    End If
                Case enmCol.Nm1
                    ' txtItiranStr is one text editor shared by many columns. Each case copies
                    ' MaxLength, ImeMode and Format from the matching detail-field control so grid
                    ' input obeys the same limits. Every case must reset all three, or the
                    ' previous column's settings would carry over.
                    With txtNm1
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                    ' The IME reading of what is typed is appended to the cleared txtItiranKm. For
                    ' Nm1, CellUpdateFromEditor prepends the current Km cell to it. For example,
                    ' Km cell "ア" plus reading "イ" becomes "アイ".
                    txtItiranKm.Text = ""
                    ImeComp.SetReadingStringOutput(txtItiranStr, New ReadingStringOutput(txtItiranKm, ReadingStringOutputMode.Append))
                Case enmCol.Nm2
                    With txtNm2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                    ' The reading is captured for Nm2 as well, but CellUpdateFromEditor merges
                    ' txtItiranKm into the Km column only for the Nm1 column.
                    txtItiranKm.Text = ""
                    ImeComp.SetReadingStringOutput(txtItiranStr, New ReadingStringOutput(txtItiranKm, ReadingStringOutputMode.Append))
                Case enmCol.KeisyoNm
                    ' The honorific combo has no hidden code column; CellUpdateFromEditor stores
                    ' its trimmed text directly in the cell.
                    m_curEditor = cboItiranKeisyoNm
                Case enmCol.Rm
                    With txtRm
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
                Case enmCol.Gotantou
                    With txtGotantou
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
                Case enmCol.Bikou
                    With txtBikou                   '機能追加のため追加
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

                ' SetItiranCboList fills cboItiranCombo for this row and column before it becomes
                ' the editor. On write-back, the selected item's Tag goes into the column just
                ' left of this one, so each name column must sit right after its code column.
                Case enmCol.JigyouRm '国外国内区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.EigTntCd '消費税課税方法
                    ' txtItiranMstCd is a shared master-code box. orgTargetMaster chooses which
                    ' master CdCheck will look up, so it must be set on every assignment. The
                    ' previous column's target would otherwise stay in effect.
                    With txtItiranMstCd
                        .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                        .m_SeqSansyoGamen = False    'SPREAD入力時コード選択で呼ばれる照会が一度きりか、そうでないか
                    End With
                    m_curEditor = txtItiranMstCd
                Case enmCol.SihskCd '所属仕入先コード
                    With txtItiranMstCd
                        .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
                        .m_SeqSansyoGamen = False    'SPREAD入力時コード選択で呼ばれる照会が一度きりか、そうでないか
                    End With
                    m_curEditor = txtItiranMstCd
                Case enmCol.SimeTypeNm '締め方区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.GenkakeFlNm '手形区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.TesuuryoFlNm '手数料区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.SirskSyubetuNm '消費税計算区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.KngHsuFlNm '端数処理区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.TaxProcFlNm '仮払金区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.TaxHsuFlNm '本勘区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.TkaSyuruiNm '建値区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.ChuPrnFlNm '仕入区分１
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.FbKozaSyuNm '振込手数料負担
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.FbTesuryoFlNm '仕入区分2
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.FbFuriHouFlNm '税込区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo

                ' The shared numeric editor takes integer and decimal digit counts and the min/max
                ' range from the detail-field control, the same way the string editor copies its
                ' limits.
                Case enmCol.TkaKakeRate '軽減税率
                    With txtTkaKakeRate
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta)
                        txtItiranNum.orgMaxValue = .orgMaxValue
                        txtItiranNum.orgMinValue = .orgMinValue
                    End With
                    m_curEditor = txtItiranNum
                Case enmCol.TegataSite '手手形サイト
                    With txtTegataSite
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta)
                        txtItiranNum.orgMaxValue = .orgMaxValue
                        txtItiranNum.orgMinValue = .orgMinValue
                    End With
                    m_curEditor = txtItiranNum
                Case enmCol.KozaCd  '既定口座
                    With txtItiranMstCd
                        .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                        .m_SeqSansyoGamen = False    'SPREAD入力時コード選択で呼ばれる照会が一度きりか、そうでないか
                    End With
                    m_curEditor = txtItiranMstCd
                Case enmCol.SousaiTokskCd  '所属得意先
                    With txtItiranMstCd
                        .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                        .m_SeqSansyoGamen = True    'SPREAD入力時コード選択で呼ばれる照会が一度きりか、そうでないか　所属得意先のみTrue(繰り返し照会)
                    End With
                    m_curEditor = txtItiranMstCd
                ' These three columns use dedicated editors. CellUpdateFromEditor writes their
                ' text without trimming, so leading and trailing spaces are kept.
                Case enmCol.YayoiHjo    '弥生補助(コード)
                    m_curEditor = txtItiranYayoiHjo
                Case enmCol.BugyoTorisk    '部課取先CD(登録番号)
                    m_curEditor = txtItiranBugyoTorisk
                Case enmCol.DaijinHjo    '代位弁済補助(コード)
                    m_curEditor = txtItiranDaijinHjo
                Case enmCol.SirskBnrCd    '仕入先分類分類マスタコード
                    With txtItiranMstCd
                        .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr
                        .m_SeqSansyoGamen = False    'SPREAD入力時コード選択で呼ばれる照会が一度きりか、そうでないか
                    End With
                    m_curEditor = txtItiranMstCd
                ' A range case covers every enum value from SirskKbn1 through SirskKbn5. All five
                ' columns take the limits of txtSirskKbn1.
                Case enmCol.SirskKbn1 To enmCol.SirskKbn5  '仕入先分類分類値コード / 仕入先分類分類値名称 / 仕入先分類分類値短縮名 / 仕入先分類分類値カナ / 仕入先分類分類値経理呼称
                    With txtSirskKbn1   '機能追加のため追加
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                ' Four combo columns share one branch. Their list contents depend only on what
                ' SetItiranCboList builds for the given column.
                Case enmCol.OyaFlNm, enmCol.SiyoKbnNm, enmCol.FbFlNm, enmCol.FbTakoFlNm '締区分, 取引区分, 取引区分（手数料）, オンラインID有
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case enmCol.FbBankCd    '口座フリガナ文字
                    With txtFbBankCd
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbBankNm    '仕入先FB振込銀行名
                    With txtFbBankNm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbBankKn    '仕入先FB振込銀行名カナ
                    With txtFbBankkn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbSitenCd    '仕入先FB支店コード
                    With txtFbSitenCd
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbSitenNm    '仕入先FB支店名
                    With txtFbSitenNm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbSitenKn    '仕入先FB支店名カナ
                    With txtFbSitenKn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbKozaNo    '仕入先FB口座番号
                    With txtFbKozaNo
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                Case enmCol.FbKozaKn    '口座フリガナ文字
                    With txtFbKozaKn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                ' The fee column reuses the shared numeric editor with the digit and range limits
                ' of txtFbTesuryo.
                Case enmCol.FbTesuryo    '振込手数料（消費税込）

                    With txtFbTesuryo
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta)
                        txtItiranNum.orgMaxValue = .orgMaxValue
                        txtItiranNum.orgMinValue = .orgMinValue
                    End With
                    m_curEditor = txtItiranNum

                ' Any column not listed gets no editor, which makes it read-only through this
                ' path.
                Case Else '該当しない場合
                    m_curEditor = Nothing

            End Select
        End With

    End Sub
#End Region

#Region "HideEditor"
    ''' <summary>
    ''' Writes the editor's value into the grid, hides the editor and clears m_curEditor. Because
    ''' the field is cleared at the end, a second call does nothing.
    ''' </summary>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)

        Dim wrkMsg As String = ""

        ' Exit Try jumps to Finally with wrkMsg still empty, so no message is shown when there is
        ' no editor.
        Try
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            'エディタからセルへ更新
            CellUpdateFromEditor()

            '入力値がコントロールのMaxLength以下であることを確認（一度フォーカスをコントロールからずらしてMaxLength制御を解除する）
            Me.ActiveControl = spdMaster
            ' Focus has already moved to the grid before Hide, so the editor is no longer the
            ' active control when it disappears.
            m_curEditor.Hide()

            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If

            ' Resetting the field marks that no cell is being edited. CellUpdateFromEditor relies
            ' on this to skip its work.
            m_curEditor = Nothing

        Catch ex As Exception
            ' A new StackTrace's frame 0 is the method that creates it, so the message names
            ' HideEditor and its class.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wrkMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod().Name

        Finally
            ' The error is shown once in Finally and not rethrown, so the caller continues as if
            ' the call succeeded.
            If wrkMsg <> "" Then
                MessageBox.Show(wrkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "CellUpdateFromEditor"

    ''' <summary>
    ''' エディタに入力された値をセルに流し込みます
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        ' wrkMsg is set either by the catch block or by the helper calls below that take it ByRef.
        ' Finally shows it whenever it is not empty.
        Dim wrkMsg As String = ""
        Dim isChange As Boolean = False

        Try
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            ' Focus is moved to another control and then back to the editor before its text is
            ' read.
            Me.ActiveControl = txtPostNo
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet

                'コンボボックスの可能性がある場合その判定とデータ移し
                If TypeOf m_curEditor Is GcComboBox Then
                    ' Combos fall into three groups. SimeTypeNm is never written back here,
                    ' KeisyoNm stores its text only, and every other combo writes a code/name
                    ' pair.
                    Dim cboWork As GcComboBox = DirectCast(m_curEditor, GcComboBox)
                    If m_curCol <> enmCol.SimeTypeNm Then
                        'PI_SpdRowのPI_SpdCol部分がコンボボックスのタグの値と異なる場合:正式なデータへの置き換え
                        If m_curCol = enmCol.KeisyoNm Then
                            ' For the honorific the comparison uses the trimmed combo text, so
                            ' only a real text difference counts as a change.
                            If .Cells(m_curRow, m_curCol).Text <> Trim(cboWork.Text) Then
                                isChange = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        Else

                            ' A change is detected by comparing the hidden code column (m_curCol -
                            ' 1) with the selected item's Tag. Picking an item whose Tag equals
                            ' the stored code leaves the row unchanged.
                            If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cboWork.SelectedItem.Tag) Then
                                isChange = True

                                'タグに正式なデータが入っている為それを入れる
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                ' The visible name and the hidden code are written as a pair so
                                ' that they stay consistent.
                                .Cells(m_curRow, m_curCol - 1).Text = CStr(cboWork.SelectedItem.Tag)

                            End If
                        End If
                    End If

                Else    'コンボボックス以外の場合
                    '帳票用マスタコード判定部
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        ' On a row whose TrkYmd is empty, a SihskCd equal to the row's own code is
                        ' left out of the CdCheck lookup. The row refers to itself at that point.
                        If m_curCol = enmCol.SihskCd And .Cells(m_curRow, enmCol.TrkYmd).Text = "" And .Cells(m_curRow, enmCol.Cd).Text = m_curEditor.Text Then
                            'データ移しを行わない
                        Else
                            ' CdCheck fills m_Nm1 and m_Rm for the chosen master. KozaCd shows
                            ' m_Nm1 in the next column, other master columns show m_Rm, and
                            ' SihskCd writes no name column.
                            txtItiranMstCd.CdCheck()
                            If m_curCol <> enmCol.SihskCd Then
                                If m_curCol = enmCol.KozaCd Then
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Nm1
                                Else
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                                End If
                            End If
                        End If
                    End If

                    ' Both sides are trimmed before comparing, so whitespace-only edits do not
                    ' mark the row as changed.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        isChange = True
                        If m_curEditor Is txtItiranYayoiHjo OrElse m_curEditor Is txtItiranBugyoTorisk OrElse m_curEditor Is txtItiranDaijinHjo Then
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        Else
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    End If

                End If

                '更新区分を変更
                If isChange = True Then
                    'F列にチェック
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    '行色を変更する
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    '列毎の処理
                    Select Case m_curCol
                        ' When the row is a parent (OyaFl = Oya), its SihskCd mirrors the row's
                        ' own code whenever that code changes.
                        Case enmCol.Cd  'マスタと、一覧のコードが同じ場合,名称のみの設定が使われているマスタでは一覧も変更
                            If CInt(.Cells(m_curRow, enmCol.OyaFl).Value) = genmOyaFl.Oya Then
                                .Cells(m_curRow, enmCol.SihskCd).Text = m_curEditor.Text
                            End If
                        Case enmCol.Nm1  '仕入先名称１←入力があってかつ 仕入先名称２に入力がない場合,仕入先名称２にコピーする　&　略称に追加
                            ' The short name is filled from Nm1 only when it is blank. For
                            ' example, Nm1 "ABC" with an empty short name gives "ABC", while an
                            ' existing short name "X" stays "X".
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The captured reading is appended after the existing Km text, so
                            ' repeated edits build on the kana instead of replacing it.
                            txtItiranKm.Text = .Cells(m_curRow, enmCol.Km).Text & txtItiranKm.Text
                            .Cells(m_curRow, enmCol.Km).Text = txtItiranKm.Text
                            ' Only rows with an empty TrkYmd get YayoiHjo copied from Nm1. Rows
                            ' whose TrkYmd holds text keep their current value.
                            If .Cells(m_curRow, enmCol.TrkYmd).Text = "" Then
                                txtYayoiHjo.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, enmCol.YayoiHjo).Text = txtYayoiHjo.Text
                            End If
                        Case enmCol.OyaFlNm  '締区分　更新区分="1"時、仕入区分 = 1（都度）部品振分金種 ’56
                            ' Cell locks for the row are recomputed before the dependent fields
                            ' are cleared. A negative result exits with wrkMsg set, and Finally
                            ' shows it. SpdAddRow and the mode change are then skipped, although
                            ' the change flag is already set.
                            If (SetSpdCellLock_SihskIzon(m_curRow, m_curRow, wrkMsg) < 0) Then
                                Exit Sub
                            End If

                            ' A child row (Ko) has its belonging codes and all FB transfer fields
                            ' cleared, and the fee reset to 0. Any other value makes the row
                            ' belong to itself through its own code.
                            If CInt(.Cells(m_curRow, enmCol.OyaFl).Value) = genmOyaFl.Ko Then
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.SihskCd).Text = "" '所属仕入先コード
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.SousaiTokskCd).Text = "" '所属得意先コード
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.SousaiTokskRm).Text = "" '所属得意先名称（マスタ帳票用）
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbBankCd).Text = "" 'FB口座フリガナ文字（半角７６）
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbBankNm).Text = "" 'FB振込銀行名
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbBankKn).Text = "" 'FB振込銀行名カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbSitenCd).Text = "" 'FB支店コード
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbSitenNm).Text = "" 'FB支店名
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbSitenKn).Text = "" 'FB支店名カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbKozaNo).Text = "" 'FB口座番号
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbKozaKn).Text = "" 'FB口座フリガナ文字（半角１８）
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbTesuryo).Value = 0 'FB手数料（消費税込）
                            Else
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.SihskCd).Text = spdMaster.ActiveSheet.Cells(m_curRow, enmCol.Cd).Text '所属仕入先コード
                            End If
                        Case enmCol.SihskCd  '所属仕入先コード 更新区分("1")="1"時、締区分('54')='4'  締め方区分’55’
                            ' An empty SihskCd skips the lookup. Otherwise ReadOyaIzonKoumoku
                            ' loads the dependent items from the referenced code, and the
                            ' closing-type text is rebuilt from the row.
                            If .Cells(m_curRow, enmCol.SihskCd).Text <> "" Then
                                If (ReadOyaIzonKoumoku(.Cells(m_curRow, enmCol.SihskCd).Text, m_curRow, wrkMsg) < 0) Then
                                    Exit Sub
                                End If
                                .Cells(m_curRow, enmCol.SimeTypeNm).Text = CreateSimeTypeString(m_curRow)
                            End If
                        Case enmCol.TesuuryoFlNm  '手数料区分
                            ' The lock state for the fee columns is recomputed first. When the fee
                            ' flag is Touhou, all FB transfer fields are blanked and the fee is
                            ' set to 0.
                            If (SetSpdCellLock_ByLine_Tesu(m_curRow, m_curRow, wrkMsg) < 0) Then
                                Exit Sub
                            End If
                            If CInt(.Cells(m_curRow, enmCol.TesuuryoFl).Value) = genmTesuuryoFl.Touhou Then
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbBankCd).Text = ""  'FB口座フリガナ文字（半角７６）
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbBankNm).Text = ""  'FB振込銀行名
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbBankKn).Text = ""  'FB振込銀行名カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbSitenCd).Text = ""  'FB支店コード
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbSitenNm).Text = ""  'FB支店名
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbSitenKn).Text = ""  'FB支店名カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbKozaNo).Text = ""  'FB口座番号
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbKozaKn).Text = ""  'FB口座フリガナ文字（半角）
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbTesuryo).Value = 0  'FB手数料（消費税込）
                            End If
                        Case enmCol.FbTesuryoFlNm
                            ' The FB fee lock is recomputed first. When the fee type is Syuugaku,
                            ' the stored fee amount is zeroed.
                            If (SetSpdCellLock_ByLine_FBTesu(m_curRow, m_curRow, wrkMsg) < 0) Then
                                Exit Sub
                            End If
                            If CInt(.Cells(m_curRow, enmCol.FbTesuryoFl).Value) = genmFbTesuryoFl.Syuugaku Then
                                spdMaster.ActiveSheet.Cells(m_curRow, enmCol.FbTesuryo).Value = 0
                            End If

                    End Select

                    'カーソル位置が最終行の場合,新規行を追加する
                    If m_curRow = .RowCount - 1 Then
                        ' A change in the last row appends a new row, so the user can keep typing
                        ' below it.
                        Call SpdAddRow()
                    End If

                    '仕入先名称１、仕入先名称２、略称が変わったら現在レコード名を出す
                    If m_curCol = enmCol.Cd Or m_curCol = enmCol.Nm1 Or m_curCol = enmCol.Nm2 Then
                        ' The current-record name display is refreshed only when the code or one
                        ' of the two name columns changed.
                        SetCurrentName(m_curRow)
                    End If

                    '変更後モードへ
                    Call SubChangeMode(MyMode.ItiranChanged)

                End If
            End With

        Catch ex As Exception
            ' The same pattern as HideEditor applies: frame 0 names this method, and Finally shows
            ' the message without rethrowing.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wrkMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod().Name

        Finally
            If wrkMsg <> "" Then
                MessageBox.Show(wrkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "SetLineBackColor"
    ''' <summary>
    ''' Sets the editability and colour of one row. A row with DelBtn checked is frozen from Cd to
    ''' the last column and painted with the deleted-row colour. Any other row has its normal
    ''' per-column locks recomputed.
    ''' </summary>
    Private Sub SetLineBackColor(PI_Row As Integer)

        Dim wrkMsg As String = ""
        Dim keyPoint As New List(Of Point)

        Try
            With spdMaster.ActiveSheet
                If CBool(.Cells(PI_Row, enmCol.DelBtn).Value) Then
                    ' Only columns from Cd onward become UnEditable_Skip, so columns left of Cd
                    ' keep their current state.
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, enmCol.Cd, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    '行色を変更する
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow

                Else
                    ' A negative result means SetSpdCellLock failed and filled wrkMsg, and Finally
                    ' shows that message.
                    If (SetSpdCellLock(PI_Row, PI_Row, wrkMsg) < 0) Then
                        Exit Sub
                    End If
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wrkMsg = ex.Message & vbCrLf & vbCrLf &
                     sf.GetMethod().ReflectedType.ToString & vbCrLf &
                     sf.GetMethod().Name
        Finally
            ' The message is shown once, after all processing, whether it came from the catch
            ' block or from SetSpdCellLock.
            If wrkMsg <> "" Then
                MessageBox.Show(wrkMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class

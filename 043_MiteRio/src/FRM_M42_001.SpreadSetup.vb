' Sets up the supplier master grid spdMaster and decides which of its cells can be edited, row by
' row. SetSpdDefine comes first: it fixes selection and key behaviour, registers named cell
' styles, sizes the sheet to 91 columns with no rows, gives each enmCol column a label, width and
' visibility, and then copies several column indexes into m_ fields. SetSpdCellLock is later given
' a row range. It applies states based on permissions and then calls three helpers in a fixed
' order, each of which can overwrite cell states an earlier step set, so the last writer decides a
' cell's final state. Every function returns 0 on success and -255 on failure: SetSpdDefine shows
' its own error dialog, while the lock functions return their text through PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "変数宣言"
    '--- 列番号of SPREAD

#End Region

    '/ ************************************************************************************************ /
    '/  Function    : SetSpdDefine                                                                       /
    '/                                                                                                   /
    '/  Description :  
    '/                                                                                                   /
    '/  Parameters  :                                                                                    /
    '/                                                                                                   /
    '/  Returns     : 0  --> 正常                                                                        /
    '/              :<0  --> エラー                                                                      /
    '/ ************************************************************************************************ /
    Private Function SetSpdDefine() As Integer

        ' Msg is handed to each style helper and filled by the Catch block; the Finally block
        ' shows it whenever it is non-empty, so a helper's message is still reported after an
        ' early Exit Function.
        Dim Msg As String = ""
        Const FUNCTION_NAME As String = "SetSpdDefine"

        Dim ItemData(,) As String
        Dim w_Cnt As Integer
        ' Pre-set failure code; only the statement at the end of the Try sets 0, so any Exit
        ' Function or exception leaves -255 for the caller.
        SetSpdDefine = -255

        Try
            '-- SPREADローカライズ 
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spdMaster)
            SpdComm.ChangeInputmap(spdMaster, New Keys() {})
            '--- 行ヘッダのセル範囲選択を無効化
            spdMaster.SelectionBlockOptions = SelectionBlockOptions.None

            ' The sheet uses row/column-number (R1C1) notation for cell references instead of the
            ' lettered A1 style.
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            '
            With spdMaster.ActiveSheet.Models
                '
                '--- 選択範囲
                With .Selection
                    '
                    '（セル範囲選択時動作）
                    '（Single --- 単一セル範囲のみ選択可能）
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    '
                    '（選択単位）
                    '（Cell --- 単一セル）
                    '（Row --- 行単位）
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                    '
                End With 'Selection
                '
            End With 'spdMaster.ActiveSheet.Models
            '
            ' ************************************************************
            '--- シートの動作set
            spdMaster.ActiveSheet.OperationMode = OperationMode.Normal

            '--- チェックボックス
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, Msg, False,
                            FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 _
                Then Exit Function

            '--- テキストスタイル（前詰め左寄せ）
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, Msg, 255, True,
                            FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                            FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 _
                Then Exit Function

            ' Styles are registered before any columns are laid out; a non-zero return from any of
            ' these helpers stops setup at once, so the later styles and the whole column layout
            ' are skipped.
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, Msg, 255, True,
                            FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                            FarPoint.Win.Spread.CellVerticalAlignment.Center, "") <> 0 _
                Then Exit Function

            '--- 日付スタイル
            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, Msg, DateTimeFormat.LongDate, True,
                            FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                            FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 _
                Then Exit Function

            '--- 数値項目スタイル
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, _
                            0, 0, 999999999, True, Msg, True, True, True, _
                            FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                            FarPoint.Win.Spread.CellVerticalAlignment.Center,
                            LeadingZero.UseRegional) <> 0 _
                Then Exit Function

            '--- spread初期領域set -----------------------------------------------
            With spdMaster.ActiveSheet

                '行数・列数set
                .ColumnCount = 91
                ' The sheet starts empty; the column layout below applies to rows added later.
                ' Every enmCol index used below must be less than the 91 columns set just above,
                ' or the Columns indexer throws and the Catch reports it.
                .RowCount = 0   '行数（0行）set

                ' Kept hidden; this column is later recorded in m_chgCol.
                .Columns(enmCol.HenkoFlg).Visible = False
                '明細部
                With .Columns(enmCol.Cd)
                    ' Only Label and Width are set per column; other cell behaviour comes from the
                    ' named styles and from SetSpdCellLock.
                    .Label = "ｺｰﾄﾞ"
                    .Width = 110
                End With

                '明細部
                With .Columns(enmCol.Nm1)
                    .Label = "名称１"
                    .Width = 290
                End With

                '明細部
                With .Columns(enmCol.Nm2)
                    .Label = "名称２"
                    .Width = 290
                End With
                '明細部
                With .Columns(enmCol.KeisyoNm)
                    .Label = "敬称"
                    .Width = 60
                End With
                '明細部
                With .Columns(enmCol.Rm)
                    .Label = "略名"
                    .Width = 150
                End With
                '明細部
                With .Columns(enmCol.PostNo)
                    .Label = "郵便番号"
                    .Width = 70
                End With
                '明細部
                With .Columns(enmCol.Adr1)
                    .Label = "住所１"
                    .Width = 290
                End With
                '明細部
                With .Columns(enmCol.Adr2)
                    .Label = "住所２"
                    .Width = 290
                End With
                '明細部
                With .Columns(enmCol.Telno)
                    .Label = "電話番号"
                    .Width = 130
                End With
                '明細部
                With .Columns(enmCol.Faxno)
                    .Label = "FAX"
                    .Width = 130
                End With
                '明細部
                With .Columns(enmCol.Mail)
                    .Label = "メール"
                    .Width = 200
                End With
                '明細部
                With .Columns(enmCol.Url)
                    .Label = "URL"
                    .Width = 200
                End With
                '明細部
                With .Columns(enmCol.Bikou)
                    .Label = "備考"
                    .Width = 290
                End With
                '明細部
                With .Columns(enmCol.Bikou2)
                    .Label = "備考2"
                    .Width = 290
                End With
                '明細部
                With .Columns(enmCol.Bikou3)
                    .Label = "備考3"
                    .Width = 290
                End With
                '明細部
                With .Columns(enmCol.Km)
                    .Label = "カナ"
                    .Width = 180
                End With
                '明細部
                With .Columns(enmCol.Gotantou)
                    .Label = "先方担当者"
                    .Width = 150
                End With

                ' One header cell covers SirskKbn1 and the four columns after it, so the single
                ' label serves all five narrow columns; the lines that follow give the other four
                ' only a width.
                .ColumnHeader.Cells(0, enmCol.SirskKbn1).ColumnSpan = 5
                '明細部
                With .Columns(enmCol.SirskKbn1)
                    ' A width of 25 suits one narrow column, since the label text is carried by
                    ' the five-column span.
                    .Label = "仕入先区分1～5"
                    .Width = 25
                End With

                '明細部
                .Columns(enmCol.SirskKbn2).Width = 25
                '明細部
                .Columns(enmCol.SirskKbn3).Width = 25
                '明細部
                .Columns(enmCol.SirskKbn4).Width = 25
                '明細部
                .Columns(enmCol.SirskKbn5).Width = 25
                '明細部
                .Columns(enmCol.JigyouCd).Visible = False

                '明細部
                With .Columns(enmCol.JigyouRm)
                    .Label = "事業所"
                    .Width = 100
                End With
                ' The code column's header spans two columns so the label also covers the name
                ' column beside it, which below gets only a width.
                .ColumnHeader.Cells(0, enmCol.SirskBnrCd).ColumnSpan = 2
                '明細部
                With .Columns(enmCol.SirskBnrCd)
                    .Label = "仕入先分類"
                    .Width = 60
                End With

                '明細部
                .Columns(enmCol.SirskBnrNm).Width = 100
                ' Same two-column header span as above, for the sales-staff code and its short
                ' name.
                .ColumnHeader.Cells(0, enmCol.EigTntCd).ColumnSpan = 2
                '明細部
                With .Columns(enmCol.EigTntCd)
                    .Label = "営業担当"
                    .Width = 60
                End With

                '明細部
                .Columns(enmCol.EigTntRm).Width = 100
                '明細部
                .Columns(enmCol.OyaFl).Visible = False

                '明細部
                With .Columns(enmCol.OyaFlNm)
                    .Label = "支払先として使用"
                    .Width = 100
                End With
                '明細部
                With .Columns(enmCol.SihskCd)
                    .Label = "支払先"
                    .Width = 125
                End With
                '明細部
                With .Columns(enmCol.SimeTypeNm)
                    .Label = "締切形式"
                    .Width = 300
                End With
                ' These columns stay in the row but are never shown; their values are still read,
                ' for example SimeType in SetSpdCellLock_SihskIzon.
                .Columns(enmCol.SimeType).Visible = False
                .Columns(enmCol.KaisyuCdTudo).Visible = False
                .Columns(enmCol.KaisyuNmTudo).Visible = False
                .Columns(enmCol.SimeYmd1).Visible = False
                .Columns(enmCol.KaisyuCd1).Visible = False
                .Columns(enmCol.KaisyuNm1).Visible = False
                .Columns(enmCol.GenkakeFl).Visible = False
                '明細部
                With .Columns(enmCol.GenkakeFlNm)
                    .Label = "現掛区分"
                    .Width = 100
                End With
                '明細部
                .Columns(enmCol.TesuuryoFl).Visible = False
                ' Bottom alignment keeps the two-line label below level with the single-line
                ' labels of neighbouring headers.
                .ColumnHeader.Cells(0, enmCol.TesuuryoFlNm).VerticalAlignment = CellVerticalAlignment.Bottom
                With .Columns(enmCol.TesuuryoFlNm)
                    ' vbCrLf breaks this header label into two lines.
                    .Label = "手数料" & vbCrLf & "負担区分"
                    .Width = 85
                End With

                '明細部
                With .Columns(enmCol.TegataSite)
                    .Label = "手形ｻｲﾄ"
                    .Width = 60
                End With
                '明細部
                .Columns(enmCol.SirskSyubetu).Visible = False
                '明細部
                With .Columns(enmCol.SirskSyubetuNm)
                    .Label = "仕入先種別"
                    .Width = 95
                End With
                '明細部
                .Columns(enmCol.KngHsuFl).Visible = False
                '明細部
                With .Columns(enmCol.KngHsuFlNm)
                    .Label = "金額端数区分"
                    .Width = 95
                End With
                '明細部
                .Columns(enmCol.TaxProcFl).Visible = False
                '明細部
                With .Columns(enmCol.TaxProcFlNm)
                    .Label = "税処理区分"
                    .Width = 110
                End With
                '明細部
                .Columns(enmCol.TaxHsuFl).Visible = False
                '明細部
                With .Columns(enmCol.TaxHsuFlNm)
                    .Label = "税端数区分"
                    .Width = 90
                End With
                ' The account code header spans the account name column that follows.
                .ColumnHeader.Cells(0, enmCol.KozaCd).ColumnSpan = 2
                '明細部
                With .Columns(enmCol.KozaCd)
                    .Label = "取引口座"
                    .Width = 80
                End With
                '明細部
                .Columns(enmCol.KozaNm).Width = 220

                '明細部
                With .Columns(enmCol.YayoiHjo)
                    .Label = "弥生補助"
                    .Width = 200
                End With
                ' The column keeps its label and width whatever the flag is;
                ' MDL_M42_Main.m_canUseYayoi only decides whether it is shown.
                .Columns(enmCol.YayoiHjo).Visible = MDL_M42_Main.m_canUseYayoi

                '明細部
                With .Columns(enmCol.BugyoTorisk)
                    .Label = "奉行取引先"
                    .Width = 130
                End With
                ' Visibility follows MDL_M42_Main.m_canUseBugyo_i, in the same way as the column
                ' above.
                .Columns(enmCol.BugyoTorisk).Visible = MDL_M42_Main.m_canUseBugyo_i
                '明細部
                With .Columns(enmCol.DaijinHjo)
                    .Label = "大蔵大臣補助"
                    .Width = 100
                End With
                ' Visibility follows MDL_M42_Main.m_canUseDaijin; the lock helpers still set
                ' states on these columns when they are hidden.
                .Columns(enmCol.DaijinHjo).Visible = MDL_M42_Main.m_canUseDaijin
                ' The offset-customer code header spans the short-name column that follows.
                .ColumnHeader.Cells(0, enmCol.SousaiTokskCd).ColumnSpan = 2
                '明細部
                With .Columns(enmCol.SousaiTokskCd)
                    .Label = "相殺得意先"
                    .Width = 110
                End With
                '明細部
                .Columns(enmCol.SousaiTokskRm).Width = 140

                '明細部
                .Columns(enmCol.TkaSyurui).Visible = False

                '明細部
                With .Columns(enmCol.TkaSyuruiNm)
                    .Label = "単価種類"
                    .Width = 120
                End With
                '明細部
                With .Columns(enmCol.TkaKakeRate)
                    .Label = "単価掛率"
                    .Width = 70
                End With

                '明細部
                .Columns(enmCol.ChuPrnFl).Visible = False
                '明細部
                With .Columns(enmCol.ChuPrnFlNm)
                    .Label = "注文書種類"
                    .Width = 85
                End With
                '明細部
                .Columns(enmCol.SiyoKbn).Visible = False
                '明細部
                With .Columns(enmCol.SiyoKbnNm)
                    .Label = "使用区分"
                    .Width = 100
                End With

                ' The FB columns exist in both branches; the option only decides whether they get
                ' labels and widths or are all hidden. SetSpdCellLock_SihskIzon and the fee
                ' helpers set states on them either way.
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    '明細部
                    .Columns(enmCol.FbFl).Visible = False

                    ' Flag columns such as FbFl stay hidden, and their companion columns ending in
                    ' Nm carry the visible label.
                    With .Columns(enmCol.FbFlNm)
                        .Label = "FB作成区分"
                        .Width = 100
                    End With

                    '明細部
                    With .Columns(enmCol.FbBankCd)
                        .Label = "FB取引銀行番号"
                        .Width = 80
                    End With
                    '明細部
                    With .Columns(enmCol.FbBankNm)
                        .Label = "FB銀行名"
                        .Width = 220
                    End With
                    '明細部
                    With .Columns(enmCol.FbBankKn)
                        .Label = "FB銀行カナ"
                        .Width = 120
                    End With
                    '明細部
                    With .Columns(enmCol.FbSitenCd)
                        .Label = "FB銀行支店番号"
                        .Width = 80
                    End With
                    '明細部
                    With .Columns(enmCol.FbSitenNm)
                        .Label = "FB銀行支店名"
                        .Width = 220
                    End With
                    '明細部
                    With .Columns(enmCol.FbSitenKn)
                        .Label = "FB銀行支店カナ"
                        .Width = 120
                    End With
                    '明細部
                    With .Columns(enmCol.FbKozaNo)
                        .Label = "FB口座番号"
                        .Width = 100
                    End With
                    '明細部
                    .Columns(enmCol.FbKozaSyu).Visible = False

                    '明細部
                    With .Columns(enmCol.FbKozaSyuNm)
                        .Label = "FB口座種別"
                        .Width = 100
                    End With
                    '明細部
                    With .Columns(enmCol.FbKozaKn)
                        .Label = "FB口座名義カナ"
                        .Width = 120
                    End With
                    '明細部
                    .Columns(enmCol.FbTakoFl).Visible = False
                    '明細部
                    With .Columns(enmCol.FbTakoFlNm)
                        .Label = "自社口座との関係"
                        .Width = 120
                    End With
                    '明細部
                    .Columns(enmCol.FbTesuryoFl).Visible = False

                    '明細部
                    With .Columns(enmCol.FbTesuryoFlNm)
                        .Label = "FB手数料計算区分"
                        .Width = 120
                    End With
                    '明細部
                    With .Columns(enmCol.FbTesuryo)
                        .Label = "FB手数料"
                        .Width = 100
                    End With
                    '明細部
                    .Columns(enmCol.FbFuriHouFl).Visible = False
                    '明細部
                    With .Columns(enmCol.FbFuriHouFlNm)
                        .Label = "FB振込方法"
                        .Width = 100
                    End With
                Else
                    '明細部
                    .Columns(enmCol.FbFl).Visible = False

                    .Columns(enmCol.FbFlNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbFlNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbBankCd).Visible = False
                    '明細部
                    .Columns(enmCol.FbBankNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbBankKn).Visible = False
                    '明細部
                    .Columns(enmCol.FbSitenCd).Visible = False
                    '明細部
                    .Columns(enmCol.FbSitenNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbSitenKn).Visible = False
                    '明細部
                    .Columns(enmCol.FbKozaNo).Visible = False
                    '明細部
                    .Columns(enmCol.FbKozaSyu).Visible = False
                    '明細部
                    .Columns(enmCol.FbKozaSyuNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbKozaKn).Visible = False
                    '明細部
                    .Columns(enmCol.FbTakoFl).Visible = False
                    '明細部
                    .Columns(enmCol.FbTakoFlNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbTesuryoFl).Visible = False
                    '明細部
                    .Columns(enmCol.FbTesuryoFlNm).Visible = False
                    '明細部
                    .Columns(enmCol.FbTesuryo).Visible = False

                    '明細部
                    .Columns(enmCol.FbFuriHouFl).Visible = False
                    '明細部
                    .Columns(enmCol.FbFuriHouFlNm).Visible = False
                End If

                '明細部
                With .Columns(enmCol.ShaSimYmd)
                    ' SetSpdCellLock locks the columns from ShaSimYmd through Cnter as one range,
                    ' so these trailing columns must stay together in that enum order.
                    .Label = "最終支払締切日"
                    .Width = 200
                End With
                '明細部
                With .Columns(enmCol.TrkYmd)
                    .Label = "登録日時"
                    .Width = 140
                End With
                '明細部
                With .Columns(enmCol.MntYmd)
                    .Label = "更新日時"
                    .Width = 140
                End With
                '明細部
                With .Columns(enmCol.Inpman)
                    .Label = "入力担当者"
                    .Width = 95
                End With
                '明細部
                With .Columns(enmCol.Cnter)
                    .Label = "更新回数"
                    .Width = 70
                End With

            End With

            '内部列番号採番
            m_chgCol = enmCol.HenkoFlg
            ' The m_ column fields are assigned only after the whole layout succeeds; after an
            ' early exit they keep whatever values they held before.
            m_delCol = enmCol.DelBtn
            m_cdCol = enmCol.Cd
            m_nmCol = enmCol.Nm1
            m_rmCol = enmCol.Rm
            m_trkCol = enmCol.TrkYmd

            ' Reached only when every style and column step has finished.
            SetSpdDefine = 0
        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside this method is SetSpdDefine itself, so the
            ' message names this class and method after the exception text.
            Dim objStkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod().ReflectedType.ToString() _
                    & vbCrLf & objStkFrm.GetMethod().Name
        Finally
            ' Finally runs on success, on Exit Function and after an exception alike; the dialog
            ' appears only when some step left text in Msg.
            If Msg <> "" Then
                MessageBox.Show(Msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sets edit states for rows PI_FirstRow to PI_LastRow. Whether the rows are new is judged only
    ''' from the first row's TrkYmd text (empty means not yet registered), and that one decision
    ''' applies to the whole range. Returns 0, or -255 with text in PO_ErrMsg; this method shows no
    ''' dialog.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim l_Edit_Pt As New List(Of Point)
        Dim l_UnEdit_Pt As New List(Of Point)
        Dim wkCol_Start As Integer
        Dim wkCol_End As Integer

        ' Stays -255 if an exception occurs or a helper call below fails.
        SetSpdCellLock = -255
        Try
            ' Cleared first, so a caller that gets 0 back sees empty text.
            PO_ErrMsg = ""
            With spdMaster
                '明細エリア
                If (m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") Then                        '--- 追加可能
                    '宗　如何にかかわらず登録時は削除チェック可能とする。
                    '2007.11.08
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.Editable_Skip)
                    ' Locked is also set directly on the delete checkbox range, next to the
                    ' SpdComm state. Example: m_kengenDel False on a row with empty TrkYmd still
                    ' unlocks the checkbox.
                    spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = False
                Else
                    ' Saved row and no delete permission: the checkbox is locked and skipped.
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn, SpdComm.genmCellState.UnEditable_Skip)
                    spdMaster.ActiveSheet.Cells(PI_FirstRow, enmCol.DelBtn, PI_LastRow, enmCol.DelBtn).Locked = True
                End If

                ' Editing opens only for add permission on a new row or edit permission on a saved
                ' one. Example: add permission only, on a saved row, falls to the Else branch and
                ' everything from Cd onward is locked.
                If (MDL_M42_Main.m_kengenAdd And .ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text = "") _
                    Or (MDL_M42_Main.m_kengenEdt And .ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "") Then
                    ' 全項目のロックを解いていた
                    ' コード項目以外はロックを解除する様に変更
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, .ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    ' After the blanket unlock above, saved rows get their code cell locked again,
                    ' so only a new row accepts a code.
                    If .ActiveSheet.Cells(PI_FirstRow, enmCol.TrkYmd).Text <> "" Then
                        '編集時は不可
                        SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, enmCol.Cd, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                    ' These name columns appear to hold text shown for a code entered next to
                    ' them; each is locked and skipped. wkCol_Start is only a scratch index.
                    wkCol_Start = enmCol.EigTntRm
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, wkCol_Start, PI_LastRow, wkCol_Start, SpdComm.genmCellState.UnEditable_Skip)

                    wkCol_Start = enmCol.SirskBnrNm
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, wkCol_Start, PI_LastRow, wkCol_Start, SpdComm.genmCellState.UnEditable_Skip)

                    wkCol_Start = enmCol.KozaNm
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, wkCol_Start, PI_LastRow, wkCol_Start, SpdComm.genmCellState.UnEditable_Skip)

                    wkCol_Start = enmCol.SousaiTokskRm
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, wkCol_Start, PI_LastRow, wkCol_Start, SpdComm.genmCellState.UnEditable_Skip)

                    ' A single range call covering ShaSimYmd through Cnter; it relies on those
                    ' columns being contiguous in that order.
                    wkCol_Start = enmCol.ShaSimYmd
                    wkCol_End = enmCol.Cnter
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, wkCol_Start, PI_LastRow, wkCol_End, SpdComm.genmCellState.UnEditable_Skip)

                    ' The three helpers run in this order on purpose: the supplier/payee split
                    ' first, then the two fee rules, which overwrite FB fee cells that
                    ' SetSpdCellLock_SihskIzon has already set. Any failure returns -255 with the
                    ' helper's PO_ErrMsg.
                    If SetSpdCellLock_SihskIzon(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    ' Affects only rows whose OyaFl equals genmOyaFl.Oya.
                    If SetSpdCellLock_ByLine_Tesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                    ' Runs last, so it decides the final state of the FbTesuryo cell on Oya rows.
                    If SetSpdCellLock_ByLine_FBTesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then
                        Exit Function
                    End If

                Else
                    ' Without the needed permission, every column after the delete check is
                    ' locked.
                    SpdComm.SetCellState(.ActiveSheet, PI_FirstRow, enmCol.Cd, PI_LastRow, .ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End If

            End With
            ' Reached only when every branch and helper has succeeded.
            SetSpdCellLock = 0
        Catch ex As Exception
            ' Frame 0 names this method in the returned text; the caller decides how to show
            ' PO_ErrMsg.
            Dim objStkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod().ReflectedType.ToString() _
                   & vbCrLf & objStkFrm.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' For each row, OyaFl picks one of two opposite layouts: with genmOyaFl.Ko, SihskCd is
    ''' editable and the closing type, supplier type, offset customer, accounting-link and all FB
    ''' columns are locked; with any other value, those columns are editable and SihskCd is locked.
    ''' Cells are first collected as Points and then applied in two passes.
    ''' </summary>
    Private Function SetSpdCellLock_SihskIzon(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        SetSpdCellLock_SihskIzon = -255
        Dim l_Edit_Pt As New List(Of Point)
        Dim l_UnEdit_Pt As New List(Of Point)
        Dim wkRow As Integer
        Try
            PO_ErrMsg = ""

            With Me.spdMaster
                ' An inclusive loop; if PI_LastRow is less than PI_FirstRow nothing is collected
                ' and the method still returns 0.
                For wkRow = PI_FirstRow To PI_LastRow
                    ' CInt turns an empty cell value (Nothing) into 0; non-numeric text throws,
                    ' and the Catch returns it as PO_ErrMsg.
                    If CInt(Me.spdMaster.ActiveSheet.Cells(wkRow, enmCol.OyaFl).Value) = genmOyaFl.Ko Then
                        ' Each Point holds X = column and Y = row, the reverse of the
                        ' row-then-column order SetCellState takes.
                        l_Edit_Pt.Add(New Point(enmCol.SihskCd, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.SimeType, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.SimeTypeNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.SirskSyubetu, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.SirskSyubetuNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.SousaiTokskCd, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.YayoiHjo, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.BugyoTorisk, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.DaijinHjo, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbFl, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbFlNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbBankCd, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbBankNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbBankKn, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbSitenCd, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbSitenNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbSitenKn, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbKozaNo, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbKozaSyu, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbKozaSyuNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbKozaKn, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbTakoFl, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbTakoFlNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryoFl, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryoFlNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbFuriHouFl, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.FbFuriHouFlNm, wkRow))
                    Else
                        l_Edit_Pt.Add(New Point(enmCol.SimeType, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.SimeTypeNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.SirskSyubetu, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.SirskSyubetuNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.SousaiTokskCd, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.YayoiHjo, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.BugyoTorisk, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.DaijinHjo, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbFl, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbFlNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbBankCd, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbBankNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbBankKn, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbSitenCd, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbSitenNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbSitenKn, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbKozaNo, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbKozaSyu, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbKozaSyuNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbKozaKn, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbTakoFl, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbTakoFlNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbTesuryoFl, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbTesuryoFlNm, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbFuriHouFl, wkRow))
                        l_Edit_Pt.Add(New Point(enmCol.FbFuriHouFlNm, wkRow))
                        l_UnEdit_Pt.Add(New Point(enmCol.SihskCd, wkRow))
                    End If
                Next


                ' wkRow is reused here as a list index. Within one row a cell lands in only one
                ' list, so the order of the two passes does not matter.
                For wkRow = 0 To l_UnEdit_Pt.Count - 1
                    ' Y is passed as the row and X as the column, matching how the Points were
                    ' built.
                    SpdComm.SetCellState(.ActiveSheet, l_UnEdit_Pt(wkRow).Y, l_UnEdit_Pt(wkRow).X, SpdComm.genmCellState.UnEditable_Skip)
                Next wkRow

                For wkRow = 0 To l_Edit_Pt.Count - 1
                    SpdComm.SetCellState(.ActiveSheet, l_Edit_Pt(wkRow).Y, l_Edit_Pt(wkRow).X, SpdComm.genmCellState.Editable_NoSkip)
                Next wkRow
            End With 'Me.spdMaster
            ' Success even when no rows were processed.
            SetSpdCellLock_SihskIzon = 0
        Catch ex As Exception
            Dim objStkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod().ReflectedType.ToString() _
                   & vbCrLf & objStkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Touches only rows whose OyaFl equals genmOyaFl.Oya; other rows keep the states
    ''' SetSpdCellLock_SihskIzon gave them. For Oya rows it decides the three FB fee cells from
    ''' TesuuryoFl, and then from FbTesuryoFl.
    ''' </summary>
    Private Function SetSpdCellLock_ByLine_Tesu(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        SetSpdCellLock_ByLine_Tesu = -255
        Dim l_Edit_Pt As New List(Of Point)
        Dim l_UnEdit_Pt As New List(Of Point)
        Dim wkRow As Integer
        Try
            PO_ErrMsg = ""

            With Me.spdMaster
                For wkRow = PI_FirstRow To PI_LastRow
                    If CInt(Me.spdMaster.ActiveSheet.Cells(wkRow, enmCol.OyaFl).Value) = genmOyaFl.Oya Then
                        ' With TesuuryoFl equal to Touhou, all three fee cells go into l_Edit_Pt
                        ' whatever FbTesuryoFl holds.
                        If CInt(Me.spdMaster.ActiveSheet.Cells(wkRow, enmCol.TesuuryoFl).Value) = genmTesuuryoFl.Touhou Then
                            l_Edit_Pt.Add(New Point(enmCol.FbTesuryoFl, wkRow))
                            l_Edit_Pt.Add(New Point(enmCol.FbTesuryoFlNm, wkRow))
                            l_Edit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                        Else
                            ' Otherwise FbTesuryoFl chooses: Syuugaku puts the flag and its name
                            ' in l_UnEdit_Pt and the fee amount in l_Edit_Pt; any other value puts
                            ' all three in l_UnEdit_Pt.
                            If CInt(Me.spdMaster.ActiveSheet.Cells(wkRow, enmCol.FbTesuryoFl).Value) = genmFbTesuryoFl.Syuugaku Then
                                l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryoFl, wkRow))
                                l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryoFlNm, wkRow))
                                l_Edit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                            Else
                                l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryoFl, wkRow))
                                l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryoFlNm, wkRow))
                                l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                            End If
                        End If
                    End If
                Next


                ' Cells in l_Edit_Pt get UnEditable_Skip and cells in l_UnEdit_Pt get
                ' Editable_NoSkip. Example: TesuuryoFl = Touhou ends with all three fee cells
                ' locked; another TesuuryoFl with FbTesuryoFl = Syuugaku leaves the flag and name
                ' editable and the fee locked.
                For wkRow = 0 To l_Edit_Pt.Count - 1
                    SpdComm.SetCellState(.ActiveSheet, l_Edit_Pt(wkRow).Y, l_Edit_Pt(wkRow).X, SpdComm.genmCellState.UnEditable_Skip)
                Next wkRow

                For wkRow = 0 To l_UnEdit_Pt.Count - 1
                    SpdComm.SetCellState(.ActiveSheet, l_UnEdit_Pt(wkRow).Y, l_UnEdit_Pt(wkRow).X, SpdComm.genmCellState.Editable_NoSkip)
                Next wkRow
            End With 'Me.spdMaster
            ' Success, including the case where no row is an Oya row.
            SetSpdCellLock_ByLine_Tesu = 0
        Catch ex As Exception
            Dim objStkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Same error text format as the other helpers: exception message, then class and
            ' method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod().ReflectedType.ToString() _
                   & vbCrLf & objStkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Runs after SetSpdCellLock_ByLine_Tesu and sets only the FbTesuryo cell on Oya rows, so on
    ''' those rows that cell's final state depends only on FbTesuryoFl. Example: TesuuryoFl = Touhou
    ''' with FbTesuryoFl other than Syuugaku is locked by the previous helper and then made editable
    ''' here.
    ''' </summary>
    Private Function SetSpdCellLock_ByLine_FBTesu(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        SetSpdCellLock_ByLine_FBTesu = -255
        Dim l_Edit_Pt As New List(Of Point)
        Dim l_UnEdit_Pt As New List(Of Point)
        Dim wkRow As Integer
        Try
            PO_ErrMsg = ""

            With Me.spdMaster
                For wkRow = PI_FirstRow To PI_LastRow
                    If CInt(Me.spdMaster.ActiveSheet.Cells(wkRow, enmCol.OyaFl).Value) = genmOyaFl.Oya Then
                        ' Syuugaku puts the fee cell in l_Edit_Pt; any other value, including an
                        ' empty cell read as 0, puts it in l_UnEdit_Pt.
                        If CInt(Me.spdMaster.ActiveSheet.Cells(wkRow, enmCol.FbTesuryoFl).Value) = genmFbTesuryoFl.Syuugaku Then
                            l_Edit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                        Else
                            l_UnEdit_Pt.Add(New Point(enmCol.FbTesuryo, wkRow))
                        End If
                    End If
                Next


                ' As in the previous helper, l_Edit_Pt cells receive UnEditable_Skip, so with
                ' Syuugaku the fee amount ends locked and skipped.
                For wkRow = 0 To l_Edit_Pt.Count - 1
                    SpdComm.SetCellState(.ActiveSheet, l_Edit_Pt(wkRow).Y, l_Edit_Pt(wkRow).X, SpdComm.genmCellState.UnEditable_Skip)
                Next wkRow

                ' All other Oya rows end with an editable fee amount cell that is not skipped.
                For wkRow = 0 To l_UnEdit_Pt.Count - 1
                    SpdComm.SetCellState(.ActiveSheet, l_UnEdit_Pt(wkRow).Y, l_UnEdit_Pt(wkRow).X, SpdComm.genmCellState.Editable_NoSkip)
                Next wkRow
            End With 'Me.spdMaster
            ' Success; rows that are not Oya rows are left as earlier steps set them.
            SetSpdCellLock_ByLine_FBTesu = 0
        Catch ex As Exception
            ' A failure here makes SetSpdCellLock return -255 as well, even though the earlier
            ' steps' states have already been applied.
            Dim objStkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStkFrm.GetMethod().ReflectedType.ToString() _
                   & vbCrLf & objStkFrm.GetMethod().Name
        End Try

    End Function

End Class

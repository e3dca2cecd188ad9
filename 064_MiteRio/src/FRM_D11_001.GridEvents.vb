' Event handlers for a multi-row detail grid (spd1 / spd1_Main) and the single floating editor
' that sits over its active cell. Each grid record spans m_SpdInfo.DanSuu sheet rows, and each
' field is found by its Dan offset within the record and its Retu column. A hidden cell in every
' record holds an index into m_SpdHideFldLst, which carries per-row data the sheet does not show.
' Key handlers in the editors either fill a value from a lookup, the previous record or a sign
' rule, then commit it through CellUpdateFromEditor, or they pass the key on to FncItiranKeyDown.
' Grid cell events show, hide and reposition the editor, and context-menu handlers insert or swap
' whole records and then re-show the editor.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Diagnostics.Eventing.Reader

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '----------------------------------------------------------------
    '　定　数
    '----------------------------------------------------------------

    '----------------------------------------------------------------
    '　変　数
    '----------------------------------------------------------------
    ' SPDの１行に表示するデータ単位 -----------

    ' 編集用コントロール表示制御用 -----------

    ''デフォルト伝区マスター -----------


    ' 倉庫マスターのレコードバッファ -----------

    '----------------------------------------------------------------
    '　コントロール
    '----------------------------------------------------------------

    '----------------------------------------------------------------
    '　イベント
    '----------------------------------------------------------------

#Region "編集コントロール系イベント"

    ''' <summary>
    ''' 名称のコントロールでF3,F4キー操作した時
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        ' Handles keys in the name editor. The current record's first row is found by rounding
        ' m_curRow down to a multiple of DanSuu; for example, DanSuu = 2 and m_curRow = 7 gives 7
        ' - 1 = 6. The hidden index read from that record selects the m_SpdHideFldLst entry used
        ' by every branch below.
        Dim WK_ERR_MSG As String = "", WK_SOUKO_CD As String = "", WK_CELL_ROW As Integer, WK_SPD_HIDE_FLD_IDX As Integer
        Dim canEdit As Boolean = False, HIN_CD As String = ""
        Dim TEKI_NM As String = "", HIN_NM As String = ""
        Try
            WK_CELL_ROW = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            WK_SPD_HIDE_FLD_IDX = GetCellValue_Integer(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(FLD_HIDE_IDX).Dan, m_SpdInfo.Fld(FLD_HIDE_IDX).Retu)
            ' The editor's Tag holds the field index it is editing, so editability is checked on
            ' that field's own cell within the current record.
            canEdit = GetCellState_Editable(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(CType(txtEditorStr_Nm.Tag, Integer)).Dan, m_SpdInfo.Fld(CType(txtEditorStr_Nm.Tag, Integer)).Retu)
            Select Case e.KeyCode
                Case Keys.F3        '照会
                    Select Case CType(txtEditorStr_Nm.Tag, Integer)
                        Case FLD_SOUKO_NM '倉庫
                            ' F3 is marked handled before the stock check, so even when the item
                            ' needs no stock the key is not forwarded to FncItiranKeyDown.
                            e.Handled = True
                            HIN_CD = GetCellValue_String(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(FLD_HIN_CD).Dan, m_SpdInfo.Fld(FLD_HIN_CD).Retu)
                            If m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).Hin_ZAIKO_YOUHI = genmNoYes.No Then Return
                            '在庫引きあてリスト表示
                            WK_SOUKO_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).SOUKO_CD
                            ' Items flagged Hin_TANPIN_FL open a list keyed by item code and slip
                            ' date only; other items also pass the row's warehouse code.
                            If m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).Hin_TANPIN_FL = True Then
                                KickKizaiLst(HIN_CD, txtDenYmd.Text)
                            Else
                                KickHinYoteiLst(HIN_CD, WK_SOUKO_CD, txtDenYmd.Text)
                            End If
                    End Select
                Case Keys.Space, Keys.F4  '検索・修正・参照
                    Select Case CType(txtEditorStr_Nm.Tag, Integer)
                        Case FLD_TEKI_NM '    "摘要"
                            Dim denkuCd As String = ""
                            denkuCd = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).DENKU_CD
                            ' The lookup is offered only for F4, and only when the row's DENKU_CD
                            ' is "590". Space, or any other code, leaves e.Handled False, so the
                            ' key reaches FncItiranKeyDown.
                            If e.KeyCode = Keys.F4 AndAlso denkuCd = "590" Then
                                e.Handled = True
                                'FK02画面呼び出し
                                Dim Ret As Integer = FK02_Search_Tekiyou("", True)
                                '照会
                                If Ret = RET_NML Then
                                    '値をセットする
                                    With txtEditorStr_Nm
                                        ' The picked text goes into the editor and is committed
                                        ' through CellUpdateFromEditor. Modified is set just
                                        ' before that call and cleared just after it.
                                        .Text = gusrFK02_Tekiyou.TEKI_NM
                                        .Modified = True
                                    End With
                                    '値を構造体に反映

                                    '編集エリアより値を取得後次フィールド表示
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                End If

                            End If

                        Case FLD_SOUKO_NM '倉庫
                            ' A read-only warehouse cell leaves the key unhandled. The current
                            ' warehouse code is passed in as the lookup's starting value.
                            If canEdit = True Then
                                e.Handled = True
                                WK_SOUKO_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).SOUKO_CD
                                'FK02画面呼び出し
                                Dim Ret As Integer = FK02_Search_Souko(WK_SOUKO_CD, True, FK02Siyokbn.SiyoOn, True)
                                '照会
                                If Ret = RET_NML Then
                                    '値をセットする
                                    m_MeisaiInput_Souko = gusrFK02_Souko
                                    ' The whole lookup record is kept in m_MeisaiInput_Souko,
                                    ' while only its SOUKO_RM text is shown in the editor.
                                    With txtEditorStr_Nm
                                        .Text = m_MeisaiInput_Souko.SOUKO_RM
                                        .Modified = True
                                    End With
                                    '値を構造体に反映

                                    '編集エリアより値を取得後次フィールド表示
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False

                                End If
                            End If
                    End Select

                Case Keys.Delete, Keys.Back
                    Select Case CType(txtEditorStr_Nm.Tag, Integer)
                        Case FLD_SOUKO_NM '倉庫
                            ' Delete or Back clears the warehouse only when the cell is editable
                            ' and the editor is not already empty. Clearing also resets
                            ' m_MeisaiInput_Souko, so the stored record and the empty text stay in
                            ' step.
                            If canEdit = True AndAlso txtEditorStr_Nm.Text <> "" Then
                                e.Handled = True
                                m_MeisaiInput_Souko.Initialize()
                                With txtEditorStr_Nm
                                    .Text = ""
                                    .Modified = True
                                End With
                                '値を構造体に反映

                                '編集エリアより値を取得後次フィールド表示
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                            End If
                    End Select
                Case Keys.F
                    ' Ctrl+F, with neither Alt nor Shift held, copies the same field from the
                    ' record just above into this one.
                    If e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' There is no record above the first one. For example, with DanSuu = 2 and
                        ' WK_CELL_ROW = 0, 0 < 2 jumps to EXT_KEY with the key still unhandled, so
                        ' it is forwarded.
                        If WK_CELL_ROW < m_SpdInfo.DanSuu Then GoTo EXT_KEY '

                        Dim cellHIN_SYU_BNR As FKDef.genmHinSyuBnr = GetCellValue_Integer(spd1_Main, WK_CELL_ROW - m_SpdInfo.DanSuu + m_SpdInfo.Fld(FLD_HIDE_IDX).Dan, m_SpdInfo.Fld(FLD_HIDE_IDX).Retu)
                        Dim WK_RET_FOR_CELL_TEXT As String = ""
                        Select Case CType(txtEditorStr_Nm.Tag, Integer)
                            Case FLD_TEKI_NM

                                e.Handled = True
                                ' The source cell is in the previous record: subtract DanSuu from
                                ' the record start, then add the field's Dan offset.
                                WK_RET_FOR_CELL_TEXT = GetCellValue_String(spd1_Main, WK_CELL_ROW - m_SpdInfo.DanSuu + m_SpdInfo.Fld(FLD_TEKI_NM).Dan, m_SpdInfo.Fld(FLD_TEKI_NM).Retu)
                                TEKI_NM = WK_RET_FOR_CELL_TEXT
                                '=========================================
                                '2020/11/30 摘要欄の追加の為、仮対応
                                With txtEditorStr_Nm
                                    .Text = TEKI_NM
                                    .Modified = True
                                End With
                                '値を構造体に反映
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                                Exit Select '=========================================


                            ' The same copy rule as the FLD_TEKI_NM case, applied to the
                            ' FLD_GRD_NM field.
                            Case FLD_GRD_NM
                                e.Handled = True
                                WK_RET_FOR_CELL_TEXT = GetCellValue_String(spd1_Main, WK_CELL_ROW - m_SpdInfo.DanSuu + m_SpdInfo.Fld(FLD_GRD_NM).Dan, m_SpdInfo.Fld(FLD_GRD_NM).Retu)
                                HIN_NM = WK_RET_FOR_CELL_TEXT

                                With txtEditorStr_Nm
                                    .Text = HIN_NM
                                    .Modified = True
                                End With
                                '値を構造体に反映
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                        End Select

                    End If

            End Select

EXT_KEY:
            ' Every key this handler did not consume, including the Ctrl+F jump on the first
            ' record, goes to the shared key handler FncItiranKeyDown.
            If e.Handled = False Then   '処理されていない時
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' StackTrace frame 0 is this handler itself, so the message names the form type and
            ' this method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            ' The message box is shown only when the Catch block filled WK_ERR_MSG; a normal run
            ' shows nothing.
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' 数量、単価のコントロールでF3,F4キー操作した時
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        ' Handles keys in the numeric editor. It adjusts the value sign, or fills a unit price
        ' from a lookup, using the same record-start and hidden-index rule as the name editor.
        Dim WK_ERR_MSG As String = "", WK_RTN As Integer, WK_CELL_ROW As Integer, WK_SPD_HIDE_FLD_IDX As Integer
        Dim DENKU_CD As String = ""
        Dim HIN_CD As String = "", HIN_SYU_CD As String = ""
        Dim list As New List(Of String)
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim WK_DENKU_IDX As Integer = 0, WK_UriTanka_After As Decimal = 0

        Try
            WK_CELL_ROW = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            WK_SPD_HIDE_FLD_IDX = GetCellValue_Integer(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(FLD_HIDE_IDX).Dan, m_SpdInfo.Fld(FLD_HIDE_IDX).Retu)

            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    '入力しようとしている値によって　マイナスサイン調整
                    '翌日データの単価修正中は有効としない
                    With txtEditorNum
                        ' The sign is reset only when the whole text is selected, meaning the
                        ' erase clears the entire value. A partial erase keeps the current sign.
                        If .SelectedText = .Text Then
                            Select Case CType(txtEditorNum.Tag, Integer)
                                ' FLD_SYUKKA_SUR and the tags 16 through 23 share this rule. Other
                                ' numeric fields keep their sign.
                                Case FLD_SYUKKA_SUR, 16 To 23
                                    If .ValueSign <> ValueSignControl.Plus Then .ValueSign = ValueSignControl.Plus
                            End Select
                        End If
                    End With
                ' Pressing + on the main keyboard or the keypad forces a positive sign for the
                ' same set of fields, whatever is selected.
                Case Keys.Add, Keys.Oemplus
                    '入力しようとしている値によって　マイナスサイン調整
                    '翌日データの単価修正中は有効としない
                    With txtEditorNum
                        Select Case CType(txtEditorNum.Tag, Integer)
                            Case FLD_SYUKKA_SUR, 16 To 23
                                If .ValueSign <> ValueSignControl.Plus Then .ValueSign = ValueSignControl.Plus
                        End Select
                    End With
                Case Keys.Space, Keys.F4
                    Select Case CType(txtEditorNum.Tag, Integer)
                        Case FLD_TANKA '単価
                            ' The lookup runs only while the editor's first side button is shown.
                            ' When the button is hidden, Space and F4 stay unhandled and are
                            ' forwarded.
                            If txtEditorNum.SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                e.Handled = True
                                With m_SpdInfo
                                    '売上単価検索
                                    DENKU_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).DENKU_CD
                                    ' The slip-type index is taken from the row's DENKU_CD. It is
                                    ' used later to read TANKA_FUGO from m_Denku.
                                    WK_DENKU_IDX = FK07.FK07_GetDenkuIdx(m_Denku, DENKU_CD)
                                    HIN_CD = GetCellValue_String(spd1_Main, WK_CELL_ROW + .Fld(FLD_HIN_CD).Dan, .Fld(FLD_HIN_CD).Retu)
                                    HIN_SYU_BNR = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).HIN_SYU_BNR

                                    Dim VoArg As New FK08.gtypFK08UriTnkArg : SetFK08UriTnkArg(VoArg)
                                    ' Product kinds at or above genmHinSyuBnr.Rental use the
                                    ' rental price dialog; lower kinds use the sales dialog. Both
                                    ' dialogs return the chosen price through WK_UriTanka_After.
                                    If HIN_SYU_BNR >= FKDef.genmHinSyuBnr.Rental Then
                                        WK_RTN = FK08.ShowUriTnkBox_Rental(Me, VoArg, HIN_CD, HIN_SYU_BNR, WK_UriTanka_After, False)
                                    Else
                                        '統合最終_H29:賃貸呼ばれない
                                        WK_RTN = FK08.ShowUriTnkBox_Hanbai(Me, VoArg, HIN_CD, HIN_SYU_BNR, WK_UriTanka_After)
                                    End If

                                    If WK_RTN = RET_NML Then
                                        ' The sign of the chosen price is discarded and replaced
                                        ' by the slip type's TANKA_FUGO. For example, a returned
                                        ' -1200 with TANKA_FUGO = -1 gives 1200 * -1 = -1200.
                                        WK_UriTanka_After = System.Math.Abs(WK_UriTanka_After) * m_Denku(WK_DENKU_IDX).TANKA_FUGO
                                        ' The price is written and committed only when the editor
                                        ' is empty or holds a different value, so picking the same
                                        ' price does not trigger another CellUpdateFromEditor.
                                        If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> WK_UriTanka_After Then
                                            With txtEditorNum
                                                .Value = WK_UriTanka_After
                                                .Modified = True
                                            End With

                                            '編集エリアより値を取得後次フィールド表示
                                            CellUpdateFromEditor(Nothing)
                                            txtEditorNum.Modified = False
                                        End If
                                    End If
                                End With

                            End If
                        Case FLD_TANKA_RENTAL  '賃貸
                            If txtEditorNum.SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                e.Handled = True
                                With m_SpdInfo
                                    DENKU_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).DENKU_CD
                                    WK_DENKU_IDX = FK07.FK07_GetDenkuIdx(m_Denku, DENKU_CD)
                                    HIN_CD = GetCellValue_String(spd1_Main, WK_CELL_ROW + .Fld(FLD_HIN_CD).Dan, .Fld(FLD_HIN_CD).Retu)
                                    Dim VoArg As New FK08.gtypFK08UriTnkArg : SetFK08UriTnkArg(VoArg)
                                    ' The rental-price field always opens the rental dialog with
                                    ' genmHinSyuBnr.SystemUse and True, not with the row's own
                                    ' product kind.
                                    WK_RTN = FK08.ShowUriTnkBox_Rental(Me, VoArg, HIN_CD, FKDef.genmHinSyuBnr.SystemUse, WK_UriTanka_After, True)
                                    If WK_RTN = RET_NML Then
                                        WK_UriTanka_After = System.Math.Abs(WK_UriTanka_After) * m_Denku(WK_DENKU_IDX).TANKA_FUGO
                                        If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> WK_UriTanka_After Then

                                            With txtEditorNum
                                                .Value = WK_UriTanka_After
                                                .Modified = True
                                            End With

                                            CellUpdateFromEditor(Nothing)
                                            txtEditorNum.Modified = False
                                        End If
                                    End If
                                End With

                            End If
                    End Select
                Case Keys.F3
                    Select Case CType(txtEditorNum.Tag, Integer)
                        Case FLD_TANKA '単価
                            ' F3 is marked handled first, so a cancelled lookup ends here and the
                            ' key is not forwarded.
                            e.Handled = True
                            With m_SpdInfo
                                '売上単価検索_標準明細以外
                                DENKU_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).DENKU_CD
                                WK_DENKU_IDX = FK07.FK07_GetDenkuIdx(m_Denku, DENKU_CD)
                                HIN_CD = GetCellValue_String(spd1_Main, WK_CELL_ROW + .Fld(FLD_HIN_CD).Dan, .Fld(FLD_HIN_CD).Retu)
                                HIN_SYU_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).HIN_SYU_CD
                                HIN_SYU_BNR = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).HIN_SYU_BNR

                                Dim VoArg As New FK18Uri.gtypFK18UriInfo
                                With VoArg
                                    .Initialize()    '取得レコード初期化
                                    ' The lookup argument takes the trimmed customer code and both
                                    ' name boxes joined by one space, plus the row's item code and
                                    ' product-kind code.
                                    .TOKSK_CD = txtTokskCd.Text.Trim
                                    .TOKSK_NM = txtTokskNm1.Text & " " & txtTokskNm2.Text
                                    .HIN_CD = HIN_CD
                                    .HIN_SYU_CD = HIN_SYU_CD
                                    .GYO_SYU_FL = FKDef.genmGyoSyuFl.NrmLine

                                    WK_RTN = FK18Uri.ShowSansyo(VoArg, Me, WK_UriTanka_After)
                                    ' Exit Select leaves the field Select, skipping the write,
                                    ' whenever the lookup does not return RET_NML.
                                    If WK_RTN <> RET_NML Then Exit Select
                                End With

                                ' Applies the same sign rule as the Space/F4 path: the absolute
                                ' value times the slip type's TANKA_FUGO.
                                WK_UriTanka_After = System.Math.Abs(WK_UriTanka_After) * m_Denku(WK_DENKU_IDX).TANKA_FUGO

                                ' An unchanged price ends the case without committing.
                                If txtEditorNum.Value.Value = WK_UriTanka_After Then Exit Select

                                With txtEditorNum
                                    .Value = WK_UriTanka_After
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorNum.Modified = False

                            End With
                        Case FLD_TANKA_RENTAL   '賃貸単価
                            e.Handled = True
                            With m_SpdInfo
                                DENKU_CD = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).DENKU_CD
                                WK_DENKU_IDX = FK07.FK07_GetDenkuIdx(m_Denku, DENKU_CD)
                                HIN_CD = GetCellValue_String(spd1_Main, WK_CELL_ROW + .Fld(FLD_HIN_CD).Dan, .Fld(FLD_HIN_CD).Retu)
                                ' The rental-price field always queries with product-kind code
                                ' "061" and the KihonLine line flag, instead of the row's own
                                ' values.
                                HIN_SYU_CD = "061"  'レンタル詳細品種

                                Dim VoArg As New FK18Uri.gtypFK18UriInfo
                                With VoArg
                                    .Initialize()    '取得レコード初期化
                                    .TOKSK_CD = txtTokskCd.Text.Trim
                                    .TOKSK_NM = txtTokskNm1.Text & " " & txtTokskNm2.Text
                                    .HIN_CD = HIN_CD
                                    .HIN_SYU_CD = HIN_SYU_CD
                                    .GYO_SYU_FL = FKDef.genmGyoSyuFl.KihonLine

                                    WK_RTN = FK18Uri.ShowSansyo(VoArg, Me, WK_UriTanka_After)
                                    If WK_RTN <> RET_NML Then Exit Select
                                End With

                                WK_UriTanka_After = System.Math.Abs(WK_UriTanka_After) * m_Denku(WK_DENKU_IDX).TANKA_FUGO

                                If txtEditorNum.Value.Value = WK_UriTanka_After Then Exit Select

                                With txtEditorNum
                                    .Value = WK_UriTanka_After
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorNum.Modified = False
                            End With
                    End Select
            End Select

            '未処理ならば、ファンクションキー検査へ移行
            If e.Handled = False Then FncItiranKeyDown(sender, e)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' 出荷のコンボでSelectedIndexChangedイベントが発生した時
    ''' </summary>
    Private Sub cboEditor_Syukka_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboEditor_Syukka.SelectedIndexChanged
        ' Confirms a change of the shipment combo against the row's quantities. Index 0 is the
        ' full-shipment choice and index 1 is the partial choice, as the prompts show.
        Dim WK_ERR_MSG As String = ""

        Try
            Dim WK_CELL_ROW As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            Dim WK_SPD_HIDE_FLD_IDX As Integer = GetCellValue_Integer(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(FLD_HIDE_IDX).Dan, m_SpdInfo.Fld(FLD_HIDE_IDX).Retu)
            '計算
            Dim WK_SYUKKA_SUR As Decimal = GetCellValue_Decimal(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(FLD_SYUKKA_SUR).Dan, m_SpdInfo.Fld(FLD_SYUKKA_SUR).Retu)
            ' Quantities shipped elsewhere for this row, taken from the hidden list, are added to
            ' this row's shipped quantity. The sum is then compared with the ordered quantity
            ' JyuSur.
            Dim WK_SYUKKA_Rest_Sur As Decimal = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).SyukkaSur_Other
            Dim WK_JYU_SUR As Decimal = m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX).JyuSur

            ' The combo index plus one selects the case, so index 0 is case 1 and index 1 is case
            ' 2.
            Select Case cboEditor_Syukka.SelectedIndex + 1
                Case 1
                    ' No prompt is needed when the shipped quantities already cover the order, or
                    ' when nothing was ordered. For example, JyuSur 10 with 4 shipped here and 3
                    ' elsewhere gives 7 < 10, so choosing full shipment asks for confirmation.
                    If WK_SYUKKA_SUR + WK_SYUKKA_Rest_Sur >= WK_JYU_SUR OrElse WK_JYU_SUR = 0 Then Return

                    ' The default button is No. Answering anything but Yes switches the combo back
                    ' to index 1.
                    If MessageBox.Show("この行は全数出荷していません。" & vbCrLf & "全数出荷扱いにしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                        '「いいえ」の時
                        cboEditor_Syukka.SelectedIndex = 1
                    End If
                    ' Resetting to index 1 raises this event again. Case 2 then sees the row as
                    ' short and returns without a second prompt.
                    Return
                Case 2
                    ' The mirror check: a short row is already consistent with partial shipment,
                    ' so no prompt is shown. When the ordered quantity is 0, the row always counts
                    ' as fully shipped and is prompted.
                    If WK_SYUKKA_SUR + WK_SYUKKA_Rest_Sur < WK_JYU_SUR AndAlso WK_JYU_SUR <> 0 Then Return

                    ' Reverting to index 0 also re-enters this handler. Case 1 then returns at
                    ' once, because the quantities cover the order.
                    If MessageBox.Show("この行は全数出荷しています。" & vbCrLf & "一部出荷扱いにしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                        '「いいえ」の時
                        cboEditor_Syukka.SelectedIndex = 0
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' コンボで特定のキー押下した時の操作
    ''' </summary>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress
        ' A full-width space toggles the drop-down of the unit combo, and the character itself is
        ' not typed. This handler is wired only to cboEditor_Tani.
        If e.KeyChar = "　" Then '全角スペース
            e.Handled = True
            With DirectCast(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

#End Region

#Region "ボタン系イベント"
    ''' <summary>
    ''' 編集用ボタンクリック時の処理
    ''' </summary>
    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        Dim WK_ERR_MSG As String = ""

        Try
            Dim WK_CELL_ROW As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Finds the current record's hidden list entry the same way as the editor key
            ' handlers.
            Dim WK_SPD_HIDE_FLD_IDX As Integer = GetCellValue_Integer(spd1_Main, WK_CELL_ROW + m_SpdInfo.Fld(FLD_HIDE_IDX).Dan, m_SpdInfo.Fld(FLD_HIDE_IDX).Retu)
            With m_SpdHideFldLst(WK_SPD_HIDE_FLD_IDX)
                Select Case CType(btnEditor.Tag, Integer)


                End Select

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub


#End Region

#Region "　スプレッド系イベント"
    '*********************************************
    ' スプレッドのボタン押下時
    '*********************************************
    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim tmpSpdIdx As Integer, tmpEdabanIdx As Integer
        ' Maps the clicked sheet cell to a field index and a sub-index through m_SpdInfo, so the
        ' handler can tell which button field in which record was clicked.
        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, tmpSpdIdx, tmpEdabanIdx)
        Select Case tmpSpdIdx
            Case FLD_DEL_CHK
                ' A delete-check click updates that row's input state, then enables the update
                ' button. A click on the update check only enables the button.
                SpdInput_On_DelChk(tmpEdabanIdx)
                ChangeKosinBtnStateToCanUse()
            Case SPD_KOSIN_CHK
                ChangeKosinBtnStateToCanUse()
        End Select
    End Sub

    '*********************************************
    '行ヘッダー上で右クリックされた時の処理
    ' 表示されるコンテキストメニューを設定する
    '*********************************************
    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellClick
        Dim WK_ERR_MSG As String = ""
        Try
            ' Only a right-click on the row header, and only with edit permission in m_GamenKyoka,
            ' can open the row menu.
            If e.RowHeader = True Then
                If e.Button = MouseButtons.Right AndAlso m_GamenKyoka.EditValue Then
                    ' ChangeMenuEnabled prepares the menu for the clicked row; when it returns
                    ' True no menu is shown. Any text it puts into WK_ERR_MSG is shown by the
                    ' Finally block.
                    If ChangeMenuEnabled(e.Row, WK_ERR_MSG) Then Return

                    mnuSpd.Show(spd1, e.X, e.Y)

                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged
    End Sub

    '*********************************************
    ' スプレッドにフォーカスが入った時の処理
    ' スプレッドの任意の所をクリックしてもEnterしてしまう為
    '*********************************************
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter

        ' Focus is passed straight to the visible, enabled editor only when m_SpdMouseDownFlg is
        ' not set, i.e. no spd1_MouseDown came first. A mouse click lets the grid keep focus.
        If Not m_SpdMouseDownFlg AndAlso m_curEditor IsNot Nothing Then
            If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        ' The flag is cleared after every Enter so that it applies to a single focus change only.
        m_SpdMouseDownFlg = False

    End Sub

    '*********************************************
    ' スプレッドのアクティブセルが変わる時の処理
    ' 編集エリア、説明エリアの更新と編集コントロールの
    ' 表示位置調整及び表示・非表示をする
    '*********************************************
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell
        ' Moving to a new cell clears the mouse flag, then places and shows the editor for that
        ' cell.
        m_SpdMouseDownFlg = False

        '編集コントロール表示処理
        ShowEditor(e.Row, e.Column, True, False)


    End Sub

    '*********************************************
    '　スプレッドでのキー押下時の処理
    '*********************************************
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)

    End Sub

    '*********************************************
    '　スプレッドのアクティブセルを離れる時の処理
    '*********************************************
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' The editor is hidden whenever the active cell is left; it is shown again by EnterCell
        ' for the next cell.
        HideEditor(True)
    End Sub

    '*********************************************
    '　スプレッドの表示列が変わった時の処理
    '　編集エリアの表示位置を変える
    '*********************************************
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spd1.LeftChange
        ' Horizontal scrolling moves only non-frozen columns, so the editor is repositioned only
        ' when it sits at or right of the frozen column count.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    '*********************************************
    '　スプレッドでマウスがダウンした時の処理
    '*********************************************
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' Records that the next focus change came from a mouse press; spd1_Enter reads this flag
        ' and the cell events clear it.
        m_SpdMouseDownFlg = True

    End Sub

    '*********************************************
    '　スプレッドの表示行が変わった時の処理
    '　編集エリアの表示位置を変える
    '*********************************************
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles spd1.TopChange
        ' Same rule for vertical scrolling: the editor moves only if its row is below the frozen
        ' rows.
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

#End Region

#Region "　編集エリア系イベント"
    '*********************************************
    '　編集用パネルにフォーカスが入った時の処理
    '*********************************************
    Private Sub pnlBd_Spd_Enter(sender As Object, e As EventArgs) Handles pnlBd_Spd.Enter
        ' Refreshes the description area for the current cell when focus enters the editor panel.
        ShowSetumei("", m_curRow, m_curCol)
    End Sub

    '*********************************************
    '　編集用パネルからフォーカスが離れる時か
    '　編集用パネルのコントロールからフォーカスが離れる時の処理
    '*********************************************
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave
        ' Leaving the editor panel commits the editor contents through CellUpdateFromEditor,
        ' passing the control that now has focus.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

#End Region

    '----------------------------------------------------------------
    '　コンテキストメニュー用イベント
    '----------------------------------------------------------------
#Region "　スプレッドのコンテキストメニュー"
    '*************************************************
    ' コンテキストメニューの行追加
    '*************************************************
    Private Sub mnuRowIns_Click(sender As Object, e As EventArgs) Handles mnuRowIns.Click
        Dim WK_ERR_MSG As String = ""
        Try

            ' A new record is inserted at the start of the current record, never in the middle of
            ' a multi-row record.
            Dim rowIdx As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '行追加
            SpdAddNewRow(rowIdx)
            SpdReNumber()
            HideEditor(True)
            ' After the rows are renumbered, the editor is reopened on the item-code field of the
            ' inserted record. Totals are then recalculated and the update button is enabled.
            ShowEditor(rowIdx + m_SpdInfo.Fld(FLD_HIN_CD).Dan, m_SpdInfo.Fld(FLD_HIN_CD).Retu, True, False)
            RefreshTotal(-1)
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub


    '*************************************************
    ' コンテキストメニューの上へ移動
    '*************************************************
    Private Sub mnuRowUp_Click(sender As Object, e As EventArgs) Handles mnuRowUp.Click
        Dim WK_ERR_MSG As String = ""
        Try
            Dim rowIdx As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Swaps the current record's DanSuu rows, across all columns (-1), with the record
            ' above. For example, with DanSuu = 2 and m_curRow = 5, rows 4–5 swap with rows 2–3.
            spd1_Main.SwapRange(rowIdx, -1, rowIdx - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            '再表示
            SpdReNumber()
            HideEditor(True)
            ' The editor follows the moved record up by DanSuu rows and stays in the same column,
            ' e.g. from row 5 to row 3.
            ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    '*************************************************
    ' コンテキストメニューの下へ移動
    '*************************************************
    Private Sub mnuRowDown_Click(sender As Object, e As EventArgs) Handles mnuRowDown.Click
        Dim WK_ERR_MSG As String = ""
        Try
            Dim rowIdx As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Mirror of the move-up case: the current record swaps with the record below.
            spd1_Main.SwapRange(rowIdx, -1, rowIdx + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            SpdReNumber()
            HideEditor(True)
            ' The editor moves down by DanSuu rows so it stays on the record that was moved.
            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)
            ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WK_ERR_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If WK_ERR_MSG <> "" Then MessageBox.Show(WK_ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

#End Region

End Class

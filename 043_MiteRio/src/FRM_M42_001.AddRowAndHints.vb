' Builds a new supplier master row in the spread grid and shows help text for whichever grid
' column or input control gains focus. SpdAddRow appends one row to the active sheet of spdMaster
' and applies cell styles. It fills every coded column with a default value and the display name
' looked up from the matching value list, then locks cells for that row through SetSpdCellLock.
' ShowSetumei maps a grid column to a guidance string in lblSetumei, building length and range
' limits from the current properties of the matching edit controls. The shared Enter handler
' identifies the focused control and either calls ShowSetumei with the matching column or writes
' its own text, so a grid column and its edit control show the same guidance.
Option Strict Off
Option Explicit On
Imports VBReport
Imports Common

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "フォーム処理（チェックのつけ外し、データ追加・削除、インプット表示）"
    ''' <summary>
    ''' Returns 0 on success and also 0 when the user lacks add permission, so callers cannot tell
    ''' the two apart from the result. It stays -255 when an exception occurs or when SetSpdCellLock
    ''' reports a negative result.
    ''' </summary>
    Private Function SpdAddRow() As Integer

        ' Any text left here is shown once in the Finally block, whether it came from the
        ' exception handler or from SetSpdCellLock.
        Dim strMSG As String = ""
        ' Acts as the failure result unless execution reaches the final assignment of 0 inside the
        ' Try.
        SpdAddRow = -255
        ' TAX_PROC_FL is read from this structure before Initialize(True) runs further down. After
        ' that call, the tax-processing, tax-rounding and amount-rounding columns are rewritten,
        ' so the cells keep the values Initialize sets.
        Dim typSirsk As New CLS_M42_Sirsk.gtypSirsk

        Try

            ' With no add permission the method leaves the grid untouched and returns 0 without
            ' showing any message.
            If (MDL_M42_Main.m_kengenAdd = False) Then
                'ユーザー権限なし
                SpdAddRow = 0
                ' Exit Try still runs the Finally block, but strMSG is empty here, so no dialog
                ' appears.
                Exit Try
            End If

            Dim objSheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

            ' Appends at index RowCount, so the new row is always last; with 5 existing rows it is
            ' inserted at index 5, RowCount becomes 6 and iLastRow is 5.
            objSheet.AddRows(objSheet.RowCount, 1)
            Dim iLastRow As Integer = objSheet.RowCount - 1

            ' The delete checkbox column gets its own style because the text-style range below
            ' starts at Cd.
            objSheet.Cells(iLastRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK
            ' The whole range from Cd to the last column is set to text style first, and the
            ' following lines override single columns. Reversing this order would reset the
            ' integer and right-aligned columns back to plain text.
            objSheet.Cells(iLastRow, enmCol.Cd, iLastRow, objSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            objSheet.Cells(iLastRow, enmCol.TegataSite).StyleName = C_STYLENAME_INTEGER
            objSheet.Cells(iLastRow, enmCol.TkaKakeRate).StyleName = C_STYLENAME_INTEGER
            objSheet.Cells(iLastRow, enmCol.FbTesuryo).StyleName = C_STYLENAME_INTEGER
            objSheet.Cells(iLastRow, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER
            objSheet.Cells(iLastRow, enmCol.BugyoTorisk).StyleName = C_STYLENAME_TEXT_RIGHT
            objSheet.Cells(iLastRow, enmCol.DaijinHjo).StyleName = C_STYLENAME_TEXT_RIGHT

            '事業所
            objSheet.Cells(iLastRow, enmCol.JigyouCd).Text = cboItiranJigyou.SelectedItem.Tag.ToString()
            ' The office code comes from the Tag of the selected item and the name from its Text.
            ' If the combo has no selected item, this throws, the Catch shows the message and -255
            ' is returned.
            objSheet.Cells(iLastRow, enmCol.JigyouRm).Text = cboItiranJigyou.SelectedItem.Text

            '仕入先分類コード
            Dim WK_STR As String = m_DefaultSirskBnrCd
            ' The default supplier classification code is written both to the grid and to the
            ' form's txtSirskBnrCd, so the edit area also changes as a side effect of adding a
            ' row.
            objSheet.Cells(iLastRow, enmCol.SirskBnrCd).Text = WK_STR
            txtSirskBnrCd.Text = WK_STR
            ' The name column on the next line is copied from lblSirskBnrNm after CdCheck has run
            ' on the text box, so this call must stay before that copy.
            txtSirskBnrCd.CdCheck()
            objSheet.Cells(iLastRow, enmCol.SirskBnrNm).Text = lblSirskBnrNm.Text
            '仕入先種別
            WK_STR = CStr(0)
            objSheet.Cells(iLastRow, enmCol.SirskSyubetu).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.SirskSyubetuNm).Text = MstDef.GetValListNm(m_listSirskSyubetu, WK_STR)
            '使用区分（初期値：使用する）
            WK_STR = CStr(FKDef.genmSiyoKbn.SiyoOn)
            ' The parent flag column uses the SiyoOn value of the usage enum but looks up its name
            ' in m_listSihSiyoKbn, not in the list used for SiyoKbn below.
            objSheet.Cells(iLastRow, enmCol.OyaFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.OyaFlNm).Text = MstDef.GetValListNm(m_listSihSiyoKbn, WK_STR)
            ' The closing type is set to monthly and the closing day to "99", which the
            ' closing-day help text in this file calls month-end.
            objSheet.Cells(iLastRow, enmCol.SimeType).Text = CStr(genmSimeType.Tuki)
            objSheet.Cells(iLastRow, enmCol.SimeYmd1).Text = "99"
            ' CreateSimeTypeString is given the row index, so both closing columns above must
            ' already be filled before the label is built.
            objSheet.Cells(iLastRow, enmCol.SimeTypeNm).Text = CreateSimeTypeString(iLastRow)
            '現掛区分
            WK_STR = CStr(1)
            objSheet.Cells(iLastRow, enmCol.GenkakeFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.GenkakeFlNm).Text = MstDef.GetValListNm(m_listGenkakeFl, WK_STR)
            '手数料負担区分
            WK_STR = CStr(FKDef.genmTesuuryoFl.Sakihou)
            objSheet.Cells(iLastRow, enmCol.TesuuryoFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.TesuuryoFlNm).Text = MstDef.GetValListNm(m_listTesuuryoFl, WK_STR)
            '手形サイト
            objSheet.Cells(iLastRow, enmCol.TegataSite).Value = 0
            '金額端数区分
            WK_STR = CStr(FKDef.genmKngHsuFl.Kirisute)
            objSheet.Cells(iLastRow, enmCol.KngHsuFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(m_listKngHsuFL, WK_STR)
            '税処理区分
            objSheet.Cells(iLastRow, enmCol.TaxProcFl).Text = CStr(typSirsk.TAX_PROC_FL)
            objSheet.Cells(iLastRow, enmCol.TaxProcFlNm).Text = MstDef.GetValListNm(m_listTaxProcFl, CInt(typSirsk.TAX_PROC_FL))
            '税端数区分
            WK_STR = CStr(FKDef.genmTaxHsuFl.Kirisute)
            objSheet.Cells(iLastRow, enmCol.TaxHsuFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.TaxHsuFlNm).Text = MstDef.GetValListNm(m_listTaxHsuFl, WK_STR)
            '単価種類
            WK_STR = CStr(1)
            objSheet.Cells(iLastRow, enmCol.TkaSyurui).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.TkaSyuruiNm).Text = MstDef.GetValListNm(m_listTkaSyurui, WK_STR)
            '単価掛率
            objSheet.Cells(iLastRow, enmCol.TkaKakeRate).Value = 100
            '注文書種類
            WK_STR = CStr(1)
            objSheet.Cells(iLastRow, enmCol.ChuPrnFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.ChuPrnFlNm).Text = MstDef.GetValListNm(m_listChuPrnFl, WK_STR)
            '使用区分
            WK_STR = CStr(FKDef.genmSiyoKbn.SiyoOn)
            objSheet.Cells(iLastRow, enmCol.SiyoKbn).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(m_listSiyoKbn, WK_STR)
            'FB作成区分
            WK_STR = CStr(FKDef.genmFbFl.Sinai)
            objSheet.Cells(iLastRow, enmCol.FbFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.FbFlNm).Text = MstDef.GetValListNm(m_listFbFl, WK_STR)
            'FB他行区分
            WK_STR = CStr(2)
            objSheet.Cells(iLastRow, enmCol.FbTakoFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.FbTakoFlNm).Text = MstDef.GetValListNm(m_listFbTakoFl, WK_STR)
            'FB手数料計算区分
            WK_STR = CStr(0)
            objSheet.Cells(iLastRow, enmCol.FbTesuryoFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.FbTesuryoFlNm).Text = MstDef.GetValListNm(m_listFbTesuryoFl, WK_STR)
            'FB振込方法
            WK_STR = CStr(0)
            objSheet.Cells(iLastRow, enmCol.FbFuriHouFl).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.FbFuriHouFlNm).Text = MstDef.GetValListNm(m_listFbFuriHouFl, WK_STR)
            'FB取引口座種別
            WK_STR = CStr(FKDef.genmKozaSyu.Toza)
            objSheet.Cells(iLastRow, enmCol.FbKozaSyu).Text = WK_STR
            objSheet.Cells(iLastRow, enmCol.FbKozaSyuNm).Text = MstDef.GetValListNm(m_listFbKozaSyu, WK_STR)
            'FB手数料
            objSheet.Cells(iLastRow, enmCol.FbTesuryo).Value = 0
            '最終支払締切日
            objSheet.Cells(iLastRow, enmCol.ShaSimYmd).Text = CreateSeiqSimString("")
            '更新回数
            objSheet.Cells(iLastRow, enmCol.Cnter).Text = "0"
            ' Resets the structure with True and then overwrites the honorific, tax processing,
            ' tax rounding and amount rounding columns from it. Whatever Initialize assigns wins
            ' over the defaults written earlier.
            typSirsk.Initialize(True)
            objSheet.Cells(iLastRow, enmCol.KeisyoNm).Text = typSirsk.KEISYO_NM
            objSheet.Cells(iLastRow, enmCol.TaxProcFl).Text = CStr(typSirsk.TAX_PROC_FL)
            objSheet.Cells(iLastRow, enmCol.TaxProcFlNm).Text = MstDef.GetValListNm(m_listTaxProcFl, CInt(typSirsk.TAX_PROC_FL))
            objSheet.Cells(iLastRow, enmCol.TaxHsuFl).Text = CStr(typSirsk.TAX_HSU_FL)
            objSheet.Cells(iLastRow, enmCol.TaxHsuFlNm).Text = MstDef.GetValListNm(m_listTaxHsuFl, CInt(typSirsk.TAX_HSU_FL))
            objSheet.Cells(iLastRow, enmCol.KngHsuFl).Text = CStr(typSirsk.KNG_HSU_FL)
            objSheet.Cells(iLastRow, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(m_listKngHsuFL, CInt(typSirsk.KNG_HSU_FL))

            'カスタム------------------------------------------------------------------
            If (SetSpdCellLock(iLastRow, iLastRow, strMSG) < 0) Then
                Exit Try
            End If
            '-------------------------------------------------------------------------

            objSheet = Nothing
            ' Reached only when every step above succeeded.
            SpdAddRow = 0

        Catch ex As Exception

            ' Frame 0 of a StackTrace created inside this Catch is SpdAddRow itself, so the
            ' message names this form class and this method.
            Dim currentMethod As System.Diagnostics.StackFrame
            currentMethod = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Combines the exception message, a blank line, the declaring type and the method name
            ' into one dialog text.
            strMSG = ex.Message & vbCrLf & vbCrLf &
                           currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf &
                           currentMethod.GetMethod().Name

        Finally
            ' This runs on every exit path, including Exit Try, so a single dialog titled with the
            ' supplier registration caption reports both exceptions and lock failures.
            If (strMSG <> "") Then MessageBox.Show(strMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    '***************************************************************
    'NAME           :ShowSetumei
    'FUNCTION       :各コントロールにFocusが入った時に説明を表示
    'PARAMETER      :PI_Row As Integer    対象行(Button,Link用)
    '                :PI_Col As Integer    対象列(Button,Link用)
    'RETURN         :
    'NOTE           :
    '***************************************************************
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Only the column decides the text. Length limits are read from the current MaxLength of
        ' each matching edit control, so changing a control's MaxLength changes the guidance
        ' automatically.
        Select Case PI_Col
            Case enmCol.DelBtn  '削除
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case enmCol.Cd   'コード
                ' The code limit is the full MaxLength of txtCd because the code accepts only
                ' single-byte characters.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case enmCol.Nm1  '名称1
                ' The full-width count is MaxLength divided by 2 with "/", which gives a Double.
                ' For example, MaxLength 40 shows 20 full-width and 40 half-width characters.
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case enmCol.Nm2  '名称2
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case enmCol.KeisyoNm   '敬称
                lblSetumei.Text = "【敬称】全角" & txtKeisyoNm.MaxLength / 2 & "文字、半角" & txtKeisyoNm.MaxLength & "文字まで指定できます"
            Case enmCol.Rm       '略称
                lblSetumei.Text = "【略名】必須入力です。全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case enmCol.Adr1     '住所1
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"
            Case enmCol.Adr2     '住所2
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"
            Case enmCol.PostNo   '郵便番号
                lblSetumei.Text = "【郵便番号】" & txtPostNo.MaxLength & "文字まで指定できます"
            Case enmCol.Telno    'TEL
                lblSetumei.Text = "【電話番号】" & txtTelno.MaxLength & "文字まで指定できます"
            Case enmCol.Faxno    'FAX
                lblSetumei.Text = "【FAX】" & txtFaxno.MaxLength & "文字まで指定できます"
            Case enmCol.Mail     'メール
                lblSetumei.Text = "【メール】" & txtMail.MaxLength & "文字まで指定できます"
            Case enmCol.Url      'URL
                lblSetumei.Text = "【URL】" & txtUrl.MaxLength & "文字まで指定できます"
            Case enmCol.Bikou    '備考
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case enmCol.Bikou2    '備考2
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case enmCol.Bikou3    '備考3
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"
            Case enmCol.Gotantou '先方担当者
                lblSetumei.Text = "【先方担当者】" & txtGotantou.MaxLength & "文字まで指定できます"
            Case enmCol.JigyouRm   '事業所
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            ' The code column and the name column of the sales representative share the same text.
            Case enmCol.EigTntCd, enmCol.EigTntRm '営業担当
                lblSetumei.Text = "【営業担当】必須入力です。仕入先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます。必須項目です。"
            Case enmCol.SihskCd '支払先
                lblSetumei.Text = "【支払先】必須入力です。残高（買掛/前払/支払）の集計先になります。別仕入先を支払先にする場合は登録済みの仕入先コードを指定してください。"
            Case enmCol.SimeTypeNm    '締込形式
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.GenkakeFlNm    '現掛区分
                lblSetumei.Text = "【現掛区分】リストから選択してください。税処理区分が支払時外税の場合は現金を登録できません"
            Case enmCol.TesuuryoFlNm    '支払手数料負担区分
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"
            Case enmCol.TegataSite     '手形サイト
                ' The range comes from orgMinValue and orgMaxValue of txtTegataSite, so the
                ' displayed days follow that control's limits.
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"
            Case enmCol.SirskSyubetuNm '仕入先種別
                lblSetumei.Text = "【仕入先種別】リストから選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.KngHsuFlNm    '金額端数区分
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case enmCol.TaxProcFlNm    '税処理区分
                lblSetumei.Text = "【税処理区分】リストから選択してください。支払時外税を選択した場合は現掛区分に現金は設定できません"
            Case enmCol.TaxHsuFlNm    '消費税端数区分
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"
            Case enmCol.KozaCd, enmCol.KozaNm   'とりあつかい口座
                lblSetumei.Text = "【取引口座】指定した口座が支払入力で初期表示されます"
            Case enmCol.YayoiHjo    '弥生補助
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.BugyoTorisk   '奉行取引先
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.DaijinHjo '大臣補助
                lblSetumei.Text = "【大臣補助】大蔵大臣に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.SousaiTokskCd, enmCol.SousaiTokskRm '相殺得意先
                lblSetumei.Text = "【相殺得意先】支払入力で相殺指定時に初期表示される得意先です。支払先として使用する仕入先のみ設定できます。"
            Case enmCol.TkaSyuruiNm   '単価種類
                lblSetumei.Text = "【単価種類】仕入時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case enmCol.TkaKakeRate '掛率
                ' The rate range is read from txtTkaKakeRate in the same way as the bill-term
                ' days.
                lblSetumei.Text = "【単価掛率】採用単価への掛率を設定します。" & txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"
            Case enmCol.ChuPrnFlNm '注文書種類
                lblSetumei.Text = "【注文書種類】リストから選択してください。"
            Case enmCol.SirskBnrCd, enmCol.SirskBnrNm     '仕入先分類
                lblSetumei.Text = "【仕入先分類】帳票によっては仕入先分類ごとに出力・集計されます。"
            ' All five supplier category columns map to one shared text.
            Case enmCol.SirskKbn1, enmCol.SirskKbn2, enmCol.SirskKbn3, enmCol.SirskKbn4, enmCol.SirskKbn5  '仕入先区分
                lblSetumei.Text = "【仕入先区分】半角1文字を指定できます。検索に利用できます"
            Case enmCol.SiyoKbn, enmCol.SiyoKbnNm  '使用区分
                lblSetumei.Text = "【使用区分】「仕入停止」「使用しない」にすると伝票入力時や検索時に表示されません。"
            Case enmCol.FbFl, enmCol.FbFlNm    'FB作成区分
                lblSetumei.Text = "【FB作成区分】FB作成する場合はチェックをつけます。"
            Case enmCol.FbBankCd        'FB取引銀行コード
                lblSetumei.Text = "【FB取引銀行番号】FB取引銀行番号を入力します。数字" & txtFbBankCd.MaxLength & "桁を指定します。"
            Case enmCol.FbBankNm        'FB取引銀行名
                lblSetumei.Text = "【FB取引銀行名】FB取引銀行名を入力します。全角" & txtFbBankNm.MaxLength / 2 & "文字、半角" & txtFbBankNm.MaxLength & "文字まで指定できます。"
            Case enmCol.FbBankKn        'FB取引銀行カナ
                ' For the kana name, half of MaxLength is rounded down to zero decimals by
                ' COM07_RoundDecimal. For example, MaxLength 15 gives 7.5, which is shown as 7
                ' full-width characters next to 15 half-width.
                lblSetumei.Text = "【FB取引銀行カナ】FB取引銀行カナ名を入力します。全角" & CDec(Com07.COM07_RoundDecimal(CDec(txtFbBankkn.MaxLength / 2), 0, Com07.Com07_RoundKbn.Down, False)) & "文字、半角" & txtFbBankkn.MaxLength & "文字まで指定できます。"
            Case enmCol.FbSitenCd       'FB取引支店コード
                lblSetumei.Text = "【FB取引支店番号】FB取引支店番号を入力します。数字" & txtFbSitenCd.MaxLength & "桁を指定します。"
            Case enmCol.FbSitenNm      'FB取引支店名
                lblSetumei.Text = "【FB取引支店名】FB取引支店名を入力します。全角" & txtFbSitenNm.MaxLength / 2 & "文字、半角" & txtFbSitenNm.MaxLength & "文字まで指定できます。"
            Case enmCol.FbSitenKn       'FB取引支店カナ
                ' The branch kana uses the same round-down, so an odd MaxLength never shows a
                ' fractional full-width count.
                lblSetumei.Text = "【FB取引支店カナ】FB取引支店カナ名を入力します。全角" & CDec(Com07.COM07_RoundDecimal(CDec(txtFbSitenKn.MaxLength / 2), 0, Com07.Com07_RoundKbn.Down, False)) & "文字、半角" & txtFbSitenKn.MaxLength & "文字まで指定できます。"
            Case enmCol.FbKozaNo        'FB取引口座番号
                lblSetumei.Text = "【FB取引口座番号】FB取引口座番号を入力します。数字" & txtFbKozaNo.MaxLength & "桁を指定します。"
            Case enmCol.FbKozaSyu, enmCol.FbKozaSyuNm      'FB取引口座種別
                lblSetumei.Text = "【FB取引口座種別】FB取引口座種別をリストから選択してください。"
            Case enmCol.FbKozaKn       'FB口座名義カナ
                lblSetumei.Text = "【FB口座名義カナ】FB口座名義カナ名を入力します。全角" & txtFbKozaKn.MaxLength / 2 & "文字、半角" & txtFbKozaKn.MaxLength & "文字まで指定できます。"
            Case enmCol.FbTakoFl, enmCol.FbTakoFlNm      'FB他行区分
                lblSetumei.Text = "【自社口座との関係】仕入先のFB口座と自社口座との関係をリストから選択してください。支払手数料の算出に利用されます。"
            Case enmCol.FbTesuryoFl, enmCol.FbTesuryoFlNm     'FB手数料計算区分
                lblSetumei.Text = "【FB手数料計算区分】手数料負担が「先方」の場合のみ指定できます。リストから選択してください。"
            Case enmCol.FbTesuryo       'FB手数料
                lblSetumei.Text = "【FB手数料】FB手数料計算区分が「固定」の場合のみ指定できます。"
            Case enmCol.FbFuriHouFl, enmCol.FbFuriHouFlNm      'FB振込方法
                lblSetumei.Text = "【FB振込方法】FB振込方法ををリストから選択してください。"
            Case enmCol.ShaSimYmd    '最終支払締切日
                lblSetumei.Text = "【最終支払締切日】最終支払締切日です"
            Case enmCol.TrkYmd    '登録日時
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd    '更新日時
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman    '入力担当者
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter  '更新回数
                lblSetumei.Text = "【更新回数】更新された回数です"
            ' The formal name column has its own empty case, so it leaves the current lblSetumei
            ' text unchanged, unlike Case Else, which clears it.
            Case enmCol.Km  '正式名称
            Case Else
                ' Any column without a case clears the guidance label.
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' One Enter handler serves every listed edit control. It dispatches by object identity, and
    ''' the first matching branch wins. It always passes row 0, since only the column selects the
    ''' text.
    ''' </summary>
    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCd.Enter, txtRm.Enter, txtNm1.Enter, txtNm2.Enter, cboKeisyoNm.Enter, txtPostNo.Enter, txtAdr1.Enter, txtAdr2.Enter, txtTelno.Enter, txtFaxno.Enter, txtMail.Enter, txtUrl.Enter, txtBikou.Enter, txtBikou2.Enter, txtBikou3.Enter, txtKm.Enter, txtGotantou.Enter, cboSiyoKbn.Enter, txtEigTntCd.Enter, chkOyaFl.Enter, txtSihskCd.Enter, radSimeTuki.Enter, radSimeTudo.Enter, cboSimeYmd1.Enter, txtKaisyuCdTudo.Enter, txtKaisyuCd1.Enter, cboGenkakeFl.Enter, cboTesuuryoFl.Enter, txtTegataSite.Enter, cboSirskSyubetu.Enter, cboKngHsuFl.Enter, cboTaxProcFl.Enter, cboTaxHsuFl.Enter, txtKozaCd.Enter, txtYayoiHjo.Enter, txtBugyoTorisk.Enter, txtDaijinHjo.Enter, txtSousaiTokskCd.Enter, cboTkaSyurui.Enter, txtTkaKakeRate.Enter, cboChuPrnFl.Enter, txtSirskBnrCd.Enter, txtSirskKbn1.Enter, txtSirskKbn2.Enter, txtSirskKbn3.Enter, txtSirskKbn4.Enter, txtSirskKbn5.Enter, chkFbFl.Enter, txtFbBankCd.Enter, txtFbBankNm.Enter, txtFbBankkn.Enter, txtFbSitenCd.Enter, txtFbSitenNm.Enter, txtFbSitenKn.Enter, txtFbKozaNo.Enter, cboFbKozaSyu.Enter, txtFbKozaKn.Enter, cboFbTakoFl.Enter, cboFbTesuryoFl.Enter, txtFbTesuryo.Enter, cboFbFuriHouFl.Enter
        ' Most branches reuse the grid column's text through ShowSetumei. The parent flag, closing
        ' type, closing day and payment method controls write their own text instead, because
        ' their wording differs from the grid columns.
        If sender Is txtCd Then
            'コード
            ShowSetumei(0, enmCol.Cd)

        ElseIf sender Is txtNm1 Then
            '名称１
            ShowSetumei(0, enmCol.Nm1)
            ' Each time name 1 gains focus, the IME reading of typed text is routed to txtKm as
            ' katakana, so the formal-name box is filled from whichever name field currently has
            ' focus.
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Katakana))

        ElseIf sender Is txtNm2 Then
            '名称２
            ShowSetumei(0, enmCol.Nm2)
            ' Name 2 routes its reading to the same txtKm, replacing the target that was set when
            ' name 1 had focus.
            ImeComp.SetReadingStringOutput(txtNm2, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Katakana))

        ElseIf sender Is cboKeisyoNm Then
            '敬称
            ShowSetumei(0, enmCol.KeisyoNm)

        ElseIf sender Is txtRm Then
            '略名
            ShowSetumei(0, enmCol.Rm)

        ElseIf sender Is txtPostNo Then
            '郵便番号
            ShowSetumei(0, enmCol.PostNo)

        ElseIf sender Is txtAdr1 Then
            '住所１
            ShowSetumei(0, enmCol.Adr1)

        ElseIf sender Is txtAdr2 Then
            '住所２
            ShowSetumei(0, enmCol.Adr2)

        ElseIf sender Is txtTelno Then
            '電話番号
            ShowSetumei(0, enmCol.Telno)

        ElseIf sender Is txtFaxno Then
            'FAX
            ShowSetumei(0, enmCol.Faxno)

        ElseIf sender Is txtMail Then
            'メール
            ShowSetumei(0, enmCol.Mail)

        ElseIf sender Is txtUrl Then
            'URL
            ShowSetumei(0, enmCol.Url)

        ElseIf sender Is txtBikou Then
            '備考
            ShowSetumei(0, enmCol.Bikou)

        ElseIf sender Is txtBikou2 Then
            '備考2
            ShowSetumei(0, enmCol.Bikou2)

        ElseIf sender Is txtBikou3 Then
            '備考3
            ShowSetumei(0, enmCol.Bikou3)

        ElseIf sender Is txtKm Then
            '正式名称
            ShowSetumei(0, enmCol.Km)

        ElseIf sender Is txtGotantou Then
            '先方担当者
            ShowSetumei(0, enmCol.Gotantou)
        ElseIf sender Is cboSiyoKbn Then
            '使用区分
            ShowSetumei(0, enmCol.SiyoKbn)
        ElseIf sender Is cboJigyou Then
            '事業所
            ShowSetumei(0, enmCol.JigyouRm)

        ElseIf sender Is txtEigTntCd Then
            '営業担当
            ShowSetumei(0, enmCol.EigTntCd)

        ElseIf sender Is chkOyaFl Then
            '支払先フラグ
            lblSetumei.Text = "【支払先として使用】この仕入先を支払先としても使用する場合はチェックをONにしてください。別の仕入先を支払先にする場合はその仕入先コードを右に指定して下さい。"

        ElseIf sender Is txtSihskCd Then
            '支払先
            ShowSetumei(0, enmCol.SihskCd)

        ElseIf sender Is radSimeTuki OrElse sender Is radSimeTudo Then
            '締込形式
            lblSetumei.Text = "【締切形式】締切形式を選択してください。支払先として使用する仕入先のみ設定できます。"

        ElseIf sender Is cboSimeYmd1 Then
            '締日１
            lblSetumei.Text = "【締日】リストから選択してください。末日は99です。支払先として使用する仕入先のみ設定できます。"

        ElseIf sender Is txtKaisyuCdTudo Then
            '支払方法
            Dim Str_Temp As String = ""
            ' The current payment method name is read from m_Rm of the code box at the moment it
            ' gains focus and is appended after the "[現在の設定]" label.
            Str_Temp = CType(sender, Ctl_GcCdBox).m_Rm
            lblSetumei.Text = "【支払方法】都度支払の場合の支払方法を選択してください。支払先として使用する仕入先のみ設定できます。" & _
            "[現在の設定]" & Str_Temp

        ElseIf sender Is txtKaisyuCd1 Then
            '支払方法
            Dim Str_Temp As String = ""
            ' Same as the per-transaction payment method above, but for the payment method tied to
            ' the closing.
            Str_Temp = CType(sender, Ctl_GcCdBox).m_Rm
            lblSetumei.Text = "【支払方法】締めに対応する支払方法を選択してください。支払先として使用する仕入先のみ設定できます。" & _
            "[現在の設定]" & Str_Temp

        ElseIf sender Is cboGenkakeFl Then
            '現掛区分
            ShowSetumei(0, enmCol.GenkakeFlNm)
        ElseIf sender Is cboTesuuryoFl Then
            '手数料負担区分
            ShowSetumei(0, enmCol.TesuuryoFlNm)
        ElseIf sender Is txtTegataSite Then
            '手形サイト
            ShowSetumei(0, enmCol.TegataSite)
        ElseIf sender Is cboSirskSyubetu Then
            '仕入先種別
            ShowSetumei(0, enmCol.SirskSyubetuNm)
        ElseIf sender Is cboKngHsuFl Then
            '金額端数区分
            ShowSetumei(0, enmCol.KngHsuFlNm)
        ElseIf sender Is cboTaxProcFl Then
            '税処理区分
            ShowSetumei(0, enmCol.TaxProcFlNm)
        ElseIf sender Is cboTaxHsuFl Then
            '税端数処理区分
            ShowSetumei(0, enmCol.TaxHsuFlNm)
        ElseIf sender Is txtKozaCd Then
            'とりあつかい口座
            ShowSetumei(0, enmCol.KozaCd)
        ElseIf sender Is txtYayoiHjo Then
            '弥生補助
            ShowSetumei(0, enmCol.YayoiHjo)
        ElseIf sender Is txtBugyoTorisk Then
            '奉行取引先
            ShowSetumei(0, enmCol.BugyoTorisk)
        ElseIf sender Is txtDaijinHjo Then
            '大臣補助
            ShowSetumei(0, enmCol.DaijinHjo)
        ElseIf sender Is txtSousaiTokskCd Then
            '相殺得意先
            ShowSetumei(0, enmCol.SousaiTokskCd)
        ElseIf sender Is cboTkaSyurui Then
            '単価種類
            ShowSetumei(0, enmCol.TkaSyuruiNm)
        ElseIf sender Is txtTkaKakeRate Then
            '単価掛率
            ShowSetumei(0, enmCol.TkaKakeRate)
        ElseIf sender Is cboChuPrnFl Then
            '注文書種類
            ShowSetumei(0, enmCol.ChuPrnFlNm)
        ElseIf sender Is txtSirskBnrCd Then
            '仕入先分類
            ShowSetumei(0, enmCol.SirskBnrCd)

        ElseIf sender Is txtSirskKbn1 _
            OrElse sender Is txtSirskKbn2 _
            OrElse sender Is txtSirskKbn3 _
            OrElse sender Is txtSirskKbn4 _
            OrElse sender Is txtSirskKbn5 _
        Then
            '仕入先区分
            ShowSetumei(0, enmCol.SirskKbn1)

        ElseIf sender Is chkFbFl Then
            'FB作成区分
            ShowSetumei(0, enmCol.FbFlNm)

        ElseIf sender Is txtFbBankCd Then
            'FB取引銀行コード
            ShowSetumei(0, enmCol.FbBankCd)

        ElseIf sender Is txtFbBankNm Then
            'FB取引銀行名
            ShowSetumei(0, enmCol.FbBankNm)

        ElseIf sender Is txtFbBankkn Then
            'FB取引銀行カナ
            ShowSetumei(0, enmCol.FbBankKn)

        ElseIf sender Is txtFbSitenCd Then
            'FB取引支店コード
            ShowSetumei(0, enmCol.FbSitenCd)

        ElseIf sender Is txtFbSitenNm Then
            'FB取引支店名
            ShowSetumei(0, enmCol.FbSitenNm)

        ElseIf sender Is txtFbSitenKn Then
            'FB取引支店カナ
            ShowSetumei(0, enmCol.FbSitenKn)

        ElseIf sender Is txtFbKozaNo Then
            'FB取引口座番号
            ShowSetumei(0, enmCol.FbKozaNo)

        ElseIf sender Is cboFbKozaSyu Then
            'FB取引口座種別
            ShowSetumei(0, enmCol.FbKozaSyuNm)

        ElseIf sender Is txtFbKozaKn Then
            'FB口座名義カナ
            ShowSetumei(0, enmCol.FbKozaKn)

        ElseIf sender Is cboFbTakoFl Then
            'FB他行区分
            ShowSetumei(0, enmCol.FbTakoFlNm)

        ElseIf sender Is cboFbTesuryoFl Then
            'FB手数料計算区分
            ShowSetumei(0, enmCol.FbTesuryoFlNm)

        ElseIf sender Is txtFbTesuryo Then
            'FB手数料
            ShowSetumei(0, enmCol.FbTesuryo)

        ElseIf sender Is cboFbFuriHouFl Then
            'FB振込方法
            ShowSetumei(0, enmCol.FbFuriHouFlNm)

        Else
            ' Any sender not matched above clears the guidance label.
            lblSetumei.Text = ""
        End If
    End Sub
End Class

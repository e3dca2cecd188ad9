' SpdAddRow appends one row to the product spreadsheet on spdMaster. It styles the row's cells and
' fills them with defaults taken from form controls, fixed enum values and a freshly initialized
' product record. It then locks cells in the row and reports any failure in a message box.
' ShowSetumei is independent of the row logic: it maps a column index to a help sentence in
' lblSetumei, reading MaxLength from the matching edit boxes. Both methods rely on enmCol for
' column positions and on the m_list* lookup lists for code-to-name translation.
Option Strict On
Option Explicit On
Option Infer Off


Imports MiteRio.LornefenControls

Partial Public Class FRM_M52_001
    Inherits MiteRio.FRM_COM01_001


#Region "変数"

#End Region

#Region "関数"
    ''' <summary>
    ''' スプレッドに行を追加します
    ''' </summary>
    ''' <returns>0以外=失敗</returns>
    Private Function SpdAddRow() As Integer
        ' strMsg is both handed to SetSpdCellLock and filled by the Catch block. The Finally block
        ' shows a message box whenever it is not empty, so a non-empty value on any path is what
        ' reaches the user.
        Dim strMsg As String = ""   '例外発生時のエラーメッセージ
        ' The value starts at -255 so that any exit before the final success assignment (a failed
        ' lock or an exception) returns non-zero. Only the permission shortcut and a full run set
        ' it to 0.
        Dim intRtn As Integer = -255

        ' The record is created before Try but is only filled by hin.Initialize near the end. Its
        ' values override several defaults written earlier in the row.
        Dim hin As New CLS_M52_Hin.gtypHin
        Try
            ' Without add permission the function returns 0, the same as success, and no row is
            ' added. The Finally block still runs, but strMsg is empty, so nothing is shown.
            If Not m_kengenAdd Then
                intRtn = 0
                Exit Try
            End If

            ' The row is added at index RowCount, so after AddRows the new row is RowCount - 1.
            ' For example, a sheet with 5 rows gets row 5 and intNewRow = 5.
            Dim sheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

            '行追加
            sheet.AddRows(sheet.RowCount, 1)

            'データ表示
            Dim intNewRow As Integer = sheet.RowCount - 1

            'スタイル
            sheet.Cells(intNewRow, enmCol.DelBtn).StyleName = C_STYLENAME_DELCHK '削除チェックボックス

            '文字列（最終列まで）
            sheet.Cells(intNewRow, enmCol.Cd, intNewRow, sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT '文字列

            'その他
            sheet.Cells(intNewRow, enmCol.Comment).StyleName = C_STYLENAME_TEXT_MULTILINE
            ' These per-column styles must come after the blanket text style applied from Cd to
            ' the last column, because each assignment replaces it for its own cell; reversing the
            ' order would leave every cell as plain text.
            sheet.Cells(intNewRow, enmCol.TaniJur).StyleName = C_STYLENAME_JUR
            sheet.Cells(intNewRow, enmCol.HosyoNissu).StyleName = C_STYLENAME_INTEGER
            sheet.Cells(intNewRow, enmCol.SeibiNissu).StyleName = C_STYLENAME_INTEGER
            sheet.Cells(intNewRow, enmCol.SyokeihiFl).StyleName = C_STYLENAME_DELCHK
            sheet.Cells(intNewRow, enmCol.BugyoKariKmk).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(intNewRow, enmCol.DaijinKariKmk).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(intNewRow, enmCol.KariHjoFl).StyleName = C_STYLENAME_DELCHK
            sheet.Cells(intNewRow, enmCol.BugyoKariHjo).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet.Cells(intNewRow, enmCol.DaijinKariHjo).StyleName = C_STYLENAME_TEXT_RIGHT
            ' Unlike the other style lines, this range runs from row 0 to the last row and from
            ' HgenTnkNuki to ZaikoTnkNuki. Each added row therefore reapplies the unit-price style
            ' to every existing row in that column block, not only the new one.
            sheet.Cells(0, enmCol.HgenTnkNuki, sheet.RowCount - 1, enmCol.ZaikoTnkNuki).StyleName = C_STYLENAME_TANKA
            sheet.Cells(intNewRow, enmCol.Cnter).StyleName = C_STYLENAME_INTEGER

            '初期データ
            Dim strData As String

            '商品分類コード１
            strData = m_DefaultHinBnrCd1
            ' The default category code goes into both the cell and the edit box txtHinBnrCd1, so
            ' the form's detail area also shows it after a row is added.
            sheet.Cells(intNewRow, enmCol.HinBnrCd1).Text = strData
            txtHinBnrCd1.Text = strData
            ' CdCheck must run before the next line, which reads lblHinBnrNm1. The lookup it
            ' triggers is what puts the category name into that label.
            txtHinBnrCd1.CdCheck() '変更イベント呼び出し（名称を取得して表示する）
            sheet.Cells(intNewRow, enmCol.HinBnrNm1).Text = lblHinBnrNm1.Text

            '事業所ｺｰﾄﾞ,名
            sheet.Cells(intNewRow, enmCol.JigyouCd).Text = CType(cboItiranJigyou.SelectedItem.Tag, String)
            ' The combo item's Tag holds the office code and its Text holds the display name, so
            ' both cells come from the current office selection in cboItiranJigyou.
            sheet.Cells(intNewRow, enmCol.JigyouRm).Text = cboItiranJigyou.SelectedItem.Text

            '在庫要否コード,名
            strData = CStr(FKDef.genmZaikoYouhi.Need)
            sheet.Cells(intNewRow, enmCol.ZaikoYouhi).Text = strData
            ' Each code/name pair follows the same pattern: the code is written as text, then
            ' MstDef.GetValListNm finds its display name in the matching m_list* list, so the name
            ' cell always agrees with the code cell.
            sheet.Cells(intNewRow, enmCol.ZaikoYouhiNm).Text = MstDef.GetValListNm(m_listZaikoYouhi, strData)

            '単位重量
            sheet.Cells(intNewRow, enmCol.TaniJur).Value = 0

            '金額計算区分,名
            strData = CStr(FKDef.genmKngHsuFl.Sisyagonyu)
            ' The rounding code and name written here, like the stock, valuation and cost-method
            ' pairs, are written again further down from the values that hin.Initialize produces.
            ' The final row content is what hin holds.
            sheet.Cells(intNewRow, enmCol.KngHsuFl).Text = strData
            sheet.Cells(intNewRow, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(m_listKngHsuFl, strData)

            '掛率使用要否
            strData = CStr(FKDef.genmKakerituYouhi.Need)
            sheet.Cells(intNewRow, enmCol.KakerituYouhi).Text = strData
            sheet.Cells(intNewRow, enmCol.KakerituYouhiNm).Text = MstDef.GetValListNm(m_listKakerituYouhi, strData)

            '販売原価計算法
            strData = CStr(FKDef.genmGenkaHou.StandardCost)
            ' The cost-method pair is set here from genmGenkaHou.StandardCost and later replaced
            ' with hin.GENKA_HOU.
            sheet.Cells(intNewRow, enmCol.GenkaHou).Text = strData
            sheet.Cells(intNewRow, enmCol.GenkaHouNm).Text = MstDef.GetValListNm(m_listGenkaHou, strData)


            '棚卸評価法
            strData = CStr(FKDef.genmTanaHou.ZaikoTnk)
            sheet.Cells(intNewRow, enmCol.TanaHou).Text = strData
            sheet.Cells(intNewRow, enmCol.TanaHouNm).Text = MstDef.GetValListNm(m_listTanaHou, strData)

            '課税区分売上
            strData = FK01.gunyKAZEI_URI_CD
            ' The sales and purchase tax codes come from the global values in FK01, not from an
            ' enum, so they follow whatever FK01 holds at the moment the row is added.
            sheet.Cells(intNewRow, enmCol.KazeiUriCd).Text = strData
            sheet.Cells(intNewRow, enmCol.KazeiUriRm).Text = MstDef.GetValListNm(m_listKazeiUri, strData)

            '課税区分仕入
            strData = FK01.gunyKAZEI_SIR_CD
            sheet.Cells(intNewRow, enmCol.KazeiSirCd).Text = strData
            sheet.Cells(intNewRow, enmCol.KazeiSirRm).Text = MstDef.GetValListNm(m_listKazeiSir, strData)

            'W レンタル品フラグ
            strData = "0"
            ' The flag is the literal "0", and its name is looked up in m_listJisyaTasyaFl like
            ' the enum-based pairs.
            sheet.Cells(intNewRow, enmCol.JisyaTasyaFl).Text = strData
            sheet.Cells(intNewRow, enmCol.JisyaTasyaFlNm).Text = MstDef.GetValListNm(m_listJisyaTasyaFl, strData)

            '保証日数
            sheet.Cells(intNewRow, enmCol.HosyoNissu).Value = 0

            '遊休有効区分
            strData = CStr(FKDef.genmIdleValidKbn.Valid)
            ' Idle-period handling starts as genmIdleValidKbn.Valid for each new row.
            sheet.Cells(intNewRow, enmCol.IdleValidKbn).Text = strData
            sheet.Cells(intNewRow, enmCol.IdleValidKbnNm).Text = MstDef.GetValListNm(m_listIdleValidKbn, strData)

            '標準整備日数
            sheet.Cells(intNewRow, enmCol.SeibiNissu).Value = 0

            '標準単価(69～99)
            For intCol As Integer = 69 To 99
                ' The loop addresses columns by position rather than through enmCol names and
                ' zeroes 31 columns, 69 through 99 inclusive. It depends on enmCol keeping those
                ' positions.
                sheet.Cells(intNewRow, intCol).Value = 0
            Next

            '滅失・全損単価、滅失・全損原単価、在庫単価
            sheet.Cells(intNewRow, enmCol.MessonTnkNuki).Value = 0
            ' The three remaining price columns sit outside the 69-99 block and are zeroed one by
            ' one.
            sheet.Cells(intNewRow, enmCol.MessonGenTnkNuki).Value = 0
            sheet.Cells(intNewRow, enmCol.ZaikoTnkNuki).Value = 0

            '単品管理
            strData = "0"
            ' The single-item flag starts as the literal "0" with its looked-up name.
            sheet.Cells(intNewRow, enmCol.TanpinFl).Text = strData
            sheet.Cells(intNewRow, enmCol.TanpinFlNm).Text = MstDef.GetValListNm(m_listTanpinFl, strData)
            ' SetComboItem receives the same list used for the name lookup, together with the
            ' combo box for this field, so the row and the combo box draw from one source.
            SetComboItem(m_listTanpinFl, cboTanpinFl)

            '機材タイプ
            strData = CStr(FKDef.genmKizaiFl.Sonota) '"0"
            ' The equipment type comes from genmKizaiFl.Sonota, converted with CStr like the other
            ' enum defaults.
            sheet.Cells(intNewRow, enmCol.KizaiFl).Text = strData
            sheet.Cells(intNewRow, enmCol.KizaiFlNm).Text = MstDef.GetValListNm(m_listKizaiFl, strData)
            ' The same list/combo pairing as for the single-item flag, here for equipment type.
            SetComboItem(m_listKizaiFl, cboKizaiFl)

            '伝票印字
            strData = "1"
            ' Slip printing starts as the literal "1", and its name is looked up in
            ' m_listNouhinPrinFl before the print combo box is filled.
            sheet.Cells(intNewRow, enmCol.NouhinPrinFl).Text = strData
            sheet.Cells(intNewRow, enmCol.NouhinPrinFlNm).Text = MstDef.GetValListNm(m_listNouhinPrinFl, strData)
            ' The same list/combo pairing, here for slip printing.
            SetComboItem(m_listNouhinPrinFl, cboNouhinPrinFl)

            '諸経費区分
            sheet.Cells(intNewRow, enmCol.SyokeihiFl).Value = False

            '補助科目
            sheet.Cells(intNewRow, enmCol.KariHjoFl).Value = False

            'フラグ
            strData = CStr(FKDef.genmSiyoKbn.SiyoOn) '"1"
            ' New rows start as in use (genmSiyoKbn.SiyoOn), with the matching name from
            ' m_listSiyoKbn.
            sheet.Cells(intNewRow, enmCol.SiyoKbn).Text = strData
            sheet.Cells(intNewRow, enmCol.SiyoKbnNm).Text = MstDef.GetValListNm(m_listSiyoKbn, strData)

            '単位関連のみ入力
            hin.Initialize(True)
            ' Passing True to Initialize fills hin. The unit name, the rounding, valuation, cost,
            ' product-type and stock fields are then copied from it, each code with its looked-up
            ' name. These override any earlier defaults for the same columns.
            sheet.Cells(intNewRow, enmCol.TaniNm).Text = hin.TANI_NM '単位
            sheet.Cells(intNewRow, enmCol.KngHsuFl).Text = CStr(hin.KNG_HSU_FL) '金額計算区分,名
            ' Here the name lookup receives the hin field directly, while the code cell receives
            ' the CStr conversion of the same field.
            sheet.Cells(intNewRow, enmCol.KngHsuFlNm).Text = MstDef.GetValListNm(m_listKngHsuFl, hin.KNG_HSU_FL)
            sheet.Cells(intNewRow, enmCol.TanaHou).Text = CStr(hin.TANA_HOU) '棚卸評価法,名
            sheet.Cells(intNewRow, enmCol.TanaHouNm).Text = MstDef.GetValListNm(m_listTanaHou, hin.TANA_HOU)
            sheet.Cells(intNewRow, enmCol.GenkaHou).Text = CStr(hin.GENKA_HOU) '販売原価計算法,名
            sheet.Cells(intNewRow, enmCol.GenkaHouNm).Text = MstDef.GetValListNm(m_listGenkaHou, hin.GENKA_HOU)
            ' The product type code is set only from hin; no earlier default exists for HinSyuCd.
            sheet.Cells(intNewRow, enmCol.HinSyuCd).Text = hin.HIN_SYU_CD '商品種別,名
            sheet.Cells(intNewRow, enmCol.HinSyuCdNm).Text = MstDef.GetValListNm(m_listHinSyu, hin.HIN_SYU_CD)
            sheet.Cells(intNewRow, enmCol.ZaikoYouhi).Text = CStr(hin.ZAIKO_YOUHI) '在庫要否,名
            ' Stock need was already written from genmZaikoYouhi.Need, and this line replaces it
            ' with hin.ZAIKO_YOUHI.
            sheet.Cells(intNewRow, enmCol.ZaikoYouhiNm).Text = MstDef.GetValListNm(m_listZaikoYouhi, hin.ZAIKO_YOUHI)

            'セルロック（クリア後に実施）
            If SetSpdCellLock(intNewRow, intNewRow, strMsg) < 0 Then
                ' The lock is applied only after every value is in place. A negative result leaves
                ' Try with intRtn still at -255, and any text SetSpdCellLock put in strMsg is
                ' shown by the Finally block.
                Exit Try
            End If

            ' This is reached only after the row is fully filled and locked.
            intRtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names the class
            ' and the method where the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text, the class name and the method name are joined with blank lines
            ' for the message box; intRtn stays -255.
            strMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString + vbCrLf + st.GetMethod().Name
        Finally
            ' Finally runs on every path, including the permission shortcut and a failed lock. A
            ' box appears only when a message was set.
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The caller must treat any non-zero value as failure; -255 is the only non-zero value
        ' this function produces.
        Return intRtn
    End Function

    ''' <summary>
    ''' 説明文表示
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Only PI_Col decides the text, so every row of a column shows the same help sentence.
        Select Case PI_Col

            ' Each Case writes one fixed or composed sentence to lblSetumei, replacing whatever
            ' the previous column showed.
            Case enmCol.DelBtn              '削除チェックボックス
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case enmCol.Cd              '商品ｺｰﾄﾞ
                ' The length quoted comes from txtCd.MaxLength, so the help stays in step with the
                ' edit box limit.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"

            ' The outer Case groups the three name columns, and the inner Select picks the
            ' sentence for each.
            Case enmCol.Nm1, enmCol.Km, enmCol.Rm        '商品名、カナ、略名
                Select Case PI_Col
                    Case enmCol.Nm1
                        ' The / operator is floating division in Visual Basic. A MaxLength of 40
                        ' gives "全角20文字、半角40文字", while an odd value such as 41 would show 20.5
                        ' full-width characters.
                        lblSetumei.Text = "【品名】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
                    Case enmCol.Km
                        lblSetumei.Text = "【カナ】全角" & txtKm.MaxLength / 2 & "文字、半角" & txtKm.MaxLength & "文字まで指定できます"
                    Case enmCol.Rm
                        lblSetumei.Text = "【略名】全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
                End Select

            ' Only the type name column has help; the type code column falls to Case Else and
            ' clears the label.
            Case enmCol.HinSyuCdNm           '商品種別コード
                lblSetumei.Text = "【商品種別】伝票の入力時に初期設定される商品種別を設定します"

            Case enmCol.SiyoKbn, enmCol.SiyoKbnNm       '使用区分、使用区分名
                lblSetumei.Text = "【使用区分】「使用しない」にすると伝票入力時や検索時に表示されません"

            Case enmCol.HinBnrCd1, enmCol.HinBnrNm1           '商品分類１コード、名
                ' The bracketed title comes from FK01.gstrHIN_BNR1 rather than a literal, so the
                ' label matches whatever category name FK01 holds; the next two cases do the same
                ' for categories 2 and 3.
                lblSetumei.Text = "【" & FK01.gstrHIN_BNR1 & "】必須入力です。帳票によっては商品分類ごとに出力・集計できます"

            Case enmCol.HinBnrCd2, enmCol.HinBnrNm2         '商品分類２コード、名
                lblSetumei.Text = "【" & FK01.gstrHIN_BNR2 & "】帳票によっては商品分類ごとに出力・集計できます"

            Case enmCol.HinBnrCd3, enmCol.HinBnrNm3         '商品分類３コード、名
                lblSetumei.Text = "【" & FK01.gstrHIN_BNR3 & "】帳票によっては商品分類ごとに出力・集計できます"

            Case enmCol.SeibiBnrCd, enmCol.SeibiBnrNm         '整備分類コード、名
                lblSetumei.Text = "【整備分類】この商品の整備分類です。検収入力や整備売上入力で整備内容に整備単価登録されている内容が初期表示されます"

            Case enmCol.GazoPath             '画像パス
                lblSetumei.Text = "【画像パス】この商品の画像ファイルのパスを指定してください"

            Case enmCol.Comment             '商品説明(コメント)
                lblSetumei.Text = "【コメント】この商品のメモを入力します"

            Case enmCol.KizaiFlNm             '機材タイプ
                lblSetumei.Text = "【機材タイプ】リストから選択してください。「車両」商品は自動車貸渡入力で指定できます"

            Case enmCol.ZaikoYouhiNm             '在庫要否
                lblSetumei.Text = "【在庫管理要否】この商品を在庫管理する場合は「必要」を選択してください"

            Case enmCol.TanpinFl, enmCol.TanpinFlNm         '単品管理フラグ
                lblSetumei.Text = "【単品管理】この商品を単品管理するかどうかを指定してください。在庫管理が必要な商品のみ単品管理できます。伝票で使用済みまたは単品登録されている場合は変更できません"

            Case enmCol.NouhinPrinFl, enmCol.NouhinPrinFlNm         '伝票印字
                lblSetumei.Text = "【伝票印刷】この商品を出荷案内書や納品書に印刷するかどうかを指定してください"

            Case enmCol.TaniNm            '単位
                ' The unit text limit is read from txtTaniNm in the same half-of-MaxLength way as
                ' the name columns.
                lblSetumei.Text = "【単位】全角" & txtTaniNm.MaxLength / 2 & "文字、半角" & txtTaniNm.MaxLength & "文字まで指定できます"

            Case enmCol.TaniJur             '単位重量
                lblSetumei.Text = "【単位重量】商品１つあたりの重量です"

            ' A range Case matches every enmCol value from HinKbn1 to HinKbn5 by number, so any
            ' column placed between them in the enum would also show this text.
            Case enmCol.HinKbn1 To enmCol.HinKbn5       '商品区分
                lblSetumei.Text = "【商品区分】半角1文字を指定できます。検索に利用できます"

            Case enmCol.JigyouRm             '事業所
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"

            Case enmCol.KngHsuFlNm             '金額内部区分
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"

            Case enmCol.KakerituYouhiNm             '掛率利用フラグ
                lblSetumei.Text = "【掛率使用要否】得意先マスタ、仕入先マスタの単価掛率を使用するかしないかを選択してください"

            Case enmCol.GenkaHouNm             '原価内部区分
                lblSetumei.Text = "【販売原価計算法】売上原価の計算方法をリストから選択してください"

            Case enmCol.TanaHouNm             '棚卸評価法
                lblSetumei.Text = "【棚卸評価法】在庫金額の計算方法をリストから選択してください。単品管理する商品は「在庫単価」を選択してください。単品管理する商品は帳簿在庫一覧表では単品マスタの在庫金額が単価に採用されます"

            Case enmCol.KazeiUriRm             '課税区分売上
                lblSetumei.Text = "【課税区分売上】商品の売上時の税率を設定している課税区分を設定します"

            Case enmCol.KazeiSirRm             '課税区分仕入
                lblSetumei.Text = "【課税区分仕入】商品の仕入時の税率を設定している課税区分を設定します"

            Case enmCol.JisyaTasyaFlNm       'Wレンタル品フラグ
                lblSetumei.Text = "【Ｗレンタル】商品をＷレンタル品として使用するかを設定して下さい。"

            Case enmCol.HosyoNissu      '保証日数
                lblSetumei.Text = "【保証日数】保証日数を設定します。0～99で設定してください。（月極日割の場合は0～27または30が有効となります。）"

            Case enmCol.IdleValidKbnNm      '遊休有効区分
                lblSetumei.Text = "【遊休有効区分】商品別に現場マスタで設定している遊休期間を有効/無効に設定することができます。"

            Case enmCol.SeibiNissu      '標準整備日数
                lblSetumei.Text = "【標準整備日数】返却後、整備にかかる日数を設定します。商品予定表で利用されます。0～99で設定してください。"

            Case enmCol.TokskCd, enmCol.TokskRm           '得意先１コード、名
                lblSetumei.Text = "【得意先】この商品の主得意先です。検索に利用できます"

            Case enmCol.SirskCd, enmCol.SirskRm           '仕入先コード、名
                lblSetumei.Text = "【仕入先】この商品の主仕入先です。検索に利用できます"

            Case enmCol.Bikou
                ' Each of the three remark columns reads its own edit box's MaxLength, but all
                ' three share the same 【備考】 title.
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"

            Case enmCol.Bikou2
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"

            Case enmCol.Bikou3
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"

            Case enmCol.SyokeihiFl             '諸経費区分
                lblSetumei.Text = "【諸経費区分】未払金管理を行う場合に発注伝票、仕入伝票で伝区が「諸経費」の場合に使用できる商品を登録します。ONにすると借方科目を指定できます。伝票で使用された後は変更できません"

            ' One sentence covers the debit account columns of all three accounting products, and
            ' the next groups do the same for the sub-account columns.
            Case enmCol.BugyoKariKmk, enmCol.DaijinKariKmk, enmCol.YayoiKariKmk     '借方科目
                lblSetumei.Text = "【借方科目】諸経費区分がONの場合に会計ソフトの科目を指定します"

            Case enmCol.KariHjoFl             '補助科目使用
                lblSetumei.Text = "【補助科目使用】諸経費区分がONの場合に使用できます。ONにすると借方科目の補助科目を指定できるようになります"

            Case enmCol.BugyoKariHjo, enmCol.DaijinKariHjo, enmCol.YayoiKariHjo     '借方補助科目
                lblSetumei.Text = "【補助科目】補助科目「使用する」ONの場合に会計ソフトの補助科目を指定します"

            ' Each unit-price column has its own sentence describing where that price is used as
            ' an initial value.
            Case enmCol.HgenTnkNuki
                lblSetumei.Text = "【[販売] 標準原価単価】受注伝票・売上伝票で種別=販売の場合、得意先で販売原価計算法に標準原価を選択していると原単価に初期設定されます。発注伝票・仕入伝票で種別=販売の場合、仕入で販売単価種類に標準原価を選択していると単価に初期設定されます"

            Case enmCol.HuriTnkNuki
                lblSetumei.Text = "【[販売] 標準売上単価】受注伝票・売上伝票で種別=販売の場合、得意先や仕入先で販売単価種類に標準売上単価を指定しているとこの単価が初期設定されます"

            Case enmCol.UriTnk1_Nuki
                lblSetumei.Text = "【[販売] 売上単価１】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価１を指定しているとこの単価が初期設定されます"

            Case enmCol.UriTnk2_Nuki
                lblSetumei.Text = "【[販売] 売上単価２】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価２を指定しているとこの単価が初期設定されます"

            Case enmCol.UriTnk3_Nuki
                lblSetumei.Text = "【[販売] 売上単価３】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価３を指定しているとこの単価が初期設定されます"

            Case enmCol.UriTnk4_Nuki
                lblSetumei.Text = "【[販売] 売上単価４】受注伝票・売上伝票で種別=販売の場合、得意先で販売単価種類に売上単価４を指定しているとこの単価が初期設定されます"

            Case enmCol.HsirTnkNuki
                lblSetumei.Text = "【[販売] 標準仕入単価】発注伝票・仕入伝票で種別=販売の場合、仕入先で販売単価種類に標準仕入単価を指定しているとこの単価が初期設定されます"

            Case enmCol.HgenTnkNukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_一括] 標準原価単価】種別=一括のとき、販売原価計算法で標準原価を選択していると原単価に初期設定されます。在庫一覧表などで棚卸評価法=標準原価の商品にこの単価が採用されます"

            Case enmCol.HuriTnkNukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_一括] 標準売上単価】種別=一括のとき、得意先マスタ、仕入先マスタで単価種類に標準売上単価を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk1_NukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_一括] 売上単価１】種別=一括のとき、得意先マスタで単価種類に売上単価１を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk2_NukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_一括] 売上単価２】種別=一括のとき、得意先マスタで単価種類に売上単価２を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk3_NukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_一括] 売上単価３】種別=一括のとき、得意先マスタで単価種類に売上単価３を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk4_NukiRent
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_一括] 売上単価４】種別=一括のとき、得意先マスタで単価種類に売上単価４を指定している場合この単価が初期設定されます"

            Case enmCol.HgenTnkNukiHi
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_日] 標準原価単価】日極の種別で、販売原価計算法で標準原価を選択していると原単価に初期設定されます。在庫一覧表などで棚卸評価法=標準原価の商品にこの単価が採用されます"

            Case enmCol.HuriTnkNukiHi
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_日] 標準売上単価】日極の種別で、得意先マスタ、仕入先マスタで単価種類に標準売上単価を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk1_NukiHi
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_日] 売上単価１】日極の種別で、得意先マスタで単価種類に売上単価１を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk2_NukiHi
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_日] 売上単価２】日極の種別で、得意先マスタで単価種類に売上単価２を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk3_NukiHi
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_日] 売上単価３】日極の種別で、得意先マスタで単価種類に売上単価３を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk4_NukiHi
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_日] 売上単価４】日極の種別で、得意先マスタで単価種類に売上単価４を指定している場合この単価が初期設定されます"

            Case enmCol.HgenTnkNukiTuki
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_月] 標準原価単価】月極の種別で、販売原価計算法で標準原価を選択していると原単価に初期設定されます。在庫一覧表などで棚卸評価法=標準原価の商品にこの単価が採用されます"

            Case enmCol.HuriTnkNukiTuki
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_月] 標準売上単価】月極の種別で、得意先マスタ、仕入先マスタで単価種類に標準売上単価を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk1_NukiTuki
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_月] 売上単価１】月極の種別で、得意先マスタで単価種類に売上単価１を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk2_NukiTuki
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_月] 売上単価２】月極の種別で、得意先マスタで単価種類に売上単価２を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk3_NukiTuki
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_月] 売上単価３】月極の種別で、得意先マスタで単価種類に売上単価３を指定している場合この単価が初期設定されます"

            Case enmCol.UriTnk4_NukiTuki
                lblSetumei.Text = "【[ﾚﾝﾀﾙ_月] 売上単価４】月極の種別で、得意先マスタで単価種類に売上単価４を指定している場合この単価が初期設定されます"

            Case enmCol.HgenTnkNukiKihon
                lblSetumei.Text = "【[基本] 標準原価単価】レンタル系の種別で、基本料の原単価に初期設定されます。"

            Case enmCol.HuriTnkNukiKihon
                lblSetumei.Text = "【[基本] 標準売上単価】レンタル系の種別で、得意先マスタで単価種類に標準売上単価を指定している場合この単価が基本料単価に初期設定されます"

            Case enmCol.UriTnk1_NukiKihon
                lblSetumei.Text = "【[基本] 売上単価１】レンタル系の種別で、得意先マスタで単価種類に売上単価１を指定している場合この単価が基本料単価に初期設定されます"

            Case enmCol.UriTnk2_NukiKihon
                lblSetumei.Text = "【[基本] 売上単価２】レンタル系の種別で、得意先マスタで単価種類に売上単価２を指定している場合この単価が基本料単価に初期設定されます"

            Case enmCol.UriTnk3_NukiKihon
                lblSetumei.Text = "【[基本] 売上単価３】レンタル系の種別で、得意先マスタで単価種類に売上単価３を指定している場合この単価が基本料単価に初期設定されます"

            Case enmCol.UriTnk4_NukiKihon
                lblSetumei.Text = "【[基本] 売上単価４】レンタル系の種別で、得意先マスタで単価種類に売上単価４を指定している場合この単価が基本料単価に初期設定されます"

            Case enmCol.MessonTnkNuki
                lblSetumei.Text = "【滅失・全損単価】受注入力または売上入力で種別=滅失・全損の場合にこの単価が初期設定されます"

            Case enmCol.MessonGenTnkNuki
                lblSetumei.Text = "【滅失・全損原単価】受注入力、売上入力、検収入力で種別=滅失・全損の場合にこの原単価が初期設定されます"

            Case enmCol.ZaikoTnkNuki
                lblSetumei.Text = "【在庫単価】在庫一覧表などで棚卸評価法＝在庫単価の商品に採用される単価です"

            ' Like the product-class range, these range Cases rely on the ten accessory code
            ' columns and the ten quantity columns each being consecutive in enmCol.
            Case enmCol.HinCd_Accessory_1 To enmCol.HinCd_Accessory_10
                lblSetumei.Text = "【付属品　商品ｺｰﾄﾞ】この商品を指定した時に同時に表示されます。（見積入力、受注入力、売上入力）"

            Case enmCol.Sur_Accessory_1 To enmCol.Sur_Accessory_10
                lblSetumei.Text = "【付属品　付属数ﾞ】この商品１つあたりの付属品数を指定します。付属品の数量として表示されます。（見積入力、受注入力、売上入力）"

            ' The audit columns (created, updated, entered by, update count) each get a short
            ' fixed description.
            Case enmCol.TrkYmd
                lblSetumei.Text = "【登録日時】登録日時です"
            Case enmCol.MntYmd
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case enmCol.Inpman
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case enmCol.Cnter
                lblSetumei.Text = "【更新回数】更新された回数です"

            ' Clearing the label for unlisted columns keeps help text from a previously selected
            ' column from staying on screen.
            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub

#End Region

End Class

' Builds the fixed value-and-label choice lists that this settings form uses, and loads any one of
' them into a combo box. MakeSentakuList rebuilds each list field in place. Most entries are
' literal pairs, while the sales and purchase tax-code lists come from the tax master returned by
' m_clsKazei. SetComboItem turns one list into combo items, keeping each label as the item text
' and each value in the item's Tag. A combo shows only what its list holds when SetComboItem runs,
' so the lists must be built before the combos are filled.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 選択値リストを作成する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeSentakuList()

        Dim llist As New List(Of MstDef.gtypValList)
        ' A single pair variable is reused for every entry, and its value and nm are overwritten
        ' before each Add.
        Dim ltypValList As MstDef.gtypValList
        Dim lstrKaisya As String
        Dim lcntList As List(Of MstDef.gtypValList)

        lstrKaisya = ""

        '＜内訳表示方法＞
        '一括税再計算を実行した課税の内訳表示方法を指定します。個別に内訳を変更した課税の内訳表示方法は
        '「明細設定」タブ上で変更できます。
        lcntList = m_listZeiSansyutu
        ' lcntList refers to the same List object as the field, so Clear and Add change the field
        ' itself. Clearing first means a repeated call rebuilds each list instead of appending
        ' duplicates.
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "一括税"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "調整税"
        lcntList.Add(ltypValList)

        '売上課税区分取得
        m_listKazeiUriCd.Clear()
        ' All four tax-code lists are emptied before the master read, so they hold only rows from
        ' this call.
        m_listHikazeiUriCd.Clear()
        m_listKazeiSirCd.Clear()
        m_listHikazeiSirCd.Clear()
        Dim ltypMst As New List(Of CLS_M01_Kazei.gtypKazeiHd)
        ' The master rows are read into ltypMst. An empty result leaves all four tax-code lists
        ' empty and the loop does nothing.
        m_clsKazei.GetMstLst(ltypMst, True, lstrKaisya, True)
        For i As Integer = 0 To ltypMst.Count - 1
            ' Rows are split by ZEIBUN: 1 feeds both sales lists, 2 feeds both purchase lists, and
            ' any other value is skipped. For example, rows with ZEIBUN 1, 2 and 0 give one entry
            ' in each sales list, one in each purchase list, and nothing for the third.
            If ltypMst(i).ZEIBUN = 1 Then
                ' The tax code becomes the stored value, and KAZEI_RM becomes the label shown.
                ltypValList.value = ltypMst(i).KAZEI
                ltypValList.nm = ltypMst(i).KAZEI_RM
                m_listKazeiUriCd.Add(ltypValList)
                ' The taxable and non-taxable lists receive the same entries here, so they start
                ' out identical.
                m_listHikazeiUriCd.Add(ltypValList)
            ElseIf ltypMst(i).ZEIBUN = 2 Then
                ltypValList.value = ltypMst(i).KAZEI
                ltypValList.nm = ltypMst(i).KAZEI_RM
                m_listKazeiSirCd.Add(ltypValList)
                m_listHikazeiSirCd.Add(ltypValList)
            End If
        Next

        '入力担当区分
        '見積書・請求書等作成時に、メニュー「ファイル」から「ダブル見積起票」「ダブル請求書起票」「ダブル納品書起票」「ダブルインボイス起票」を選択して帳票作成した場合の入力担当を
        '「マスター設定担当者」「ログイン担当者」のどちらにするかの設定項目です。
        lcntList = m_listInpTanKbn
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "マスター設定担当者"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "ログイン担当者"
        lcntList.Add(ltypValList)

        '得意先別商品単価
        '得意先別に商品単価を設定できる基幹システムをご利用で、ダブル請求書・インボイスの品番・単価入力時に参照するケースは、「得意先別商品単価を参照する」を選択してください。
        lcntList = m_listTokhinTankaKbn
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "使用しない"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "得意先別商品単価を使用する"
        lcntList.Add(ltypValList)

        '仕入先別商品単価
        '仕入先別に商品単価を設定できる基幹システムをご利用で、ダブル仕入先入出庫の品番・単価・重量入力時に参照するケースは、「仕入先別商品単価を参照する」を選択してください。
        lcntList = m_listSirhinTankaKbn
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "使用しない"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "仕入先別商品単価を使用する"
        lcntList.Add(ltypValList)
        '棚卸単位
        lcntList = m_listTanaSurKbn
        lcntList.Clear()
        ' This list starts at 1 rather than 0, so each stored value is the combo index plus one.
        ltypValList.value = 1
        ltypValList.nm = "数量"
        lcntList.Add(ltypValList)
        ltypValList.value = 2
        ltypValList.nm = "重量"
        lcntList.Add(ltypValList)
        ltypValList.value = 3
        ltypValList.nm = "長さ"
        lcntList.Add(ltypValList)

        '棚卸単価方法
        lcntList = m_listTanaHou
        lcntList.Clear()
        ltypValList.value = 1
        ltypValList.nm = "最終仕入"
        lcntList.Add(ltypValList)
        ' Values jump from 1 to 3, so a combo's selected index cannot stand in for the value:
        ' index 1 means value 3. Read the Tag set by SetComboItem instead.
        ltypValList.value = 3
        ltypValList.nm = "在庫単価"
        lcntList.Add(ltypValList)

        '原価方法
        lcntList = m_listGenkaHou
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "標準原価"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "最終仕入"
        lcntList.Add(ltypValList)

        '在庫更新時期
        lcntList = m_listZaikoKjn
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "伝票発行日"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "配達(入出荷)日"
        lcntList.Add(ltypValList)

        '経理初期表示（事業所）
        '経理の画面を立ち上げた時に、事業所コンボで表示する担当情報を指定します。
        lcntList = m_listKnskInitJigyou
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "絞り込みなし"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "ログイン担当者の事業所"
        lcntList.Add(ltypValList)

        '経理初期表示（売上商品）
        '売上商品で支払依頼を登録する際、経理の画面を立ち上げた時に、商品検索コンボで表示するデータを指定します。
        lcntList = m_listKnskInitUriHin
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "絞り込みなし"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "事業所で絞込み"
        lcntList.Add(ltypValList)
        ltypValList.value = 2
        ltypValList.nm = "得意先で絞込み"
        lcntList.Add(ltypValList)

        '経理初期表示（仕入商品）
        '仕入商品で支払依頼を登録する際、経理の画面を立ち上げた時に、商品検索コンボで表示するデータを指定します。
        lcntList = m_listKnskInitSirHin
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "絞り込みなし"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "事業所で絞込み"
        lcntList.Add(ltypValList)
        ltypValList.value = 2
        ltypValList.nm = "仕入先で絞込み"
        lcntList.Add(ltypValList)

        '小数桁数
        lcntList = m_listSyosuKeta
        lcntList.Clear()
        ' These values are string literals while other lists use numbers. With Option Strict Off,
        ' both kinds are converted implicitly to the declared type of value.
        ltypValList.value = "0"
        ltypValList.nm = "0"
        lcntList.Add(ltypValList)
        ltypValList.value = "1"
        ltypValList.nm = "1"
        lcntList.Add(ltypValList)
        ltypValList.value = "2"
        ltypValList.nm = "2"
        lcntList.Add(ltypValList)
        ltypValList.value = "3"
        ltypValList.nm = "3"
        lcntList.Add(ltypValList)
        ltypValList.value = "4"
        ltypValList.nm = "4"
        lcntList.Add(ltypValList)
        '数量端数処理
        lcntList = m_listSuruSinai
        lcntList.Clear()
        ltypValList.value = "0"
        ltypValList.nm = "しない"
        lcntList.Add(ltypValList)
        ltypValList.value = "1"
        ltypValList.nm = "する"
        lcntList.Add(ltypValList)

        ' Three levels with values 0 to 2, labelled as off, warning and error.
        lcntList = m_listCheck3Type
        lcntList.Clear()
        ltypValList.value = "0"
        ltypValList.nm = "しない"
        lcntList.Add(ltypValList)
        ltypValList.value = "1"
        ltypValList.nm = "警告"
        lcntList.Add(ltypValList)
        ltypValList.value = "2"
        ltypValList.nm = "エラー"
        lcntList.Add(ltypValList)


        lcntList = m_listHiwariTnkHasuHou
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "単価算出時"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "金額算出時"
        lcntList.Add(ltypValList)

        lcntList = m_listHosyoTourokusaki
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "得意先"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "商品"
        lcntList.Add(ltypValList)

        lcntList = m_listHosyoSeqKbnIni
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "出庫時"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "入庫時"
        lcntList.Add(ltypValList)
        ltypValList.value = 2
        ltypValList.nm = "不要"
        lcntList.Add(ltypValList)

        lcntList = m_listSiyouSuruSinai
        lcntList.Clear()
        ' Here 0 is the label for use and 1 for do not use, the reverse of the 0 and 1 order in
        ' the unit-price lists above.
        ltypValList.value = "0"
        ltypValList.nm = "使用する"
        lcntList.Add(ltypValList)
        ltypValList.value = "1"
        ltypValList.nm = "使用しない"
        lcntList.Add(ltypValList)


        lcntList = m_listSyukkaUriYmd
        lcntList.Clear()
        ltypValList.value = "0"
        ltypValList.nm = "開始日"
        lcntList.Add(ltypValList)
        ltypValList.value = "1"
        ltypValList.nm = "配達日"
        lcntList.Add(ltypValList)

        'FB入金明細フォーマット初期表示
        lcntList = m_listFbNyukinFormat
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "入出金明細"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "振込入金明細"
        lcntList.Add(ltypValList)

        'FB入金明細検索方法初期表示
        lcntList = m_listFbNyukinSearch
        lcntList.Clear()
        ltypValList.value = 0
        ltypValList.nm = "振込依頼人名"
        lcntList.Add(ltypValList)
        ltypValList.value = 1
        ltypValList.nm = "口座情報"
        lcntList.Add(ltypValList)
    End Sub

    ''' <summary>
    ''' 選択値コンボ設定
    ''' </summary>
    ''' <param name="PI_List"></param>
    ''' <param name="PO_Cbo"></param>
    ''' <remarks></remarks>
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)

        Dim i As Integer

        '選択値数でループ
        PO_Cbo.Items.Clear()
        ' Items are added in list order, so item index i matches PI_List(i). An empty list leaves
        ' the combo cleared with no items.
        For i = 0 To PI_List.Count - 1

            '表示名を追加
            PO_Cbo.Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem(PI_List(i).nm, "", ContentAlignment.MiddleLeft, False, True)))
            '値を保持
            PO_Cbo.Items(PO_Cbo.Items.Count - 1).Tag = PI_List(i).value

        Next i

    End Sub

End Class

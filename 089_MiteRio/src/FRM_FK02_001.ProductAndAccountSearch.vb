' Builds and runs lookup queries against four masters (delivery destinations under alias NN,
' products under HN, the TY table and accounts under KO), and handles the form's search-mode
' radios, clear button and grid events. bgWorker_DoWork moves onto the UI thread, splits txtAimai
' into tokens and picks a wildcard from cboBasyo. It then copies the start-up mode and base SQL
' into gintFK02-style globals and dispatches by mode to one Search method. That method appends AND
' conditions and an ORDER BY to the base SQL and fills m_ds through gcnnMain.ExecuteAdapter.
' m_Aimai, set by the radios, decides which column each token is matched against, and every error
' ends as a message box rather than an exception to the caller.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEngine
Imports GrapeCity.Win.Coordinates


Partial Public Class FRM_FK02_001
    Inherits Form

    '内部変数----------------------------------------------------


    '検索処理(納入先)
    Private Sub SearchNounyu(ByRef PI_Bassui() As String)

        ' Builds the delivery-destination query from gstrFK02_Sql, the form's filters and the
        ' tokens in PI_Bassui, then fills m_ds. A database failure or exception is turned into
        ' strMessage and shown in Finally.
        Dim Com01Ret As Com01Def.Com01Err          'DB処理用戻り値
        Dim strSqlWhere As String = ""        'Where条件
        Dim I As Integer                      'ループカウンタ
        Dim strSqlKanaWhere As String         'Where条件 カナ部分
        Dim strMessage As String              '表示メッセージ

        Dim c_Sql_Top As String

        Dim strSql As String = ""

        strMessage = ""

        Try
            '---------------------------
            '抽出条件作成
            '---------------------------

            If gintFK02_Top = 0 Then
                ' NN.* is followed by a comma, so the base SQL appended after it must start with
                ' further select columns. A limit of 0 means no TOP; with gintFK02_Top = 50 the
                ' prefix is "SELECT TOP 50 NN.*, ".
                c_Sql_Top = "SELECT NN.*, "      'TOP無指定は全件表示
            Else
                c_Sql_Top = "SELECT TOP " & gintFK02_Top & " NN.*, "  'TOP数件表示
            End If


            '得意先
            If txtBassui1_Cd.Text <> "" Then
                ' Every condition starts with AND, so the base SQL must already end inside a WHERE
                ' clause. Doubling single quotes keeps the typed code inside its quoted literal.
                strSqlWhere = strSqlWhere & " AND (NN.TOKSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
            End If

            '事業所
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' A selected office also matches rows whose office code is empty, so rows with
                    ' no office stay in the result. A selected item whose Tag is empty adds no
                    ' filter.
                    strSqlWhere = strSqlWhere & " AND (NN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR NN.JIGYOU_CD = '')"
                Else
                End If
            End If

            '判断モードにより選択
            Select Case m_Aimai
                ' Each non-empty token adds its own AND, so every token must match, and empty
                ' tokens are skipped. With m_TopWiidCard "%" and tokens {"12","5"} this gives
                ' NOUNYU_CD LIKE '%12%' AND NOUNYU_CD LIKE '%5%'. With "" both become prefix
                ' matches such as '12%'.
                Case enmAimai.Cd
                    'コード
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (NN.NOUNYU_CD LIKE '" & m_TopWiidCard & Com06_ForSql(strCd, False) & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    'カナ
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            ' Both sides are lowered and compared under a kana-sensitive collation
                            ' (KS), so hiragana and katakana are not treated as equal in this
                            ' search.
                            strSqlWhere = strSqlWhere & " AND (LOWER(NN.NOUNYU_KM) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strCd, False) & "%') COLLATE Japanese_CI_AS_KS ) "
                        End If
                    Next
                Case enmAimai.Nm
                    '名称
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            ' A name token matches when it is found in either name column; the OR
                            ' is bracketed so it stays inside this token's AND.
                            strSqlWhere = strSqlWhere & " AND ((LOWER(NN.NOUNYU_NM1) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strCd, False) & "%') COLLATE Japanese_CI_AS_KS ) OR " & _
                                                                        "(LOWER(NN.NOUNYU_NM2) LIKE LOWER('" & m_TopWiidCard & Com06_ForSql(strCd, False) & "%') COLLATE Japanese_CI_AS_KS ))"

                        End If
                    Next
            End Select
            '検索カナ名称指定
            If m_kensakuKana.Length > 0 Then
                ' Preset kana prefixes are ORed together and the whole group is ANDed onto the
                ' other conditions, always as a prefix match without m_TopWiidCard. For {"ア","カ"}
                ' the result is AND ( (NN.NOUNYU_KM LIKE 'ア%' ...) OR (NN.NOUNYU_KM LIKE 'カ%' ...)
                ' ).
                strSqlKanaWhere = ""

                For I = 0 To m_kensakuKana.Length - 1
                    If I = 0 Then
                        strSqlKanaWhere = " (NN.NOUNYU_KM LIKE '" & Replace(m_kensakuKana(I), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    Else
                        strSqlKanaWhere = strSqlKanaWhere & " OR (NN.NOUNYU_KM LIKE '" & Replace(m_kensakuKana(I), "'", "''") & "%' COLLATE Japanese_CI_AS_KS ) "
                    End If
                Next
                strSqlWhere = strSqlWhere & " AND (" & strSqlKanaWhere & ") "

            End If

            strSql = c_Sql_Top & gstrFK02_Sql & strSqlWhere

            ' cboSortKey index 1 sorts by kana name and any other index by code; cboSortType index
            ' 1 gives DESC and any other index ASC.
            If cboSortKey.SelectedIndex = 1 Then
                '指定順 　納入先名カナ順
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSql = strSql & "ORDER BY NN.NOUNYU_KM DESC"
                Else
                    '昇順
                    strSql = strSql & "ORDER BY NN.NOUNYU_KM ASC"
                End If
            Else
                '指定順 　納入先コード順 
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSql = strSql & "ORDER BY NN.NOUNYU_CD DESC"
                Else
                    '昇順
                    strSql = strSql & "ORDER BY NN.NOUNYU_CD ASC"
                End If
            End If

            '納入先マスタ読込
            Com01Ret = gcnnMain.ExecuteAdapter(strSql, m_ds, "")

            ' Ok and Inv are both accepted, so only other results count as a read failure. Exit
            ' Sub still runs Finally, which is where the message is shown.
            If Com01Ret <> Com01Def.Com01Err.Ok And Com01Ret <> Com01Def.Com01Err.Inv Then
                strMessage = "納入先マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            '検索------------------------------------------------------------------------------
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message adds this form's
            ' type name and this method's name to the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMessage = ex.Message &
                       vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString &
                       vbCrLf & st.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '検索処理(商品)
    Private Sub SearchHin(ByRef PI_Bassui() As String)

        ' Follows the same flow as the delivery search against HN columns, with extra filters for
        ' the linked partner, three classification codes and the product-type radios. General
        ' items exclude any code listed as KANSEIHIN_CD in M59_KOUSEI_HIN_H for company gstrKaiCd.
        ' Component and set modes test KO.KOUSEIHIN_FL for 1 or 2, so the base SQL must provide
        ' alias KO. With no radio checked, no type filter is added.
        Dim Com01Ret As Com01Def.Com01Err          'DB処理用戻り値
        Dim strSqlWhere As String = ""        'Where条件
        Dim I As Integer                      'ループカウンタ
        Dim strSqlKanaWhere As String         'Where条件 カナ部分
        Dim strMessage As String              '表示メッセージ

        Dim c_Sql_Top As String

        Dim strSql As String = ""

        strMessage = ""

        Try
            '---------------------------
            '抽出条件作成
            '---------------------------

            If gintFK02_Top = 0 Then
                ' No columns are written here, unlike the delivery search, so the base SQL must
                ' begin with its own select list.
                c_Sql_Top = "SELECT "      'TOP無指定は全件表示
            Else
                c_Sql_Top = "SELECT TOP " & gintFK02_Top & " "  'TOP数件表示
            End If


            'バスコン付随項目
            If lblBassui1.Text = "" Then
                'バスコン付随項目なし
            Else
                ' The label text decides which partner column txtBassui1_Cd filters: 得意先 uses
                ' TOKSK_CD and 仕入先 uses SIRSK_CD. Any other non-empty label adds nothing.
                If lblBassui1.Text = "得意先" Then
                    If txtBassui1_Cd.Text <> "" Then
                        strSqlWhere = strSqlWhere & " AND (HN.TOKSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
                    End If
                ElseIf lblBassui1.Text = "仕入先" Then
                    If txtBassui1_Cd.Text <> "" Then
                        strSqlWhere = strSqlWhere & " AND (HN.SIRSK_CD = '" & Replace(txtBassui1_Cd.Text, "'", "''") & "')"
                    End If
                End If
            End If


            '事業所
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    strSqlWhere = strSqlWhere & " AND (HN.JIGYOU_CD = '" & cboJigyou.SelectedItem.Tag.ToString & "' OR HN.JIGYOU_CD = '')"
                Else
                End If
            End If

            '品分類1
            If txtHinBnrCd1.Text <> "" Then
                ' Each classification box filters by exact match and only when filled; filled
                ' boxes combine with AND.
                strSqlWhere = strSqlWhere & " AND (HN.HIN_BNR_CD1 = '" & Replace(txtHinBnrCd1.Text, "'", "''") & "')"
            End If
            '品分類2
            If txtHinBnrCd2.Text <> "" Then
                strSqlWhere = strSqlWhere & " AND (HN.HIN_BNR_CD2 = '" & Replace(txtHinBnrCd2.Text, "'", "''") & "')"
            End If
            '品分類3 
            If txtHinBnrCd3.Text <> "" Then
                strSqlWhere = strSqlWhere & " AND (HN.HIN_BNR_CD3 = '" & Replace(txtHinBnrCd3.Text, "'", "''") & "')"
            End If
            '品対象選択
            If radHinTaisyoIppan.Checked = True Then
                '一般品のみ
                strSqlWhere = strSqlWhere & " AND HN.HIN_CD NOT IN (SELECT KANSEIHIN_CD FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = '" & gstrKaiCd & "') "
            ElseIf radHinTaisyoKousei.Checked = True Then
                '構成品のみ
                strSqlWhere = strSqlWhere & " AND KO.KOUSEIHIN_FL = 1 "
            ElseIf radHinTaisyoSet.Checked = True Then
                'セット品のみ
                strSqlWhere = strSqlWhere & " AND KO.KOUSEIHIN_FL = 2 "
            End If

            '判断モードにより選択
            Select Case m_Aimai
                Case enmAimai.Cd
                    'コード
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            ' Product tokens have their quotes doubled with Replace rather than
                            ' passed through Com06_ForSql.
                            strSqlWhere = strSqlWhere & " AND (HN.HIN_CD LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    'カナ
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            ' Japanese_CI_AS is case-insensitive and, lacking KS,
                            ' kana-insensitive, so here a hiragana token can match katakana text,
                            ' unlike the delivery search.
                            strSqlWhere = strSqlWhere & " AND (HN.HIN_KM LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%' COLLATE Japanese_CI_AS) "
                        End If
                    Next
                Case enmAimai.Nm
                    '名称
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (HN.HIN_NM LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%' COLLATE Japanese_CI_AS) "
                        End If
                    Next
            End Select
            '検索カナ名称指定
            If m_kensakuKana.Length > 0 Then
                strSqlKanaWhere = ""

                For I = 0 To m_kensakuKana.Length - 1
                    If I = 0 Then
                        ' Preset kana prefixes are ORed as in the delivery search, here on HIN_KM
                        ' under the kana-insensitive collation.
                        strSqlKanaWhere = " (HN.HIN_KM LIKE '" & Replace(m_kensakuKana(I), "'", "''") & "%' COLLATE Japanese_CI_AS) "
                    Else
                        strSqlKanaWhere = strSqlKanaWhere & " OR (HN.HIN_KM LIKE '" & Replace(m_kensakuKana(I), "'", "''") & "%' COLLATE Japanese_CI_AS) "
                    End If
                Next
                strSqlWhere = strSqlWhere & " AND (" & strSqlKanaWhere & ") "

            End If

            strSql = c_Sql_Top & gstrFK02_Sql & strSqlWhere

            If cboSortKey.SelectedIndex = 1 Then
                '指定順 　商品名カナ順
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSql = strSql & "ORDER BY HN.HIN_KM DESC"
                Else
                    '昇順
                    strSql = strSql & "ORDER BY HN.HIN_KM ASC"
                End If
            Else
                '指定順 　商品コード順 
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSql = strSql & "ORDER BY HN.HIN_CD DESC"
                Else
                    '昇順
                    strSql = strSql & "ORDER BY HN.HIN_CD ASC"
                End If
            End If

            '商品マスタ読込
            Com01Ret = gcnnMain.ExecuteAdapter(strSql, m_ds, "")

            If Com01Ret <> Com01Def.Com01Err.Ok And Com01Ret <> Com01Def.Com01Err.Inv Then
                strMessage = "商品マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            ' Only in multi-select product mode, m_dtHinMulti is created once from the first table
            ' of m_ds, copying its columns but not its rows, plus a KANRI_NO column. Later
            ' searches find it already set and leave it and its rows untouched.
            If m_iniFK02Mode = FK02.FK02Mode.Hin_Multi Then
                '構成品入力用　複数商品選択時、商品マスタと同じテーブルを用意
                If m_dtHinMulti Is Nothing Then
                    Dim DsColumn As DataColumn
                    m_dtHinMulti = m_ds.Tables(0).Clone
                    DsColumn = m_dtHinMulti.Columns.Add("KANRI_NO", Type.GetType("System.String"))  'NULLが取れない為文字列型にする
                End If
            End If

            '検索------------------------------------------------------------------------------
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMessage = ex.Message &
                       vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString &
                       vbCrLf & st.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '検索処理(摘要)
    Private Sub SearchTekiyou(ByRef PI_Bassui() As String)


        ' Only code and name modes add token filters here. In kana mode the tokens are ignored,
        ' and the query returns every row the base SQL and TOP allow. No partner, office or
        ' kana-prefix filters apply to this table.
        Dim Com01Ret As Com01Def.Com01Err          'DB処理用戻り値
        Dim strSqlWhere As String = ""        'Where条件
        Dim strMessage As String              '表示メッセージ

        Dim c_Sql_Top As String
        Dim strSql As String = ""

        strMessage = ""

        Try
            '---------------------------
            '抽出条件作成
            '---------------------------


            If gintFK02_Top = 0 Then
                c_Sql_Top = "SELECT "      'TOP無指定は全件表示
            Else
                c_Sql_Top = "SELECT TOP " & gintFK02_Top & " "  'TOP数件表示
            End If


            '判断モードにより選択
            Select Case m_Aimai
                Case enmAimai.Cd
                    'コード
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (TY.TEKI_CD LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%') "
                        End If
                    Next
                Case enmAimai.Nm
                    '名称
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (TY.TEKI_NM LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%' COLLATE Japanese_CI_AS)"
                        End If
                    Next
            End Select
            '検索カナ名称指定なし

            strSql = c_Sql_Top & gstrFK02_Sql & strSqlWhere

            ' This sort ignores cboSortKey and always uses TEKI_CD; cboSortType index 1 gives
            ' DESC.
            If cboSortType.SelectedIndex = 1 Then
                strSql = strSql & "ORDER BY TY.TEKI_CD DESC"
            Else
                strSql = strSql & "ORDER BY TY.TEKI_CD ASC"
            End If

            '摘要マスタ読込
            Com01Ret = gcnnMain.ExecuteAdapter(strSql, m_ds, "")

            If Com01Ret <> Com01Def.Com01Err.Ok And Com01Ret <> Com01Def.Com01Err.Inv Then
                strMessage = "口座マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            '検索------------------------------------------------------------------------------
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMessage = ex.Message &
                       vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString &
                       vbCrLf & st.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '検索処理(口座)
    Private Sub SearchKoza(ByRef PI_Bassui() As String)


        ' In the account search, code and name tokens have their quotes doubled with Replace, and
        ' the name match uses Japanese_CI_AS. The kana token on KANAMEIGI goes through
        ' Com06_ForSql and carries no COLLATE, so it follows the column's own collation.
        Dim Com01Ret As Com01Def.Com01Err          'DB処理用戻り値
        Dim strSqlWhere As String = ""        'Where条件
        Dim strMessage As String              '表示メッセージ

        Dim c_Sql_Top As String
        Dim strSql As String = ""

        strMessage = ""

        Try
            '---------------------------
            '抽出条件作成
            '---------------------------

            If gintFK02_Top = 0 Then
                c_Sql_Top = "SELECT "      'TOP無指定は全件表示
            Else
                c_Sql_Top = "SELECT TOP " & gintFK02_Top & " "  'TOP数件表示
            End If


            '判断モードにより選択
            Select Case m_Aimai
                Case enmAimai.Cd
                    'コード
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (KO.KOZA_CD LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%') "
                        End If
                    Next
                Case enmAimai.Km
                    'カナ
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (KO.KANAMEIGI LIKE '" & m_TopWiidCard & Com06_ForSql(strCd, False) & "%') "
                        End If
                    Next
                Case enmAimai.Nm
                    '名称
                    For Each strCd As String In PI_Bassui
                        If strCd <> "" Then
                            strSqlWhere = strSqlWhere & " AND (KO.KOZA_NM LIKE '" & m_TopWiidCard & Replace(strCd, "'", "''") & "%' COLLATE Japanese_CI_AS)"
                        End If
                    Next
            End Select
            '検索カナ名称指定なし

            strSql = c_Sql_Top & gstrFK02_Sql & strSqlWhere

            ' cboSortKey index 1 sorts by KANAMEIGI and any other index by KOZA_CD, in the
            ' direction chosen by cboSortType.
            If cboSortKey.SelectedIndex = 1 Then
                '指定順 　口座名カナ順
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSql = strSql & "ORDER BY KO.KANAMEIGI DESC"
                Else
                    '昇順
                    strSql = strSql & "ORDER BY KO.KANAMEIGI ASC"
                End If
            Else
                '指定順 　口座コード順 
                If cboSortType.SelectedIndex = 1 Then
                    '降順
                    strSql = strSql & "ORDER BY KO.KOZA_CD DESC"
                Else
                    '昇順
                    strSql = strSql & "ORDER BY KO.KOZA_CD ASC"
                End If
            End If

            '口座マスタ読込
            Com01Ret = gcnnMain.ExecuteAdapter(strSql, m_ds, "")

            If Com01Ret <> Com01Def.Com01Err.Ok And Com01Ret <> Com01Def.Com01Err.Inv Then
                strMessage = "口座マスタの読み込みに失敗しました。"
                Exit Sub
            End If

            '検索------------------------------------------------------------------------------
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMessage = ex.Message &
                       vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString &
                       vbCrLf & st.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    'コードラジオクリック時
    Private Sub radBassuiCd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiCd.CheckedChanged

        ' The handler reads neither sender nor Checked; the guard means an event for the mode
        ' already in force changes nothing. Only a real switch clears the search text and takes
        ' the IME setting from gusrEditerCharSet_MstCd.
        If m_Aimai <> enmAimai.Cd Then
            m_Aimai = enmAimai.Cd
            txtAimai.Text = ""
            txtAimai.ImeMode = gusrEditerCharSet_MstCd.ImeMode
        End If

    End Sub

    'カナラジオクリック時
    Private Sub radBassuiKm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiKm.CheckedChanged

        If m_Aimai <> enmAimai.Km Then
            ' Kana mode switches the box to half-width katakana input.
            m_Aimai = enmAimai.Km
            txtAimai.Text = ""
            txtAimai.ImeMode = ImeMode.KatakanaHalf
        End If

    End Sub

    '名称ラジオクリック時
    Private Sub radBassuiNm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBassuiNm.CheckedChanged

        If m_Aimai <> enmAimai.Nm Then
            ' Name mode switches the box to hiragana input.
            m_Aimai = enmAimai.Nm
            txtAimai.Text = ""
            txtAimai.ImeMode = ImeMode.Hiragana
        End If

    End Sub

    'クリアボタン押下時処理
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click

        ' cboJigyou must hold at least one item. The mode radios, sort combos, product filters and
        ' grid contents are left as they are.
        cboJigyou.SelectedIndex = 0


        txtAimai.Text = ""

        '顧客レコード初期化
        txtBassui1_Cd.Text = ""
        ' The partner code and its name label are cleared together.
        lblBassui1_Rm.Text = ""

    End Sub
    'セル ダブルクリック
    Private Sub spdMain_CellDoubleClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' A double-click on a data cell does the same as OK. Both arguments are Nothing, so
        ' btnOk_Click must not use them.
        If Not e.ColumnHeader Then
            btnOk_Click(Nothing, Nothing)
        End If
    End Sub
    'スプレッドにフォーカスが入った時
    Private Sub spdMain_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles spdMain.Enter
    End Sub

    ''' <summary>
    ''' Entering a cell reuses the checkbox handler with Nothing for both arguments, so that handler
    ''' must work without sender or e.
    ''' </summary>
    Private Sub spdMain_EnterCell(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell
        chkShowSyosai_CheckedChanged(Nothing, Nothing)
    End Sub
    'スプレッドからフォーカスが外れた時
    Private Sub spdMain_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spdMain.Leave

    End Sub
    ''' <summary>
    ''' The whole body runs through Me.Invoke, which blocks the worker thread until the UI thread
    ''' has finished it. As a result, the searches read controls and show message boxes on the UI
    ''' thread.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        Dim intLoop As Integer
        Dim strCodeBuff As String()
        Dim strMessage As String = ""              '表示メッセージ

        Me.Invoke(New MethodInvoker(Sub()
        Try
            '検索処理初期化----------------------------------
            e.Result = -255           '　エラーバッファ初期化
            intLoop = -255 　　　　　'　読込件数初期化
            '検索処理初期化----------------------------------


            '検索値をスペース区切りで分割
            strCodeBuff = Split(txtAimai.Text, " ")
            ' cboBasyo index 0 puts "%" before every token so it may match anywhere in the column.
            ' Any other index leaves it empty, so tokens match only at the start.
            If cboBasyo.SelectedIndex = 0 Then
                'コード検索先頭一致選択時
                m_TopWiidCard = "%"
            Else
                '前方一致
                m_TopWiidCard = ""
            End If


            ' These globals must be set before dispatch, because each Search method builds on
            ' gstrFK02_Sql.
            genmFK02_Mode = m_iniFK02Mode   '画面起動時に設定されたモード
            gstrFK02_Sql = m_iniSql         '画面起動時に設定されたSQL
            '検索実処理
            Select Case genmFK02_Mode
                Case FK02.FK02Mode.Toksk
                    SearchToksk(strCodeBuff)
                Case FK02.FK02Mode.Toksk_2

                Case FK02.FK02Mode.Seqsk
                    SearchSeqsk(strCodeBuff)
                Case FK02.FK02Mode.Genba
                    SearchGenba(strCodeBuff)
                Case FK02.FK02Mode.Sirsk
                    SearchSirsk(strCodeBuff)
                Case FK02.FK02Mode.Sihsk
                    SearchSihsk(strCodeBuff)
                Case FK02.FK02Mode.Nounyu
                    SearchNounyu(strCodeBuff)
                Case FK02.FK02Mode.Hin, FK02.FK02Mode.Hin_Multi
                    SearchHin(strCodeBuff)
                Case FK02.FK02Mode.Tekiyou
                    SearchTekiyou(strCodeBuff)
                Case FK02.FK02Mode.Koza
                    SearchKoza(strCodeBuff)
                Case FK02.FK02Mode.Tanto
                Case FK02.FK02Mode.Buka
                Case FK02.FK02Mode.Jigyou
                Case FK02.FK02Mode.Souko
                Case FK02.FK02Mode.TokskBnr
                Case FK02.FK02Mode.SirskBnr
                Case FK02.FK02Mode.HinBnr1
                Case FK02.FK02Mode.HinBnr2
                Case FK02.FK02Mode.HinBnr3
                Case FK02.FK02Mode.Kaisyu
                Case FK02.FK02Mode.MitTekiyo
                Case FK02.FK02Mode.SeibiBnr
            End Select

        Catch ex As Exception
            ' The Search methods catch their own exceptions, so this handler sees only errors from
            ' splitting, copying the mode or dispatching. Frame 0 here is the anonymous Sub passed
            ' to Invoke.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMessage = ex.Message &
                       vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString &
                       vbCrLf & st.GetMethod().Name
        Finally
            If strMessage <> "" Then
                MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        End Sub))

    End Sub

    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
    End Sub

End Class

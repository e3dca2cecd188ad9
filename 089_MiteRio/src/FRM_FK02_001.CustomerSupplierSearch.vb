Option Explicit On

Partial Public Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------------------------------------------------------'
    '   定数/変数定義部
    '-----------------------------------------------------------------------------------------------------------------------------------'


#Region "得意先・現場マスタの検索"

    '''-----------------------------------------------------------------------------------------------------------------------------------'
    ''' <summary>      
    ''' 得意先・現場マスタの検索
    ''' </summary>
    ''' <param name="PI_Bassui">コード検索文字列</param>
    '''-----------------------------------------------------------------------------------------------------------------------------------'
    Private Sub SearchToksk(ByRef PI_Bassui() As String)

        ' WW_SqlWhere gathers the filter fragments in the order they are added below. PI_Bassui is
        ' only read by the loops, never reassigned, even though it is passed ByRef.
        Dim WW_SqlWhere As String = ""
        Dim WW_Bassui As String
        Dim WW_Err_MSG As String = ""
        Dim WW_SqlStr As String = ""
        Dim WW_SqlStr2 As String = ""
        ' WW_Err_Sw receives the result code from ExecuteAdapter and is tested only against Ok and
        ' Inv.
        Dim WW_Err_Sw As Com01Def.Com01Err
        Dim WW_KETA As Integer

        ' WW_Err_MSG also serves as the outcome flag: the Finally block shows a box only when it
        ' is non-empty, so it must stay empty on the success path.
        WW_Err_MSG = ""

        Try

            ' With gintFK02_Top set to 100, for example, the prefix becomes "SELECT TOP 100 TK.*,
            ' ". Any non-zero value is written into the TOP clause as it stands.
            If FK02.gintFK02_Top = 0 Then
                WW_SqlStr2 &= "SELECT TK.*, "
            Else
                ' gintFK02_Top of 0 means no row limit. The select list ends in ", ", so
                ' FK02.gstrFK02_Sql must go on with more columns and the FROM, and must end in a
                ' WHERE condition because every filter below starts with " AND".
                WW_SqlStr2 &= "SELECT TOP " & FK02.gintFK02_Top & " TK.*, "
            End If

            '事業場指定が入っていれば、SQL文のWHERE区に追加
            If cboJigyou.SelectedItem IsNot Nothing Then
                ' No selection and a selected item with an empty Tag both leave the business-unit
                ' filter out, so every unit's rows can come back.
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' Rows with an empty JIGYOU_CD stay in every business-unit search; a Tag of ""
                    ' means no unit filter.
                    WW_SqlWhere &= " AND (TK.JIGYOU_CD = '" & (cboJigyou.SelectedItem.Tag.ToString) & "' OR TK.JIGYOU_CD = '')"
                End If
            End If

            '電話番号指定が入っていたら追加
            If txtTel.Text.Trim.Replace("-", "") <> "" Then
                ' Hyphens are stripped from both the input and TELNO, and the match may sit
                ' anywhere in the number: input "03-12" becomes '%0312%', which matches
                ' "03-1234-5678".
                WW_SqlWhere &= " AND (REPLACE(TK.TELNO,'-','') LIKE '%" & txtTel.Text.Trim.Replace("-", "").Replace("'", "''") & "%')"
            End If

            ' Each non-empty term is ANDed, so a row must match all terms on the same column.
            ' m_TopWiidCard goes before each term and '%' follows it; '%' and '_' typed by the
            ' user still act as wildcards because only quotes are doubled.
            Select Case m_Aimai
                ' m_Aimai picks the one column that the PI_Bassui terms are matched against. A
                ' value other than these three cases adds no term filter at all.
                Case enmAimai.Cd
                    'コードの場合
                    For Each WW_Bassui In PI_Bassui
                        ' Empty terms are skipped, so an array of only empty strings adds nothing.
                        ' A Nothing entry compares equal to "" in Visual Basic and is skipped too.
                        ' With m_TopWiidCard "%" and terms {"A1", "", "B"}, two fragments result,
                        ' LIKE '%A1%' and LIKE '%B%', and a code must contain both.
                        If WW_Bassui <> "" Then
                            ' No COLLATE here, so code matching follows the column's own
                            ' collation.
                            WW_SqlWhere &= " AND (TK.TOKSK_CD LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%') "
                        End If
                    Next

                ' Kana terms go against TOKSK_KM with the same one-AND-per-term rule as codes.
                Case enmAimai.Km
                    '名カナの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Japanese_CI_AS carries no _KS or _WS, so hiragana and katakana, and
                            ' half-width and full-width forms, compare equal, and case is ignored.
                            WW_SqlWhere &= " AND (TK.TOKSK_KM LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS ) "
                        End If
                    Next

                ' Each term builds one bracketed OR pair, so the AND between terms is not split by
                ' OR precedence.
                Case enmAimai.Nm
                    '名略称の場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Each term may match either NM1 or NM2, but every term must match one
                            ' of them.
                            WW_SqlWhere &= " AND ((TK.TOKSK_NM1 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS)" _
                                         & " OR (TK.TOKSK_NM2 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS))"
                        End If
                    Next

            End Select

            '複数あいまい検索
            If m_kensakuKana.Length > 0 Then
                ' WW_SqlStr is borrowed here to build the OR group. It is overwritten with the
                ' full statement afterwards, so this text reaches the query only through
                ' WW_SqlWhere.
                WW_SqlStr = ""
                ' The loop joins m_kensakuKana entries with OR. For {"ア", "カ"} the group is
                ' (TOKSK_KM LIKE 'ア%') OR (TOKSK_KM LIKE 'カ%'), so a row passes if its kana starts
                ' with either one. No m_TopWiidCard is added, so these are always prefix matches.
                For WW_KETA = 0 To m_kensakuKana.Length - 1
                    ' Only the first entry lacks the leading OR. Empty entries are not skipped
                    ' here: an empty entry becomes LIKE '%', which lets any row with a non-null
                    ' kana through the whole group.
                    If WW_KETA = 0 Then
                        WW_SqlStr &= " (TK.TOKSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    Else
                        WW_SqlStr &= " OR (TK.TOKSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    End If
                Next

                ' The OR group gets its own parentheses, so it stays one condition ANDed with the
                ' code, phone and business-unit filters. An empty m_kensakuKana adds no group.
                WW_SqlWhere &= " AND (" & WW_SqlStr & ") "
            End If

            'SQL文完成
            WW_SqlStr = WW_SqlStr2 & FK02.gstrFK02_Sql & WW_SqlWhere

            'ｿｰﾄ
            If cboSortKey.SelectedIndex = 1 Then
                ' cboSortKey index 1 sorts by kana; any other index, including -1 for no
                ' selection, sorts by code. cboSortType index 1 means DESC and anything else means
                ' ASC. The ORDER BY text has no leading space, so the text before it must end in a
                ' space or ')'. Every filter fragment here does, and with no filter the end of
                ' FK02.gstrFK02_Sql must.
                If cboSortType.SelectedIndex = 1 Then
                    WW_SqlStr &= "ORDER BY TK.TOKSK_KM DESC"
                Else
                    WW_SqlStr &= "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WW_SqlStr &= "ORDER BY TK.TOKSK_CD DESC"
                Else
                    WW_SqlStr &= "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If


            'SQL文の実行
            WW_Err_Sw = FK01.gcnnMain.ExecuteAdapter(WW_SqlStr, m_ds, "")

            ' Inv is accepted alongside Ok; only other result codes count as a read failure.
            If WW_Err_Sw <> Com01Def.Com01Err.Ok And _
               WW_Err_Sw <> Com01Def.Com01Err.Inv Then

                ' Only this branch and the Catch set WW_Err_MSG, so they are the only two paths
                ' that lead to the message box.
                WW_Err_MSG = "得意先・現場マスタの読み込みに失敗しました。"
                ' Exit Sub inside Try still runs Finally, so the failure message is shown before
                ' leaving.
                Exit Sub

            End If


        Catch ex As Exception
            ' The message is built from the exception text, a blank line, the type from frame 0's
            ' ReflectedType, and then that frame's method name.
            Dim st As New StackTrace
            ' New StackTrace is taken here in the handler, so frame 0 is this method itself; the
            ' message names this form and SearchToksk, not the frame where the exception arose.
            WW_Err_MSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If WW_Err_MSG <> "" Then
                ' Every failure, read error or exception, ends in this message box; nothing is
                ' rethrown to the caller.
                MessageBox.Show(WW_Err_MSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

#Region "得意先マスタの検索"

    '''-----------------------------------------------------------------------------------------------------------------------------------'
    ''' <summary>      
    ''' 得意先マスタの検索
    ''' </summary>
    ''' <param name="PI_Bassui">コード検索文字列</param>
    '''-----------------------------------------------------------------------------------------------------------------------------------'
    Private Sub SearchSeqsk(ByRef PI_Bassui() As String)

        ' Builds the same query on TK as SearchToksk; only the failure message differs.
        Dim WW_SqlWhere As String = ""
        Dim WW_Bassui As String
        Dim WW_Err_MSG As String = ""
        Dim WW_SqlStr As String = ""
        Dim WW_SqlStr2 As String = ""
        Dim WW_Err_Sw As Com01Def.Com01Err
        Dim WW_KETA As Integer
        ' As in SearchToksk, an empty WW_Err_MSG at the end means success, and no box is shown.
        WW_Err_MSG = ""

        Try

            If FK02.gintFK02_Top = 0 Then
                WW_SqlStr2 &= "SELECT TK.*, "
            Else
                ' A non-zero gintFK02_Top caps the rows returned. The comma after TK.* means that
                ' FK02.gstrFK02_Sql has to continue the select list for this search as well.
                WW_SqlStr2 &= "SELECT TOP " & FK02.gintFK02_Top & " TK.*, "
            End If

            '事業場指定が入っていれば、SQL文のWHERE区に追加
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    WW_SqlWhere &= " AND (TK.JIGYOU_CD = '" & (cboJigyou.SelectedItem.Tag.ToString) & "' OR TK.JIGYOU_CD = '')"
                End If
            End If

            '電話番号指定が入っていたら追加
            If txtTel.Text.Trim.Replace("-", "") <> "" Then
                ' Example: a txtTel of " 03-12 " is trimmed and stripped to 0312, and any single
                ' quote typed into it is doubled before it goes into the pattern.
                WW_SqlWhere &= " AND (REPLACE(TK.TELNO,'-','') LIKE '%" & txtTel.Text.Trim.Replace("-", "").Replace("'", "''") & "%')"
            End If

            ' The three term modes and the TK columns are the same as in SearchToksk. A filter
            ' change made in one of these two methods has to be copied to the other for them to
            ' keep returning the same rows.
            Select Case m_Aimai
                Case enmAimai.Cd
                    'コードの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            WW_SqlWhere &= " AND (TK.TOKSK_CD LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%') "
                        End If
                    Next

                Case enmAimai.Km
                    '名カナの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            WW_SqlWhere &= " AND (TK.TOKSK_KM LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                        End If
                    Next

                Case enmAimai.Nm
                    '名略称の場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            WW_SqlWhere &= " AND ((TK.TOKSK_NM1 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS)" _
                                         & " OR (TK.TOKSK_NM2 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS))"
                        End If
                    Next

            End Select

            '複数あいまい検索
            If m_kensakuKana.Length > 0 Then
                WW_SqlStr = ""
                For WW_KETA = 0 To m_kensakuKana.Length - 1
                    If WW_KETA = 0 Then
                        ' With a single kana entry the group is just one LIKE, with no OR.
                        WW_SqlStr &= " (TK.TOKSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    Else
                        WW_SqlStr &= " OR (TK.TOKSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    End If
                Next

                WW_SqlWhere &= " AND (" & WW_SqlStr & ") "
            End If

            'SQL文完成
            WW_SqlStr = WW_SqlStr2 & FK02.gstrFK02_Sql & WW_SqlWhere

            'ｿｰﾄ
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    ' Kana order follows the collation of TOKSK_KM itself, because no COLLATE is
                    ' given in the ORDER BY.
                    WW_SqlStr &= "ORDER BY TK.TOKSK_KM DESC"
                Else
                    WW_SqlStr &= "ORDER BY TK.TOKSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WW_SqlStr &= "ORDER BY TK.TOKSK_CD DESC"
                Else
                    WW_SqlStr &= "ORDER BY TK.TOKSK_CD ASC"
                End If
            End If

            'SQL文の実行
            WW_Err_Sw = FK01.gcnnMain.ExecuteAdapter(WW_SqlStr, m_ds, "")
            ' A result code of Inv passes as success here as well, so it leaves WW_Err_MSG empty
            ' and shows nothing.
            If WW_Err_Sw <> Com01Def.Com01Err.Ok And _
                WW_Err_Sw <> Com01Def.Com01Err.Inv Then

                ' Both the master name and the suffix in parentheses differ from SearchToksk's
                ' text, so the user can tell which of the two searches failed.
                WW_Err_MSG = "得意先マスタの読み込みに失敗しました。（請求先取得）"
                Exit Sub

            End If

        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 is SearchSeqsk itself, so the last two lines of the message name this search
            ' rather than the place the exception was thrown.
            WW_Err_MSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If WW_Err_MSG <> "" Then
                ' The box has C_MODULE_NAME as its caption and only an OK button. After it closes,
                ' control returns normally to the caller.
                MessageBox.Show(WW_Err_MSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


#Region "現場マスタの検索"

    '''-----------------------------------------------------------------------------------------------------------------------------------'
    ''' <summary>      
    ''' 現場マスタの検索
    ''' </summary>
    ''' <param name="PI_Bassui">コード検索文字列</param>
    '''-----------------------------------------------------------------------------------------------------------------------------------'
    Private Sub SearchGenba(ByRef PI_Bassui() As String)

        Dim WW_SqlWhere As String = ""
        Dim WW_Bassui As String
        Dim WW_Err_MSG As String = ""
        Dim WW_SqlStr As String = ""
        Dim WW_SqlStr2 As String = ""
        Dim WW_Err_Sw As Com01Def.Com01Err
        Dim WW_KETA As Integer
        WW_Err_MSG = ""

        Try

            ' gintFK02_Top follows the same rule here: 0 means no TOP clause, and any other value
            ' limits the row count.
            If FK02.gintFK02_Top = 0 Then
                WW_SqlStr2 &= "SELECT GE.* "
            Else
                ' Unlike the other searches the select list has no trailing comma, so
                ' FK02.gstrFK02_Sql here must not start with another column.
                WW_SqlStr2 &= "SELECT TOP " & FK02.gintFK02_Top & " GE.* "
            End If

            '得意先指定が入っていれば、SQL文のWHERE区に追加
            If Me.txtBassui1_Cd.Text <> "" Then
                ' Customer code is an exact match, not a LIKE; this search has no business-unit
                ' filter.
                WW_SqlWhere &= " AND (GE.TOKSK_CD = '" & Me.txtBassui1_Cd.Text.Replace("'", "''") & "')"
            End If


            '電話番号指定が入っていたら追加
            If txtTel.Text.Trim.Replace("-", "") <> "" Then
                ' A match on any one of TEL1, TEL2 or TEL3 is enough, each with hyphens removed.
                WW_SqlWhere &= " AND ("
                ' The three lines share the one opening " AND (" written just before them, and the
                ' last line closes it. Adding another number column means adding an OR line before
                ' that last line. Input "090-1" becomes '%0901%' in every column.
                WW_SqlWhere &= "  REPLACE(GE.TEL1,'-','') LIKE '%" & txtTel.Text.Trim.Replace("-", "").Replace("'", "''") & "%' OR "
                WW_SqlWhere &= "  REPLACE(GE.TEL2,'-','') LIKE '%" & txtTel.Text.Trim.Replace("-", "").Replace("'", "''") & "%' OR "
                WW_SqlWhere &= "  REPLACE(GE.TEL3,'-','') LIKE '%" & txtTel.Text.Trim.Replace("-", "").Replace("'", "''") & "%')"
            End If

            Select Case m_Aimai
                Case enmAimai.Cd
                    'コードの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Code terms match GENBA_CD, not the customer code. When txtBassui1_Cd
                            ' is filled, they narrow the results within that one customer's sites.
                            WW_SqlWhere &= " AND (GE.GENBA_CD LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%') "
                        End If
                    Next

                Case enmAimai.Km
                    '名カナの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Kana terms go against GENBA_KM with the same case- and
                            ' kana-insensitive collation as the customer search.
                            WW_SqlWhere &= " AND (GE.GENBA_KM LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                        End If
                    Next

                Case enmAimai.Nm
                    '名略称の場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Each term is bracketed as one NM1-or-NM2 pair, so separate terms
                            ' stay ANDed.
                            WW_SqlWhere &= " AND ((GE.GENBA_NM1 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS)" _
                                         & " OR (GE.GENBA_NM2 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS))"
                        End If
                    Next

            End Select

            '複数あいまい検索
            If m_kensakuKana.Length > 0 Then
                WW_SqlStr = ""
                For WW_KETA = 0 To m_kensakuKana.Length - 1
                    If WW_KETA = 0 Then
                        ' The multi-kana group here targets GENBA_KM, again with prefix-only
                        ' matches and no m_TopWiidCard.
                        WW_SqlStr &= " (GE.GENBA_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    Else
                        WW_SqlStr &= " OR (GE.GENBA_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    End If
                Next

                ' The group is appended after the customer-code and phone filters, so all of them
                ' must hold together.
                WW_SqlWhere &= " AND (" & WW_SqlStr & ") "
            End If

            'SQL文完成
            WW_SqlStr = WW_SqlStr2 & FK02.gstrFK02_Sql & WW_SqlWhere


            'ｿｰﾄ
            If cboSortKey.SelectedIndex = 1 Then
                ' Sites always stay grouped by customer code ascending; the chosen key and
                ' direction apply only within each customer.
                If cboSortType.SelectedIndex = 1 Then
                    WW_SqlStr &= "ORDER BY GE.TOKSK_CD ASC, GE.GENBA_KM DESC"
                Else
                    WW_SqlStr &= "ORDER BY GE.TOKSK_CD ASC, GE.GENBA_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    ' Within each customer, GENBA_CD runs in descending order when cboSortType
                    ' index is 1 and in ascending order otherwise.
                    WW_SqlStr &= "ORDER BY GE.TOKSK_CD ASC, GE.GENBA_CD DESC"
                Else
                    WW_SqlStr &= "ORDER BY GE.TOKSK_CD ASC, GE.GENBA_CD ASC"
                End If
            End If


            'SQL文の実行
            WW_Err_Sw = FK01.gcnnMain.ExecuteAdapter(WW_SqlStr, m_ds, "")

            If WW_Err_Sw <> Com01Def.Com01Err.Ok And _
                WW_Err_Sw <> Com01Def.Com01Err.Inv Then

                ' This message names the site master, which separates it from the customer and
                ' supplier read failures.
                WW_Err_MSG = "現場マスタの読み込みに失敗しました。"
                Exit Sub

            End If


        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 reports SearchGenba, so the message points to this search.
            WW_Err_MSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If WW_Err_MSG <> "" Then
                ' Neither the read failure nor the exception is passed on. The caller continues
                ' after the box is closed.
                MessageBox.Show(WW_Err_MSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

#Region "仕入先マスタの検索"

    '''-----------------------------------------------------------------------------------------------------------------------------------'
    ''' <summary>      
    ''' 仕入先マスタの検索
    ''' </summary>
    ''' <param name="PI_Bassui">コード検索文字列</param>
    '''-----------------------------------------------------------------------------------------------------------------------------------'
    Private Sub SearchSirsk(ByRef PI_Bassui() As String)

        ' Supplier search runs on SK and keeps the customer search's business-unit, term,
        ' kana-group and sort logic.
        Dim WW_SqlWhere As String = ""
        Dim WW_Bassui As String
        Dim WW_Err_MSG As String = ""
        Dim WW_SqlStr As String = ""
        Dim WW_SqlStr2 As String = ""
        Dim WW_Err_Sw As Com01Def.Com01Err
        Dim WW_KETA As Integer
        WW_Err_MSG = ""

        Try

            If FK02.gintFK02_Top = 0 Then
                WW_SqlStr2 &= "SELECT SK.*, "
            Else
                ' With gintFK02_Top at 50 the prefix is "SELECT TOP 50 SK.*, ", which keeps the
                ' same trailing comma as the TK searches.
                WW_SqlStr2 &= "SELECT TOP " & FK02.gintFK02_Top & " SK.*, "
            End If

            '事業場指定が入っていれば、SQL文のWHERE区に追加
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' Rows with an empty SK.JIGYOU_CD pass under any unit selection, the same rule
                    ' used on TK.
                    WW_SqlWhere &= " AND (SK.JIGYOU_CD = '" & (cboJigyou.SelectedItem.Tag.ToString) & "' OR SK.JIGYOU_CD = '')"
                End If
            End If

            ' Supplier searches take no phone filter; whatever is in txtTel is ignored here.
            Select Case m_Aimai
                Case enmAimai.Cd
                    'コードの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' SIRSK_CD terms use no COLLATE, so code matching follows that
                            ' column's own collation.
                            WW_SqlWhere &= " AND (SK.SIRSK_CD LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%') "
                        End If
                    Next

                Case enmAimai.Km
                    '名カナの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            WW_SqlWhere &= " AND (SK.SIRSK_KM LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                        End If
                    Next

                Case enmAimai.Nm
                    '名略称の場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Each term is one bracketed pair over SIRSK_NM1 and SIRSK_NM2, so a
                            ' term may hit either name while every term must hit one of them.
                            WW_SqlWhere &= " AND ((SK.SIRSK_NM1 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS)" _
                                         & " OR (SK.SIRSK_NM2 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS))"
                        End If
                    Next

            End Select

            '複数あいまい検索
            If m_kensakuKana.Length > 0 Then
                WW_SqlStr = ""
                For WW_KETA = 0 To m_kensakuKana.Length - 1
                    If WW_KETA = 0 Then
                        ' The kana group uses SIRSK_KM with prefix-only patterns. For {"サ"} it is
                        ' the single condition SIRSK_KM LIKE 'サ%'.
                        WW_SqlStr &= " (SK.SIRSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    Else
                        WW_SqlStr &= " OR (SK.SIRSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    End If
                Next

                WW_SqlWhere &= " AND (" & WW_SqlStr & ") "
            End If

            'SQL文完成
            WW_SqlStr = WW_SqlStr2 & FK02.gstrFK02_Sql & WW_SqlWhere

            'ｿｰﾄ
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    ' Supplier rows have no parent grouping like the sites have, so the chosen key
                    ' alone sets the order.
                    WW_SqlStr &= "ORDER BY SK.SIRSK_KM DESC"
                Else
                    WW_SqlStr &= "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WW_SqlStr &= "ORDER BY SK.SIRSK_CD DESC"
                Else
                    WW_SqlStr &= "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            'SQL文の実行
            WW_Err_Sw = FK01.gcnnMain.ExecuteAdapter(WW_SqlStr, m_ds, "")

            If WW_Err_Sw <> Com01Def.Com01Err.Ok And _
                WW_Err_Sw <> Com01Def.Com01Err.Inv Then

                ' This text is the same as SearchSihsk's apart from the suffix there.
                WW_Err_MSG = "仕入先マスタの読み込みに失敗しました。"
                Exit Sub

            End If
        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 here resolves to SearchSirsk.
            WW_Err_MSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If WW_Err_MSG <> "" Then
                ' Any failure ends in this box, and the Sub then returns without raising an
                ' exception.
                MessageBox.Show(WW_Err_MSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "仕入先マスタの検索（支払先）"

    '''-----------------------------------------------------------------------------------------------------------------------------------'
    ''' <summary>      
    ''' 仕入先マスタの検索（支払先取得）
    ''' </summary>
    ''' <param name="PI_Bassui">コード検索文字列</param>
    '''-----------------------------------------------------------------------------------------------------------------------------------'
    Private Sub SearchSihsk(ByRef PI_Bassui() As String)

        ' Builds the same query on SK as SearchSirsk; only the failure message differs.
        Dim WW_SqlWhere As String = ""
        Dim WW_Bassui As String
        Dim WW_Err_MSG As String = ""
        Dim WW_SqlStr As String = ""
        Dim WW_SqlStr2 As String = ""
        Dim WW_Err_Sw As Com01Def.Com01Err
        Dim WW_KETA As Integer
        WW_Err_MSG = ""

        Try

            ' The TOP handling and the trailing comma match SearchSirsk, so the same
            ' FK02.gstrFK02_Sql form works for both.
            If FK02.gintFK02_Top = 0 Then
                WW_SqlStr2 &= "SELECT SK.*, "
            Else
                WW_SqlStr2 &= "SELECT TOP " & FK02.gintFK02_Top & " SK.*, "
            End If

            '事業場指定が入っていれば、SQL文のWHERE区に追加
            If cboJigyou.SelectedItem IsNot Nothing Then
                If cboJigyou.SelectedItem.Tag.ToString <> "" Then
                    ' The unit filter is written exactly as in SearchSirsk, with empty-unit rows
                    ' included.
                    WW_SqlWhere &= " AND (SK.JIGYOU_CD = '" & (cboJigyou.SelectedItem.Tag.ToString) & "' OR SK.JIGYOU_CD = '')"
                End If
            End If

            Select Case m_Aimai
                Case enmAimai.Cd
                    'コードの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            ' Terms match SIRSK_CD here too, so this search filters the same
                            ' supplier codes.
                            WW_SqlWhere &= " AND (SK.SIRSK_CD LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%') "
                        End If
                    Next

                Case enmAimai.Km
                    '名カナの場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            WW_SqlWhere &= " AND (SK.SIRSK_KM LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                        End If
                    Next

                Case enmAimai.Nm
                    '名略称の場合
                    For Each WW_Bassui In PI_Bassui
                        If WW_Bassui <> "" Then
                            WW_SqlWhere &= " AND ((SK.SIRSK_NM1 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS)" _
                                         & " OR (SK.SIRSK_NM2 LIKE '" & m_TopWiidCard & WW_Bassui.Replace("'", "''") & "%' COLLATE Japanese_CI_AS))"
                        End If
                    Next

            End Select

            '複数あいまい検索
            If m_kensakuKana.Length > 0 Then
                WW_SqlStr = ""
                For WW_KETA = 0 To m_kensakuKana.Length - 1
                    If WW_KETA = 0 Then
                        ' The OR group is built on SIRSK_KM, as in SearchSirsk.
                        WW_SqlStr &= " (SK.SIRSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    Else
                        WW_SqlStr &= " OR (SK.SIRSK_KM LIKE '" & m_kensakuKana(WW_KETA).Replace("'", "''") & "%' COLLATE Japanese_CI_AS) "
                    End If
                Next

                WW_SqlWhere &= " AND (" & WW_SqlStr & ") "
            End If

            'SQL文完成
            WW_SqlStr = WW_SqlStr2 & FK02.gstrFK02_Sql & WW_SqlWhere

            'ｿｰﾄ
            If cboSortKey.SelectedIndex = 1 Then
                If cboSortType.SelectedIndex = 1 Then
                    ' The sort choices and directions are the same as in SearchSirsk.
                    WW_SqlStr &= "ORDER BY SK.SIRSK_KM DESC"
                Else
                    WW_SqlStr &= "ORDER BY SK.SIRSK_KM ASC"
                End If
            Else
                If cboSortType.SelectedIndex = 1 Then
                    WW_SqlStr &= "ORDER BY SK.SIRSK_CD DESC"
                Else
                    WW_SqlStr &= "ORDER BY SK.SIRSK_CD ASC"
                End If
            End If

            'SQL文の実行
            WW_Err_Sw = FK01.gcnnMain.ExecuteAdapter(WW_SqlStr, m_ds, "")

            If WW_Err_Sw <> Com01Def.Com01Err.Ok And _
                WW_Err_Sw <> Com01Def.Com01Err.Inv Then

                ' The suffix in parentheses is the only difference from SearchSirsk's failure
                ' text, and it lets the user tell the two supplier reads apart.
                WW_Err_MSG = "仕入先マスタの読み込みに失敗しました。（支払先取得）"
                Exit Sub

            End If

        Catch ex As Exception
            Dim st As New StackTrace
            ' Frame 0 is SearchSihsk, so the method line of the message names this search.
            WW_Err_MSG = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If WW_Err_MSG <> "" Then
                ' As in the other searches, the message box is the only report of failure.
                MessageBox.Show(WW_Err_MSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


End Class

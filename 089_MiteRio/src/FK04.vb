' Fills Ctl_GcColorCombo controls with lookup lists read from master tables, filtered by the
' company code in FK01.gstrKaiCd and run through FK01.gcnnMain.ExecuteAdapter. Each FK04_SetCombo_
' function clears every combo passed to it, can add a blank first entry, runs one query, adds the
' same rows to each combo and selects index 0. These functions return 0 on success, 15 on the Inv
' result and -255 otherwise, and pass any message back through PO_ErrMsg. FK04_SetCombo_KanriNo
' and FK04_SetCombo_SeibiBnrNm instead bind multi-column tables that stay in module fields, and
' they report errors in a message box, as do FK04_GetComboSelectIndex (which finds an item by Tag
' or Text) and FK04_GetPrinter.
Option Strict On
Option Explicit On

Imports GrapeCity.Win.Editors
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Module FK04

    ''' <summary>
    ''' Caption for the message boxes raised by FK04_GetComboSelectIndex, FK04_GetPrinter,
    ''' FK04_SetCombo_KanriNo and FK04_SetCombo_SeibiBnrNm; the FK04_SetCombo_ functions never show
    ''' a box themselves.
    ''' </summary>
    Const C_MODULE_NAME As String = "MDL_FK04"

    ''' <summary>
    ''' The last table FK04_SetCombo_KanriNo loaded, shared by every caller of the module. A later
    ''' load replaces it, and a blank-code call empties whichever table was loaded last, even if
    ''' that table is bound to a different combo.
    ''' </summary>
    Private m_dtTanpin As DataTable
    ''' <summary>
    ''' The last table FK04_SetCombo_SeibiBnrNm loaded. Like m_dtTanpin it is module-wide, so a
    ''' blank-class call clears rows that any combo still bound to this table would show.
    ''' </summary>
    Private m_dtSeibiTnk As DataTable


    ''' <summary>
    ''' SQL文字列リテラル用にシングルクォートをエスケープする
    ''' </summary>
    Private Function FK04_EscSql(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so callers can concatenate the result into SQL without
        ' a null check.
        If PI_Value Is Nothing Then Return ""
        ' Doubles each single quote so the value stays inside its quoted literal, for example
        ' O'Neil becomes O''Neil.
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 単位をセット（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Tani(ByVal PI_FirstBlank As Boolean, _
                                ByRef PO_ErrMsg As String, _
                                ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        ' The starting value -255 is what the caller gets back when the query fails or an
        ' exception is caught. 15 marks the Inv result and 0 marks a fill that finished.
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            ' ParamArray gives an empty array when no combo is passed, so UBound returns -1 and
            ' neither loop runs, though the query still executes.
            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    ' This blank entry sits at index 0, so the SelectedIndex = 0 done after the
                    ' fill selects the blank rather than the first master row.
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.TANI_CD, A.TANI_NM "
            wSQL &= "FROM"
            wSQL &= " M21_TANI AS A "
            wSQL &= "WHERE"
            ' Every query in this module except the one for era names is limited to the company
            ' code held in FK01.gstrKaiCd.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            wSQL &= "ORDER BY"
            wSQL &= " A.TANI_CD"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            ' The query runs once and the same table feeds every combo. Combos were already
            ' cleared above, so on failure they are left empty, or holding only the blank entry.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            ' The below-Ok test comes first, so a failing result never reaches the Inv test. In
            ' this function the Inv case returns 15 without setting PO_ErrMsg, and combos keep
            ' only what the clearing loop left.
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "単位マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                wReturn = 15
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        ' The trimmed name goes in as the first argument and the trimmed code as
                        ' the second. FK04_GetComboSelectIndex can later look up an item by Tag or
                        ' by Text.
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("TANI_NM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("TANI_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            ' The StackTrace is created inside this method, so frame 0 is this method. The message
            ' therefore ends with the module type and this function's name.
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                ' The DataSet is created only just before the query, so it is still Nothing if the
                ' clearing loop throws; the check avoids a second exception here.
                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        ' Assigning to the function name works the same as Return; some siblings use one form and
        ' some the other.
        FK04_SetCombo_Tani = wReturn

    End Function

    ''' <summary>
    ''' 伝区（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Denku(ByVal PI_FirstBlank As Boolean, _
                                ByVal PI_SiyoKbnCond As String, _
                                ByRef PO_ErrMsg As String, _
                                ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.DENKU_CD, A.DENKU_RM "
            wSQL &= "FROM"
            wSQL &= " C06_DENKU AS A "
            ' Each optional condition below ends with AND, so the company condition that always
            ' follows closes the WHERE clause correctly.
            wSQL &= "WHERE"

            '使用区分
            If PI_SiyoKbnCond = "ON" Then
                ' Only "ON" and "OFF" add a SIYO_KBN filter. Any other value, including an empty
                ' string, lists rows of both kinds. "ON" yields "WHERE A.SIYO_KBN = 1 AND
                ' A.KAISYA_CD = ...".
                wSQL &= " A.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = "OFF" Then
                wSQL &= " A.SIYO_KBN = 0 AND"
            End If

            ' This condition is always present, so the WHERE keyword is never left without a
            ' clause whatever PI_SiyoKbnCond holds.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "

            wSQL &= "ORDER BY"
            wSQL &= " A.DENKU_CD"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            ' The statement differs from the one for units only in its table, its columns and the
            ' optional SIYO_KBN filter; the result handling is the same.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' Unlike the units and account lists, this function also sets a message for the
                ' Inv result, so callers that show PO_ErrMsg whenever it is not empty will show it
                ' here.
                wReturn = 15
                PO_ErrMsg = "伝区マスタにデータが登録されていません。"
                Exit Try
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        ' The short name (DENKU_RM) is the displayed text and DENKU_CD is the
                        ' value; both are trimmed, so padded codes match a trimmed lookup.
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("DENKU_RM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("DENKU_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        FK04_SetCombo_Denku = wReturn

    End Function

    ''' <summary>
    ''' 伝区（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Denku_2(ByVal PI_FirstBlank As Boolean, ByVal PI_DenBnrCd As String, _
                                ByVal PI_SiyoKbnCond As String, _
                                ByRef PO_ErrMsg As String, _
                                ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.DENKU_CD, A.DENKU_RM "
            wSQL &= "FROM"
            wSQL &= " C06_DENKU AS A "
            wSQL &= "WHERE"

            '伝票分類
            If Trim(PI_DenBnrCd) <> "" Then
                ' The filter is skipped when the code is blank after trimming, but the value is
                ' embedded as passed, spaces included. For example, "A1" gives "A.DEN_BNR_CD =
                ' 'A1' AND".
                wSQL &= " A.DEN_BNR_CD = '" & FK04_EscSql(PI_DenBnrCd) & "' AND"
            End If

            '使用区分
            If PI_SiyoKbnCond = "ON" Then
                ' The SIYO_KBN condition can follow the DEN_BNR_CD one. Both end in AND, so any
                ' combination of the two still reaches the company condition.
                wSQL &= " A.SIYO_KBN = 1 AND"

            ElseIf PI_SiyoKbnCond = "OFF" Then
                wSQL &= " A.SIYO_KBN = 0 AND"
            End If

            ' The company condition comes last whether or not the two filters above were added.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "

            wSQL &= "ORDER BY"
            wSQL &= " A.DENKU_CD"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "伝区マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' Same outcome as FK04_SetCombo_Denku: return 15 with a "no data registered"
                ' message, and each combo keeps only its optional blank entry.
                wReturn = 15

                PO_ErrMsg = "伝区マスタにデータが登録されていません。"
                Exit Try
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("DENKU_RM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("DENKU_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        FK04_SetCombo_Denku_2 = wReturn

    End Function

    ''' <summary>
    ''' 事業所（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Jigyou(ByVal PI_FirstBlank As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255
        Dim wItem As SubItem() = Nothing

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.JIGYOU_CD, A.JIGYOU_RM "
            wSQL &= "FROM"
            wSQL &= " M20_JIGYOUSYO AS A "
            wSQL &= "WHERE"
            ' Business offices are listed in JIGYOU_CD order, with the short name shown.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "

            wSQL &= "ORDER BY"
            wSQL &= " A.JIGYOU_CD"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            ' This function has no Else branch. Both early outcomes leave through Exit Try, so the
            ' fill below runs only when the result is neither below Ok nor Inv.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' Return 15 and set the message; the fill and the assignment of 0 below are
                ' skipped by Exit Try.
                wReturn = 15
                PO_ErrMsg = "事業所マスタにデータが登録されていません。"
                Exit Try
            End If


            ReDim wItem(wDataSet.Tables(0).Rows.Count - 1)

            '-----------------------------------------------------------
            'データの設定
            '-----------------------------------------------------------
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストボックスにデータを設定
                For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                    ' As in the other lists, JIGYOU_RM is the text and JIGYOU_CD the value. Each
                    ' combo gets every row, in the order the query returned them.
                    wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("JIGYOU_RM").ToString.Trim, _
                                    wDataSet.Tables(0).Rows(wIdx)("JIGYOU_CD").ToString.Trim)
                Next

                '先頭項目を選択
                DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
            Next

            '戻り値の設定
            wReturn = 0


        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 商品種別（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_HinSyu(ByVal PI_FirstBlank As Boolean, _
                               ByRef PO_ErrMsg As String, _
                               ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.HIN_SYU_CD, A.HIN_SYU_RM "
            wSQL &= "FROM"
            wSQL &= " M62_HIN_SYU AS A "
            wSQL &= "WHERE"
            ' Only rows whose SIYO_KBN equals genmSiyoKbn.SiyoOn are listed. The enum value is
            ' concatenated as a number, so no quotes are needed around it.
            wSQL &= " A.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND "
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            ' Product kinds are ordered by JUNJO rather than by code, so the list follows that
            ' column's order.
            wSQL &= "ORDER BY A.JUNJO"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' A message is set with the 15, so the caller can tell this outcome apart from a
                ' successful fill, which leaves PO_ErrMsg empty.
                wReturn = 15
                PO_ErrMsg = "商品種別マスタにデータが登録されていません。"
                Exit Try
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("HIN_SYU_RM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("HIN_SYU_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 商品種別（コンボボックス）全て表示 削除分も表示する
    ''' </summary>
    Public Function FK04_SetCombo_HinSyu_IncludeSiyoOff(ByVal PI_FirstBlank As Boolean, _
                               ByRef PO_ErrMsg As String, _
                               ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.HIN_SYU_CD, A.HIN_SYU_RM "
            wSQL &= "FROM"
            wSQL &= " M62_HIN_SYU AS A "
            wSQL &= "WHERE"
            ' The only difference from FK04_SetCombo_HinSyu is that there is no SIYO_KBN
            ' condition, so rows of every SIYO_KBN value are listed in JUNJO order.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            wSQL &= "ORDER BY A.JUNJO"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            ' The error handling and return codes match FK04_SetCombo_HinSyu, including the
            ' message for the Inv result.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "商品種別マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                wReturn = 15
                PO_ErrMsg = "商品種別マスタにデータが登録されていません。"
                Exit Try
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("HIN_SYU_RM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("HIN_SYU_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 配達返却フラグ（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Haihen(ByVal PI_FirstBlank As Boolean, _
   ByVal PI_HaihenFl As FKDef.genmHaihenFl, _
                               ByRef PO_ErrMsg As String, _
                               ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT "
            wSQL &= " A.HAIHEN_CD, A.HAIHEN_NM "
            wSQL &= "FROM "
            wSQL &= " M37_HAIHEN AS A "
            wSQL &= "WHERE "
            ' SIYO_KBN is fixed at 1 here; unlike the slip-type lists, the caller cannot widen
            ' this filter.
            wSQL &= " A.SIYO_KBN = 1 AND "
            ' CInt turns the enum into its number, so a value of 2 adds "A.HAIHEN_FL = 2 AND". The
            ' rows are thus limited to the one flag the caller chose.
            wSQL &= " A.HAIHEN_FL = " & CInt(PI_HaihenFl) & " AND "
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            wSQL &= "ORDER BY A.HAIHEN_CD "

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            ' One query fills every combo passed in, so all of them list the same flag's entries.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "配達返却区分マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                wReturn = 15
                PO_ErrMsg = "配達返却区分マスタにデータが登録されていません。"
                Exit Try
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        ' HAIHEN_NM is the displayed text and HAIHEN_CD the value, both trimmed.
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("HAIHEN_NM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("HAIHEN_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 年号（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Nengo(ByVal PI_FirstBlank As Boolean, _
                               ByRef PO_ErrMsg As String, _
                               ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            ' The era table is read without a company condition, so every company sees the same
            ' list.
            wSQL &= "SELECT"
            wSQL &= " A.NENGO "
            wSQL &= "FROM"
            ' There is no WHERE clause, so the ORDER BY follows the table name directly.
            wSQL &= " C21_NENGO AS A "

            wSQL &= "ORDER BY"
            ' Descending START_YMD puts the era with the latest start first. When no blank entry
            ' is requested, index 0 therefore selects that era.
            wSQL &= " A.START_YMD DESC"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "年号マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' Return 15 with a message. Each combo holds only the blank entry, or nothing when
                ' PI_FirstBlank is False.
                wReturn = 15
                PO_ErrMsg = "年号マスタにデータが登録されていません。"
                Exit Try
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        ' The era name is both the text and the value, so a lookup by Tag or by
                        ' Text finds the same item.
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("NENGO").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("NENGO").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        FK04_SetCombo_Nengo = wReturn

    End Function

    ''' <summary>
    ''' 引数に引数と一致するValueを持つ要素のインデックスを返す（一致するValueが見つかったら最初のインデックスを返す）
    ''' </summary>
    Function FK04_GetComboSelectIndex(ByRef PO_CboBox As Object, _
                                       ByVal PI_Value As String, _
                                       Optional ByVal PI_SelectOn As Boolean = True, _
                                       Optional ByVal PI_DefaultIndex As Integer = -1, _
                                       Optional ByVal PI_TagOrText As Integer = 0) As Integer

        ' The combo is cast inside the Try block, so passing an object of another type raises an
        ' error that is shown in the message box, and PI_DefaultIndex is returned.
        Dim wCboBox As Ctl_GcColorCombo
        Dim wCnt As Integer
        Dim werrMSG As String = ""
        ' Starts at PI_DefaultIndex and changes only when a match is found or a selection rule
        ' below overrides it.
        Dim wreturn_index As Integer
        '戻り値 ＝　Valueが（一致する）要素が見つかったらその最初のインデックス
        '       　見つからない場合は、引数の初期値。
        '初期値、引数省略は、-1。
        '-1のときは、検索は未実施・未選択。

        wreturn_index = PI_DefaultIndex


        ' Errors are not returned to the caller here. Any message set inside this block is shown
        ' by the Finally block, and the index is returned in every case.
        Try
            '''==========================================================================================
            ' 引数チェック

            If PO_CboBox Is Nothing Then
                ' With no combo there is nothing to search or select, so the default index is
                ' returned after the message box.
                werrMSG = "対象のコンボボックスがNothingです"
                Exit Try
            End If

            '''==========================================================================================
            ' 検索
            wCboBox = DirectCast(PO_CboBox, Ctl_GcColorCombo) 'キャスト

            '''-------------------------------------------------------------------------------------------
            ' 検索実行
            For wCnt = 0 To wCboBox.Items.Count - 1

                'コンボボックスの要素のValueが一致しないならnext
                'タグで探すか
                If PI_TagOrText = 0 Then
                    ' PI_TagOrText = 0 searches by Tag, and any other value searches by Text.
                    ' Items with no Tag are skipped, since ToString on Nothing would throw.
                    If wCboBox.Items(wCnt).Tag Is Nothing Then
                        Continue For
                    ElseIf wCboBox.Items(wCnt).Tag.ToString.Trim <> PI_Value.Trim Then
                        ' Both sides are trimmed before comparing, so a Tag of " 01 " matches
                        ' "01". PI_Value must not be Nothing, or Trim raises an error that ends in
                        ' the message box.
                        Continue For
                    Else
                        '''---------------------------------------------------------------------------
                        ' 要素が見つかった時の処理
                        wreturn_index = wCnt
                        ' Stops at the first match, so when values repeat the lowest index wins.
                        Exit For
                        '''---------------------------------------------------------------------------
                    End If
                Else

                    'テキストで探すか
                    If wCboBox.Items(wCnt).Text Is Nothing Then
                        ' In Text mode, items with no text are skipped, and the first item whose
                        ' trimmed text equals the trimmed PI_Value is taken.
                        Continue For
                    ElseIf wCboBox.Items(wCnt).Text.Trim = PI_Value.Trim Then
                        '''---------------------------------------------------------------------------
                        ' 要素が見つかった時の処理
                        wreturn_index = wCnt
                        ' Leaves the loop at the first matching text, as in Tag mode.
                        Exit For
                        '''---------------------------------------------------------------------------
                    End If

                End If
            Next

            '''==========================================================================================
            '後処理
            If PI_SelectOn Then
                ' With PI_SelectOn False nothing is selected, and the caller gets either the match
                ' or PI_DefaultIndex unchanged.
                If wCboBox.Items.Count > 0 Then
                    ' A match is always below Items.Count, so it gets selected. With no match and
                    ' the default -1, Count > -1 holds, so the selection is cleared to -1 and -1
                    ' is returned.
                    If wCboBox.Items.Count > wreturn_index Then '一致する要素が見つかったか
                        wCboBox.SelectedIndex = wreturn_index   '見つかった場合は、選択状態にする
                    Else
                        ' Reached only when PI_DefaultIndex is at least Items.Count. For example,
                        ' a default of 5 with 3 items selects the first item and returns 0 instead
                        ' of 5.
                        wCboBox.SelectedIndex = 0   '見つからなかった場合、掲載は先頭で解除状態にする。
                        wreturn_index = 0
                    End If
                Else
                    ' An empty combo always ends unselected and returns -1, whatever the default
                    ' was.
                    wCboBox.SelectedIndex = -1   '要素が無い場合は未選択にする。
                    wreturn_index = -1
                End If
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            ' Frame 0 is this method, so the message names FK04 and FK04_GetComboSelectIndex after
            ' the exception text.
            werrMSG = ex.Message + vbCrLf + vbCrLf + _
                        objStackFrame.GetMethod.ReflectedType.ToString + vbCrLf + _
                        objStackFrame.GetMethod.Name

        Finally

            If werrMSG <> "" Then
                ' An empty werrMSG means the search finished without error; either way the index
                ' below is returned.
                MessageBox.Show(werrMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' -1 means nothing was selected or found; any other value is an index into wCboBox.Items.
        Return wreturn_index

    End Function

    ''' <summary>
    ''' 口座（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_Koza(ByVal PI_FirstBlank As Boolean, _
                                ByRef PO_ErrMsg As String, _
                                ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.KOZA_CD, A.KOZA_NM "
            wSQL &= "FROM"
            wSQL &= " M24_KOZA AS A "
            wSQL &= "WHERE"
            ' Accounts are listed by KOZA_CD for the current company, showing KOZA_NM.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            wSQL &= "ORDER BY"
            wSQL &= " A.KOZA_CD"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            ' The result handling matches FK04_SetCombo_Tani, including the empty PO_ErrMsg for
            ' the Inv result.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' No message is set, so a caller that checks only PO_ErrMsg sees no problem. The
                ' return value of 15 is the only sign of this outcome.
                wReturn = 15
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("KOZA_NM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("KOZA_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        FK04_SetCombo_Koza = wReturn

    End Function

    ''' <summary>
    ''' コンボボックスに敬称をセットする
    ''' </summary>
    Public Function FK04_SetCombo_Keisyo(ByVal PI_FirstBlank As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            wSQL &= " A.KEISYO_CD, A.KEISYO_NM "
            wSQL &= "FROM"
            wSQL &= " M22_KEISYO AS A "
            wSQL &= "WHERE"
            ' Honorifics are listed by KEISYO_CD, with KEISYO_NM shown.
            wSQL &= " A.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            wSQL &= "ORDER BY"
            wSQL &= " A.KEISYO_CD"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "敬称マスタの読み込みに失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' As with accounts, the Inv result returns 15 with PO_ErrMsg left empty.
                wReturn = 15
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("KEISYO_NM").ToString.Trim, _
                                        wDataSet.Tables(0).Rows(wIdx)("KEISYO_CD").ToString.Trim)
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        Return wReturn

    End Function

    ''' <summary>
    ''' 入金グループ（コンボボックス）
    ''' </summary>
    Public Function FK04_SetCombo_NyukinGrp(ByVal PI_FirstBlank As Boolean, _
                                ByRef PO_ErrMsg As String, _
                                ByVal ParamArray PO_CboBox() As Object) As Integer

        Dim wCboBox As Ctl_GcColorCombo
        Dim wDataSet As DataSet = Nothing
        Dim wCnt, wBoxMax, wIdx As Integer
        Dim wRtn As Com01Def.Com01Err
        Dim wSQL As String
        Dim wReturn As Integer = -255

        Try

            PO_ErrMsg = ""

            wBoxMax = UBound(PO_CboBox)
            For wCnt = 0 To wBoxMax
                wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                'リストをクリア
                wCboBox.Items.Clear()

                'リストボックスの先頭に空要素を追加
                If PI_FirstBlank = True Then
                    wCboBox.AddList("", "")
                End If
            Next

            '-----------------------------------------------------------
            'SQL文の編集
            '-----------------------------------------------------------
            wSQL = ""
            wSQL &= "SELECT"
            ' DISTINCT over the customer master yields each payment group value once, whatever
            ' number of customers share it.
            wSQL &= " DISTINCT NYUKIN_GRP_KBN "
            wSQL &= "FROM"
            wSQL &= " M32_TOKSK "
            wSQL &= "WHERE"
            ' The column is unqualified because this query reads only the one table.
            wSQL &= " KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' "
            wSQL &= "ORDER BY"
            wSQL &= " NYUKIN_GRP_KBN"

            '-----------------------------------------------------------
            'SQL実行
            '-----------------------------------------------------------
            wDataSet = New DataSet
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSQL, wDataSet, "")
            If wRtn < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "入金ｸﾞﾙｰﾌﾟの取得に失敗しました。"
                Exit Try

            ElseIf wRtn = Com01Def.Com01Err.Inv Then
                ' The Inv result returns 15 without a message, as in the units list.
                wReturn = 15
            Else

                '-------------------------------------------------------
                'データの設定
                '-------------------------------------------------------
                For wCnt = 0 To wBoxMax
                    wCboBox = DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo)

                    'リストボックスにデータを設定
                    For wIdx = 0 To wDataSet.Tables(0).Rows.Count - 1
                        ' DBNull.ToString gives an empty string, so both NULL and blank group
                        ' values are left out. Only the optional PI_FirstBlank entry can be blank.
                        If wDataSet.Tables(0).Rows(wIdx)("NYUKIN_GRP_KBN").ToString.Trim <> "" Then

                            ' The group value serves as both text and value, since the query
                            ' returns no separate name.
                            wCboBox.AddList(wDataSet.Tables(0).Rows(wIdx)("NYUKIN_GRP_KBN").ToString.Trim, _
                                            wDataSet.Tables(0).Rows(wIdx)("NYUKIN_GRP_KBN").ToString.Trim)
                        End If
                    Next

                    '先頭項目を選択
                    DirectCast(PO_CboBox(wCnt), Ctl_GcColorCombo).SelectedIndex = 0
                Next

                '戻り値の設定
                wReturn = 0
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally
            Try

                If Not (wDataSet Is Nothing) Then
                    wDataSet.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

        FK04_SetCombo_NyukinGrp = wReturn

    End Function

    ''' <summary>
    ''' プリンタードライバの取得
    ''' </summary>
    Function FK04_GetPrinter(Optional ByRef PO_DefaultPrinter As String = Nothing) As String()

        Dim wErrMSG As String = ""
        ' Starts as an empty array, so the first ReDim Preserve gives length 1.
        Dim wArr() As String = {}

        Try
            ' Each pass grows the array by one. With two printers the length goes 0 to 1 to 2, and
            ' each name is stored at the new last index.
            For Each wPrinterName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                '配列を1つ広げる
                ReDim Preserve wArr(wArr.Length)
                'プリンターのフルパス名を配列に保存
                wArr(wArr.Length - 1) = wPrinterName
            Next

            '標準プリンター
            If PO_DefaultPrinter IsNot Nothing Then
                ' The default printer is read only when the caller passes a non-Nothing string,
                ' for example "". Omitting the argument leaves it Nothing and skips this step.
                Dim wPrinter As New System.Drawing.Printing.PrintDocument
                Try
                    ' An error while reading the name is ignored, so PO_DefaultPrinter keeps the
                    ' value the caller passed in.
                    PO_DefaultPrinter = wPrinter.PrinterSettings.PrinterName
                Catch ex As Exception
                Finally
                    wPrinter.Dispose()
                End Try
            End If

            'ドライバの有無確認
            If wArr.Length = 0 Then
                ' The empty array is still returned after the message box, so callers should check
                ' its Length.
                wErrMSG = "プリンタードライバがインストールされていません"
            End If


        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            wErrMSG = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally

            If wErrMSG <> "" Then
                MessageBox.Show(wErrMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' If the enumeration throws partway through, the names stored so far are still returned.
        Return wArr

    End Function

    ''' <summary>
    ''' コンボボックスに単品マスタをセットする
    ''' </summary>
    Public Sub FK04_SetCombo_KanriNo(ByVal PI_HinCd As String _
                                 , ByRef PO_ymd As String _
                                 , ByRef PO_combo As Ctl_GcColorCombo _
                                 , Optional ByRef PO_dtTanpin As DataTable = Nothing)

        Dim wErrMSG As String = ""
        Dim wRtn As Com01Def.Com01Err
        Dim wDataSet As DataSet = Nothing
        Dim wSb As New System.Text.StringBuilder
        Dim wText As String
        Dim wCnt As Integer

        Try

            ' A missing combo exits quietly, with no message box and no change to m_dtTanpin.
            If PO_combo Is Nothing Then Exit Try

            ' The text is saved before the list is rebuilt, so the same management number can be
            ' put back if the new rows still contain it.
            wText = PO_combo.Text

            ' PI_HinCd must not be Nothing. A blank code empties the shared table instead of
            ' querying, or clears the combo's items when no load has set m_dtTanpin yet. A caller
            ' holding it through PO_dtTanpin sees it emptied too.
            If PI_HinCd.Trim = "" Then
                If m_dtTanpin IsNot Nothing Then
                    m_dtTanpin.Rows.Clear()
                    PO_combo.DataSource = m_dtTanpin
                Else
                    PO_combo.Items.Clear()
                End If
                PO_combo.SelectedIndex = -1
                Exit Try
            End If

            '******************************************************************************
            ' コンボボックスセット用データの取得
            '******************************************************************************
            wSb.Length = 0
            ' The column order matters: ListColumns indexes 0 and 1 below rely on KANRI_NO and
            ' SOUKO_NM being first, and indexes 2 to 7 hide the remaining six.
            wSb.AppendLine("SELECT ")
            wSb.AppendLine(" M57.KANRI_NO, ")
            ' The LEFT JOIN keeps items whose warehouse is missing from M50_SOUKO. For those,
            ' IsNull shows the raw SOUKO_CD_NOW code in place of a name.
            wSb.AppendLine(" IsNull(M50.SOUKO_NM,M57.SOUKO_CD_NOW) AS SOUKO_NM, ")
            wSb.AppendLine(" M57.HIN_CD, ")
            wSb.AppendLine(" M57.CAR_SYU_FL, ")
            wSb.AppendLine(" M57.CAR_KEI_FL, ")
            wSb.AppendLine(" M57.CAR_LISENCE_NO, ")
            wSb.AppendLine(" M57.CAR_NAME, ")
            wSb.AppendLine(" M57.CAR_COLOR ")
            wSb.AppendLine("FROM ")
            wSb.AppendLine(" M57_TANPIN AS M57 ")
            ' The warehouse join is limited to the same company, so a code shared by another
            ' company does not add a second row.
            wSb.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON M50.SOUKO_CD = M57.SOUKO_CD_NOW AND M50.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' ")
            wSb.AppendLine("WHERE")

            ' A blank PO_ymd skips the date conditions and lists every item with this product
            ' code. PO_ymd must not be Nothing.
            If PO_ymd.Trim <> "" Then
                wSb.AppendLine(" M57.ST_KAZN_YMD <= '" & FK04_EscSql(PO_ymd.Trim) & "' AND ")
                ' The dates are compared as strings, so this relies on one fixed-width format. An
                ' item is kept when its JOKYAKU_YMD is empty or later than PO_ymd.
                wSb.AppendLine(" (M57.JOKYAKU_YMD='' OR (M57.JOKYAKU_YMD <> '' AND M57.JOKYAKU_YMD > '" & FK04_EscSql(PO_ymd.Trim) & "')) AND ")
            End If

            ' The product code is trimmed before embedding, unlike the slip class in
            ' FK04_SetCombo_Denku_2.
            wSb.AppendLine(" M57.HIN_CD = '" & FK04_EscSql(PI_HinCd.Trim) & "' AND M57.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "'")

            wDataSet = New DataSet

            wRtn = FK01.gcnnMain.ExecuteAdapter(wSb.ToString, wDataSet, "")

            ' Ok and Inv both bind the returned table, so an empty result still replaces the list;
            ' only other results show the read-error message.
            Select Case wRtn

                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv


                    With wDataSet.Tables(0)
                        ' The key on KANRI_NO makes Rows.Find below work. If the result repeats a
                        ' number, setting the key throws, and the error shows in the message box
                        ' before the combo is bound.
                        .PrimaryKey = New DataColumn() {wDataSet.Tables(0).Columns("KANRI_NO")}
                    End With

                    ' The table is kept, not disposed, because the combo stays bound to it after
                    ' this method returns.
                    m_dtTanpin = wDataSet.Tables(0)

                    ' The caller's variable is updated only when it already held a table. Omitting
                    ' the argument, or passing Nothing, leaves it Nothing.
                    If PO_dtTanpin IsNot Nothing Then
                        PO_dtTanpin = m_dtTanpin
                    End If

                    ' Binding replaces any items added by hand. Clearing the selection next stops
                    ' the first row from being picked automatically.
                    PO_combo.DataSource = m_dtTanpin
                    '選択項目全解除
                    PO_combo.SelectedIndex = -1

                    ' The drop-down is fixed at 250 wide, which is the sum of the two visible
                    ' column widths, 150 and 100.
                    PO_combo.DropDown.AutoWidth = False
                    PO_combo.DropDown.Width = 250
                    PO_combo.ListHeaderPane.Visible = True
                    PO_combo.ListDefaultColumn.AutoWidth = False
                    PO_combo.ListColumns(0).Header.Text = "管理番号"
                    PO_combo.ListColumns(0).Width = 150
                    PO_combo.ListColumns(1).Header.Text = "現在倉庫"
                    PO_combo.ListColumns(1).Width = 100
                    ' Hides columns 2 to 7 (HIN_CD through CAR_COLOR), so only the number and
                    ' warehouse show, while the car fields stay in the bound rows.
                    For wCnt = 2 To 7
                        PO_combo.ListColumns(wCnt).Visible = False
                    Next

                    ' Find matches the saved text against the KANRI_NO key. An empty or unknown
                    ' text leaves the combo unselected.
                    If PO_combo.Items.Count > 0 Then
                        'もともと選択している人がいたら再度選択する
                        If m_dtTanpin.Rows.Find(wText) IsNot Nothing Then
                            PO_combo.Text = wText
                        End If
                    End If
                Case Else

                    ' Other results skip the binding entirely, so the combo and m_dtTanpin keep
                    ' what they held before the call.
                    wErrMSG = "単品マスタの読み込みに失敗しました。"
                    Exit Try

            End Select


        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            wErrMSG = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally

            If wErrMSG <> "" Then
                MessageBox.Show(wErrMSG, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスに整備分類に登録されている仕入先の整備内容を展開する
    ''' </summary>
    Public Sub FK04_SetCombo_SeibiBnrNm(ByVal PI_SeibiBnrCd As String _
                                 , ByRef PO_combo As Ctl_GcColorCombo _
                                 , Optional ByRef PO_dtSeibiTnk As DataTable = Nothing)

        Dim wErrMSG As String = ""
        Dim wRtn As Com01Def.Com01Err
        Dim wDataSet As DataSet = Nothing
        Dim wSb As New System.Text.StringBuilder
        Dim wText As String
        Dim wCnt As Integer


        Try

            ' A missing combo returns quietly, leaving m_dtSeibiTnk as it was.
            If PO_combo Is Nothing Then Exit Try

            ' The current text is saved before rebinding, so the same maintenance name can be put
            ' back afterwards.
            wText = PO_combo.Text

            ' PI_SeibiBnrCd must not be Nothing. A blank class clears m_dtSeibiTnk, or the
            ' combo's items when no load has set it yet. A table handed out through PO_dtSeibiTnk
            ' is emptied too.
            If PI_SeibiBnrCd.Trim = "" Then
                If m_dtSeibiTnk IsNot Nothing Then
                    m_dtSeibiTnk.Rows.Clear()
                    PO_combo.DataSource = m_dtSeibiTnk
                Else
                    PO_combo.Items.Clear()
                End If
                PO_combo.SelectedIndex = -1
                Exit Try
            End If

            '******************************************************************************
            ' コンボボックスセット用データの取得
            '******************************************************************************
            wSb.Length = 0
            wSb.AppendLine("SELECT ")
            wSb.AppendLine(" M71.SEIBI_NM, ")
            ' Both prices come back as strings from CONVERT, so each row can be overwritten below
            ' with its display form.
            wSb.AppendLine(" CONVERT(VARCHAR,M71.TANKA) AS TANKA, ")
            wSb.AppendLine(" CONVERT(VARCHAR,M71.GENTANKA) AS GENTANKA, ")
            ' ISNULL turns a supplier missing from M42_SIRSK into an empty short name rather than
            ' NULL.
            wSb.AppendLine(" ISNULL(M42.SIRSK_RM,'') AS SIRSK_RM, ")
            wSb.AppendLine(" M71.LINE_NO, ")
            wSb.AppendLine(" M71.SIRSK_CD ")
            wSb.AppendLine("FROM ")
            wSb.AppendLine(" M71_SEIBI_TANKA AS M71 ")
            ' As in the item query, the supplier join is limited to the current company so that
            ' rows are not duplicated.
            wSb.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON M42.SIRSK_CD = M71.SIRSK_CD AND M42.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "' ")
            wSb.AppendLine("WHERE")

            ' The class code is trimmed before embedding. It must not be Nothing, though the blank
            ' check above has already read it.
            wSb.AppendLine(" M71.SEIBI_BNR_CD = '" & FK04_EscSql(PI_SeibiBnrCd.Trim) & "' AND M71.KAISYA_CD = '" & FK04_EscSql(FK01.gstrKaiCd) & "'")

            wSb.AppendLine("ORDER BY")
            ' LINE_NO is not qualified, yet only M71 supplies a column with that name, so rows
            ' follow M71's line order.
            wSb.AppendLine(" LINE_NO")
            'SQL実行
            wDataSet = New DataSet
            ' The result handling matches FK04_SetCombo_KanriNo: Ok and Inv bind the table, and
            ' any other result shows the read-error message.
            wRtn = FK01.gcnnMain.ExecuteAdapter(wSb.ToString, wDataSet, "")

            Select Case wRtn

                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv


                    With wDataSet.Tables(0)
                        ' The key on SEIBI_NM makes Rows.Find below work. Two lines with the same
                        ' name in one class make this throw, and the error is shown in the message
                        ' box.
                        .PrimaryKey = New DataColumn() {wDataSet.Tables(0).Columns("SEIBI_NM")}
                    End With

                    Dim wDispStrDolKbn As String = ""
                    ' FK01.gKetaTANKA_SYOSU_DISP sets the number of decimals from 0 to 3. Any
                    ' other value, negative ones included, falls to four places.
                    Select Case FK01.gKetaTANKA_SYOSU_DISP
                        Case 0
                            wDispStrDolKbn = "{0:#,0}"
                        Case 1
                            wDispStrDolKbn = "{0:#,0.0}"
                        Case 2
                            wDispStrDolKbn = "{0:#,0.00}"
                        Case 3
                            wDispStrDolKbn = "{0:#,0.000}"
                        Case Else
                            wDispStrDolKbn = "{0:#,0.0000}"
                    End Select

                    Dim wRow As DataRow
                    For wCnt = 0 To wDataSet.Tables(0).Rows.Count - 1

                        wRow = wDataSet.Tables(0).Rows(wCnt)
                        ' CDec parses the text back to a number before formatting. With two
                        ' decimals, 1234.5 becomes "1,234.50", and with zero it becomes "1,235".
                        wRow("TANKA") = String.Format(wDispStrDolKbn, CDec(wRow("TANKA")))
                        wRow("GENTANKA") = String.Format(wDispStrDolKbn, CDec(wRow("GENTANKA")))

                    Next


                    ' The formatted table becomes the shared field and the combo's data source, so
                    ' later reads see the display strings, not the numbers.
                    m_dtSeibiTnk = wDataSet.Tables(0)

                    ' As for items, the caller's variable is updated only when it already held a
                    ' table.
                    If PO_dtSeibiTnk IsNot Nothing Then
                        PO_dtSeibiTnk = m_dtSeibiTnk
                    End If

                    ' The new table replaces the old binding. Clearing the selection next stops
                    ' the first row from being picked automatically.
                    PO_combo.DataSource = m_dtSeibiTnk
                    '選択項目全解除
                    PO_combo.SelectedIndex = -1

                    ' 590 is the sum of the four visible widths: 280, 80, 80 and 150.
                    PO_combo.DropDown.AutoWidth = False
                    PO_combo.DropDown.Width = 590
                    PO_combo.ListHeaderPane.Visible = True
                    PO_combo.ListDefaultColumn.AutoWidth = False
                    PO_combo.ListColumns(0).Header.Text = "整備名"
                    PO_combo.ListColumns(0).Width = 280
                    PO_combo.ListColumns(1).Header.Text = "単価"
                    PO_combo.ListColumns(1).Width = 80
                    PO_combo.ListColumns(2).Header.Text = "原単価"
                    PO_combo.ListColumns(2).Width = 80
                    PO_combo.ListColumns(3).Header.Text = "仕入先略名"
                    PO_combo.ListColumns(3).Width = 150
                    ' Hides LINE_NO and SIRSK_CD, which stay in the rows for code that reads the
                    ' bound table.
                    For wCnt = 4 To 5
                        PO_combo.ListColumns(wCnt).Visible = False
                    Next

                    ' The saved text is put back only if it is still a SEIBI_NM in this class, so
                    ' switching to a class without that name leaves the combo unselected.
                    If PO_combo.Items.Count > 0 Then
                        'もともと選択している人がいたら再度選択する
                        If m_dtSeibiTnk.Rows.Find(wText) IsNot Nothing Then
                            PO_combo.Text = wText
                        End If
                    End If
                Case Else

                    ' Leaves both the combo and m_dtSeibiTnk unchanged, since the binding above
                    ' was skipped.
                    wErrMSG = "整備単価マスタの読み込みに失敗しました。"
                    Exit Try

            End Select


        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            wErrMSG = ex.Message & vbCrLf & vbCrLf & _
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name

        Finally

            If wErrMSG <> "" Then
                ' A blank class and a missing combo both leave werrMSG empty, so no box is shown
                ' for them.
                MessageBox.Show(wErrMSG, C_MODULE_NAME, _
                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Module

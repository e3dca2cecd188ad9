' Runs a modal lookup dialog for slip records, and builds and runs the SQL that reads slip headers
' from the live tables and, optionally, from the log tables. ShowSansyo creates one FRM_FK03_SIR
' on first use and caches it in m_SansyoForm. After ShowDialog it reads the selection the dialog
' left in the shared m_SansyoInfo, and EndSansyo closes that cached dialog. GetOneDenpyoWithLog
' and GetDenpyoLstWithLog fill the shared m_JokenFk03Sir condition and call MakeSqlRead_FK03Sir,
' which reads only that condition; they then run the query through gcnnMain and map rows with
' SetToStruct. Because the condition and dialog state are module-level, every caller of these
' methods shares one dialog and one condition.
Imports System.Text
Imports System.Globalization

Public Module FK03Sir
#Region "API実装"
  Private Const C_MODULE_NAME As String = "FK03Sir"

  '参照検索用フォームインスタンス
  Public m_SansyoForm As FRM_FK03_SIR
  ''' <summary>
  ''' Selection handed from the dialog back to ShowSansyo. It is reset before each ShowDialog, and
  ''' its Initialize allocates a fresh list each time, so a list already returned to a caller is not
  ''' emptied by the next lookup.
  ''' </summary>
  Public m_SansyoInfo As gtypFK03SirInfo
  ''' <summary>
  ''' The single search condition read by MakeSqlRead_FK03Sir. Each reader method re-initializes it
  ''' before setting its own fields, so values left by an earlier caller are wiped first.
  ''' </summary>
  Public m_JokenFk03Sir As gtypFK03Sir_Joken

  ''' <summary>
  ''' Mi is 0, Sumi is 1 and Any is -1; in this module it is only passed into the dialog's initial
  ''' condition.
  ''' </summary>
  Public Enum genmFK03InitialCond_KeijoFl
    Mi
    Sumi
    Any = -1
  End Enum
  Public Enum genmFK03SirInitialCond_LogData
    OutOfUse
    Include
    Declude
  End Enum
  ''' <summary>
  ''' 参照検索を開始する
  ''' </summary>
  ''' <param name="PI_OwnerForm">呼び出し元フォーム</param>
  ''' <param name="PI_InitialCond_KeijoFl">初期表示時の計上区分</param>
  ''' <param name="PI_InitialCond_LogData">初期表示時、ログ対象に含める(既定値FALSE)</param>
  ''' <param name="PI_CanUseDenpyoHyouji">伝票表示区分による制約を行う(既定値FALSE)</param>
  ''' <returns>0:OK,100:キャンセル,0〇以外:検索中止</returns>
  Public Function ShowSansyo(ByRef PI_OwnerForm As Form, ByRef PO_SelLst As List(Of gtypFK03Sir),
                             Optional ByVal PI_InitialCond_KeijoFl As genmFK03InitialCond_KeijoFl = genmFK03InitialCond_KeijoFl.Any,
                             Optional PI_CanMultiSelect As Boolean = False _
                             , Optional PI_CanUseDenpyoHyouji As Boolean = False _
                             , Optional ByVal PI_InitialCond_LogData As genmFK03SirInitialCond_LogData = genmFK03SirInitialCond_LogData.OutOfUse) As Integer
    ' The result stays -255 until it is set, so an Abort during dialog construction or any
    ' exception leaves a negative result. The Finally block then disposes the cached dialog, and
    ' the next call builds a new one. When the dialog already exists, the optional arguments are
    ' ignored, since they only feed the constructor.
    Dim strErrMsg As String = ""
    Dim intRtn As Integer = -255

    Try
      strErrMsg = ""
      ' Empties whatever list the caller passed, so the caller sees an empty list on cancel or
      ' error.
      PO_SelLst.Clear()
      m_SansyoInfo.Initialize()
      ' The dialog is built once and reused across calls until it is disposed below or dropped by
      ' EndSansyo.
      If m_SansyoForm Is Nothing Then
        Dim udtInitialCond As gtypFK03SirInitialCond
        udtInitialCond.Default_KeijoFl = PI_InitialCond_KeijoFl
        udtInitialCond.CanMultiSelect = PI_CanMultiSelect
        udtInitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
        udtInitialCond.Default_LogData = PI_InitialCond_LogData
        m_SansyoForm = New FRM_FK03_SIR(udtInitialCond)
        ' The constructor reports an initialization failure through DialogResult Abort; leaving
        ' with -255 makes Finally dispose it.
        If m_SansyoForm.DialogResult = Windows.Forms.DialogResult.Abort Then
          'イニシャライズでエラー
          Exit Try
        End If
      End If
      m_SansyoForm.ShowDialog(PI_OwnerForm)
      If m_SansyoInfo.IsSelected Then
        ' Replaces the caller's reference with the list held in m_SansyoInfo, so caller and module
        ' share that list object until the next Initialize allocates a new one.
        PO_SelLst = m_SansyoInfo.SelLst
        intRtn = C_ERR_NONE
      Else
        intRtn = C_ERR_CANCEL
      End If
      Exit Try
    Catch ex As Exception
      ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring type
      ' and method name.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    Finally
      ' Only a negative result drops the dialog. The inner Try also absorbs the exception from
      ' Dispose when the form was never created.
      If intRtn < 0 Then
        Try
          m_SansyoForm.Dispose()
          m_SansyoForm = Nothing
        Catch ex As Exception
        End Try
      End If
      If strErrMsg <> "" Then
        MessageBox.Show(strErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
    End Try
    Return intRtn
  End Function

  ''' <summary>
  ''' 参照画面を閉じる
  ''' </summary>
  Public Sub EndSansyo()
    Try
      If m_SansyoForm IsNot Nothing Then
        ' The flag is set before Close, so it is already true while the form runs its closing
        ' handlers. The reference is then dropped so the next ShowSansyo builds a new dialog.
        m_SansyoInfo.LetFormClose = True
        m_SansyoForm.Close()
        m_SansyoForm = Nothing
      End If
    Catch ex As Exception

    End Try
  End Sub
  ''' <summary>
  ''' 1伝票を読み込む,IDによる検索(仕入履歴、仕入明細共通)
  ''' </summary>
  ''' <param name="PI_DataNo">IDデータNO</param>
  ''' <param name="PO_Struct">出力構造体</param>
  ''' <param name="PO_ErrMsg">エラーメッセージ</param>
  ''' <returns>C_ERR_NONE,C_ERR_UNKNOWN,C_ERR_INV</returns>
  Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypFK03Sir, ByRef PO_ErrMsg As String) As Integer
    ' Looks up one record by data number in both live and log tables. Both bounds get the same
    ' value, giving SH.DATA_NO >= n AND SH.DATA_NO <= n. topN and the DEN_NO ascending sort are
    ' kept from Initialize.
    Const C_THIS_FNC As String = C_MODULE_NAME & "GetOneDenpyoWithLog"
    Dim intRtn As Integer = -255
    Dim udtDB01Err As Com01Def.Com01Err
    Dim strSql As String
    Dim CMTDs As DataSet = Nothing

    Try
      PO_ErrMsg = ""
      m_JokenFk03Sir.Initialize()
      m_JokenFk03Sir.DATA_NO_from = CStr(PI_DataNo)
      m_JokenFk03Sir.DATA_NO_to = CStr(PI_DataNo)
      m_JokenFk03Sir.LogData_Include = True
      strSql = ""
      If MakeSqlRead_FK03Sir(strSql, PO_ErrMsg) <> C_ERR_NONE Then
        Exit Try
      End If
      CMTDs = New DataSet
      udtDB01Err = gcnnMain.ExecuteAdapter(strSql, CMTDs, "")
      If udtDB01Err <> Com01Def.Com01Err.Nml Then
        If udtDB01Err = Com01Def.Com01Err.Inv Then
          ' A database result of Inv returns 15 with no message; any other failure returns -255
          ' with a message.
          intRtn = 15
          Exit Try
        End If
        PO_ErrMsg = "仕入データ、仕入履歴データの読み込みに失敗しました。"
        Exit Try
      End If
      ' Only the first row is mapped. An empty result makes Rows(0) throw, and the Catch turns
      ' that into the exception text in PO_ErrMsg and a return of -255.
      SetToStruct(CMTDs.Tables(0).Rows(0), PO_Struct)
      intRtn = C_ERR_NONE
      Exit Try
    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    Finally
      Try
        ' The DataSet is disposed on every path, including the early exits.
        If Not CMTDs Is Nothing Then
          CMTDs.Dispose()
          CMTDs = Nothing
        End If
      Catch ex As Exception
      End Try
    End Try
    Return intRtn

  End Function
  ''' <summary>
  ''' 1伝票を読み込む,DENNOによる検索(仕入履歴のみ）
  ''' </summary>
  ''' <param name="PI_DenNo">仕入伝票NO</param>
  ''' <param name="PO_DataList">出力構造体</param>
  ''' <param name="PO_ErrMsg">エラーメッセージ</param>
  ''' <returns>C_ERR_NONE,C_ERR_UNKNOWN,C_ERR_INV</returns>
  Public Function GetDenpyoLstWithLog(ByVal PI_DenNo As Integer, ByRef PO_DataList As List(Of gtypFK03Sir), ByRef PO_ErrMsg As String) As Integer
    ' Reads every row for one slip number, live and log, into PO_DataList. topN is turned off so
    ' the result is not capped, and rows are appended in the query's DEN_NO ascending order.
    Const C_THIS_FNC As String = C_MODULE_NAME & "GetDenpyoLstWithLog"
    Dim intRtn As Integer = -255
    Dim udtDB01Err As Com01Def.Com01Err
    Dim strSql As String
    Dim CMTDs As DataSet = Nothing
    ' gtypFK03Sir is a Structure, so each Add stores a copy and list entries never share this
    ' variable; SetToStruct re-initializes it for every row.
    Dim udtRec As New gtypFK03Sir

    Try
      PO_ErrMsg = ""
      ' A Nothing list is rejected with a message and -255 before the shared condition is touched.
      If PO_DataList Is Nothing Then
        PO_ErrMsg = "仕入データを設定するリストがNothingです"
        Exit Try
      End If
      PO_DataList.Clear()
      m_JokenFk03Sir.Initialize()
      m_JokenFk03Sir.DEN_NO_from = CStr(PI_DenNo)
      m_JokenFk03Sir.DEN_NO_to = CStr(PI_DenNo)
      '--------2020/07/04------------>>>>>
      m_JokenFk03Sir.LogData_Include = True
      '--------2020/07/04------------<<<<<
      m_JokenFk03Sir.topN = False
      strSql = ""
      If MakeSqlRead_FK03Sir(strSql, PO_ErrMsg) <> C_ERR_NONE Then
        Exit Try
      End If
      CMTDs = New DataSet
      udtDB01Err = gcnnMain.ExecuteAdapter(strSql, CMTDs, "")
      If udtDB01Err <> Com01Def.Com01Err.Nml Then
        If udtDB01Err = Com01Def.Com01Err.Inv Then
          intRtn = 15
          Exit Try
        End If
        PO_ErrMsg = "仕入データ、仕入履歴データの読み込みに失敗しました。"
        Exit Try
      End If
      With CMTDs.Tables(0)
        For i As Integer = 0 To .Rows.Count - 1
          SetToStruct(.Rows(i), udtRec)
          PO_DataList.Add(udtRec)
        Next
      End With
      intRtn = C_ERR_NONE
      Exit Try
    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    Finally
      Try
        If Not CMTDs Is Nothing Then
          CMTDs.Dispose()
          CMTDs = Nothing
        End If
      Catch ex As Exception
      End Try
    End Try
    Return intRtn

  End Function
#End Region
#Region "内部関数"
  ''' <summary>
  ''' FK03SIR用のSQL作成
  ''' </summary>
  ''' <returns>C_ERR_UNKNOWN/C_ERR_NONE</returns>
  Public Function MakeSqlRead_FK03Sir(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
    ' Builds the query text from m_JokenFk03Sir alone. Pass 0 builds a subquery HIT over the live
    ' tables. Pass 1 builds the same over the log tables, only when LogData_Include is set. The
    ' halves are then joined by UNION ALL, or the live one is used alone, and an ORDER BY from
    ' SortField and SortAsc is appended. An unparsable number bound returns -255 with a message
    ' and leaves PO_Sql empty.
    Dim sbSelect As New StringBuilder
    Dim intRtn As Integer = -255
    Dim strSql_shirDenpyou As String = ""
    Dim strSql_shirDenpyouLog As String = ""

    Try
      PO_Sql = ""
      PO_ErrMsg = ""

      '伝票データ読込
      Dim lstColNm As New List(Of String)
      ' ListEnd and ColCnt are skipped as markers; entries listed after ColCnt are still used.
      For Each strColNm In [Enum].GetNames(GetType(colIdx_FK03Sir))
        If strColNm <> "ListEnd" AndAlso strColNm <> "ColCnt" Then
          lstColNm.Add(strColNm)
        End If
      Next

      For ilog As Integer = 0 To 1
        Dim strTableHd As String = ""
        Dim strTableBd As String = ""

        If ilog = 0 Then
          strTableHd = "D31_SIR_HD"
          strTableBd = "D32_SIR_BD"
        Else
          strTableHd = "DR31_SIR_HD_LOG"
          strTableBd = "DR32_SIR_BD_LOG"
          If m_JokenFk03Sir.LogData_Include Then
            ' The builder still holds the live query, already copied to strSql_shirDenpyou at the
            ' end of pass 0. Clearing it keeps that text out of the log query.
            sbSelect.Length = 0
          Else
            strSql_shirDenpyouLog = ""
            Exit For
          End If
        End If

        If m_JokenFk03Sir.topN Then
          ' With topN each subquery is capped at gunyDEN_SEARCH_TOP rows; which rows are kept
          ' depends on the ORDER BY added later.
          sbSelect.AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " HIT.*  ")
        Else
          sbSelect.AppendLine("SELECT HIT.*  ")
        End If
        sbSelect.AppendLine("FROM ")
        sbSelect.AppendLine(" ( ")
        ' DISTINCT collapses the repeated header rows the body join yields when a header has
        ' several matching body rows, since only header and lookup columns are selected.
        sbSelect.AppendLine("SELECT DISTINCT ")
        For i As Integer = 0 To lstColNm.Count - 1
          ' Only D31_ names become columns, with the prefix removed: D31_DEN_NO yields "
          ' SH.DEN_NO,". Names such as TOKSK_RM or LOG_FL are skipped here and supplied explicitly
          ' below. Each D31_ name must exist in both header tables.
          Dim strColNm As String = lstColNm(i).Replace("D31_", "")
          If lstColNm(i).StartsWith("D31_") Then
            sbSelect.AppendLine(" SH." & strColNm & ",")
          End If
        Next

        '---2020/07/04 修正---------------->>>>>
        If ilog = 0 Then
          ' Live rows get a constant LOG_FL of 0, so both halves of the UNION ALL have the same
          ' columns in the same order.
          sbSelect.AppendLine(" 0 AS LOG_FL, ")
        Else
          sbSelect.AppendLine(" SH.LOG_FL AS LOG_FL, ")
        End If
        '---2020/07/04 修正----------------<<<<<
        sbSelect.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        sbSelect.AppendLine(" ISNULL(GE.GENBA_NM1, '') AS GENBA_NM1, ")
        sbSelect.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
        ' This last lookup column has no trailing comma, closing the list that the D31_ loop
        ' leaves open.
        sbSelect.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

        sbSelect.AppendLine("FROM ")
        sbSelect.AppendLine(" " & strTableHd & " AS SH ")
        ' The body table is joined only when IsNeedBdJoin is true. Every SB condition below is
        ' emitted only under fields that IsNeedBdJoin checks, so SB is never referenced without
        ' this join.
        If m_JokenFk03Sir.IsNeedBdJoin Then
          sbSelect.AppendLine(" INNER JOIN " & strTableBd & " AS SB ON ")
          sbSelect.AppendLine("   SB.DATA_NO = SH.DATA_NO AND ")
          If ilog <> 0 Then
            ' In the log tables a header pairs only with body rows of the same MNT_YMD, not with
            ' bodies from other maintenance entries of the same data number.
            sbSelect.AppendLine(" SB.MNT_YMD = SH.MNT_YMD AND ")
          End If
          sbSelect.AppendLine("   SB.KAISYA_CD = '" & gstrKaiCd & "'")
        End If
        sbSelect.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sbSelect.AppendLine("   TK.TOKSK_CD = SH.TOKSK_CD AND ")
        sbSelect.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "'")
        sbSelect.AppendLine(" LEFT JOIN M33_GENBA AS GE ON ")
        sbSelect.AppendLine("   GE.TOKSK_CD = SH.TOKSK_CD AND ")
        sbSelect.AppendLine("   GE.GENBA_CD = SH.GENBA_CD AND ")
        sbSelect.AppendLine("   GE.KAISYA_CD = '" & gstrKaiCd & "'")
        sbSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
        sbSelect.AppendLine("   TN1.TAN_CD = SH.TAN_CD AND ")
        sbSelect.AppendLine("   TN1.KAISYA_CD = '" & gstrKaiCd & "'")
        sbSelect.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sbSelect.AppendLine("   JG.JIGYOU_CD = SH.JIGYOU_CD AND ")
        sbSelect.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")
        sbSelect.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
        sbSelect.AppendLine("   TN2.TAN_CD = SH.INPMAN AND ")
        sbSelect.AppendLine("   TN2.KAISYA_CD = '" & gstrKaiCd & "'")

        ' Each condition ends in AND, and the company condition at the end closes the chain, so
        ' the WHERE is complete whichever filters are present.
        sbSelect.AppendLine("WHERE ")
        If ilog <> 0 Then
          ' From the log tables, only rows whose LOG_FL equals genmLogKbn.Sakujyo are read.
          sbSelect.AppendLine(" SH.LOG_FL = " & genmLogKbn.Sakujyo & " AND ")
        End If
        If m_JokenFk03Sir.IsNeedBdJoin Then
          '特定の伝票区分を除外する
          sbSelect.AppendLine(" SB.DENKU_CD NOT IN ('965', '975') AND ")
        End If

        If m_JokenFk03Sir.SIRSK_CD.Trim <> "" Then
          sbSelect.AppendLine(" SH.SIRSK_CD = '" & m_JokenFk03Sir.SIRSK_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.SIRSK_NM_like.Trim <> "" Then
          ' Both sides are lowered, so the match ignores case, and either name column may match.
          sbSelect.AppendLine(" (LOWER(SH.SIRSK_NM1) LIKE LOWER(N'%" & Com06_ForSql(m_JokenFk03Sir.SIRSK_NM_like.Trim, False) & "%') " _
                              & " OR LOWER(SH.SIRSK_NM2) LIKE LOWER(N'%" & Com06_ForSql(m_JokenFk03Sir.SIRSK_NM_like.Trim, False) & "%')) AND ")
        End If
        If m_JokenFk03Sir.DEN_NO_from.Trim <> "" Then
          Dim lngDenNoFrom As Long
          ' Number bounds are parsed with the invariant culture and written back from the parsed
          ' Long, so only digits and a sign reach the SQL. A bad value ends the whole build, on
          ' whichever pass it is met.
          If Not Long.TryParse(m_JokenFk03Sir.DEN_NO_from.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, lngDenNoFrom) Then
            PO_ErrMsg = "伝票NOの指定が正しくありません。"
            Exit Try
          End If
          sbSelect.AppendLine(" SH.DEN_NO >= " & lngDenNoFrom.ToString(CultureInfo.InvariantCulture) & " AND ")
        End If
        If m_JokenFk03Sir.DEN_NO_to.Trim <> "" Then
          Dim lngDenNoTo As Long
          If Not Long.TryParse(m_JokenFk03Sir.DEN_NO_to.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, lngDenNoTo) Then
            PO_ErrMsg = "伝票NOの指定が正しくありません。"
            Exit Try
          End If
          sbSelect.AppendLine(" SH.DEN_NO <= " & lngDenNoTo.ToString(CultureInfo.InvariantCulture) & " AND ")
        End If
        If m_JokenFk03Sir.DATA_NO_from.Trim <> "" Then
          Dim lngDataNoFrom As Long
          If Not Long.TryParse(m_JokenFk03Sir.DATA_NO_from.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, lngDataNoFrom) Then
            PO_ErrMsg = "データNOの指定が正しくありません。"
            Exit Try
          End If
          sbSelect.AppendLine(" SH.DATA_NO >= " & lngDataNoFrom.ToString(CultureInfo.InvariantCulture) & " AND ")
        End If
        If m_JokenFk03Sir.DATA_NO_to.Trim <> "" Then
          Dim lngDataNoTo As Long
          If Not Long.TryParse(m_JokenFk03Sir.DATA_NO_to.Trim, NumberStyles.Integer, CultureInfo.InvariantCulture, lngDataNoTo) Then
            PO_ErrMsg = "データNOの指定が正しくありません。"
            Exit Try
          End If
          sbSelect.AppendLine(" SH.DATA_NO <= " & lngDataNoTo.ToString(CultureInfo.InvariantCulture) & " AND ")
        End If
        If m_JokenFk03Sir.DEN_YMD_from.Trim <> "" Then
          sbSelect.AppendLine(" SH.DEN_YMD >= '" & m_JokenFk03Sir.DEN_YMD_from.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.DEN_YMD_to.Trim <> "" Then
          sbSelect.AppendLine(" SH.DEN_YMD <= '" & m_JokenFk03Sir.DEN_YMD_to.Trim.Replace("'", "''") & "' AND ")

        End If
        ' Both flags true, as after Initialize, adds no filter. Exactly one true filters on that
        ' KEIJO_FL value. Both false also adds nothing, since neither Case matches.
        If Not (m_JokenFk03Sir.KEIJO_off AndAlso m_JokenFk03Sir.KEIJO_on) Then
          Select Case True
            Case m_JokenFk03Sir.KEIJO_off
              sbSelect.AppendLine(" SH.KEIJO_FL = " & CInt(genmKeijoFl.Mi) & " AND ")
            Case m_JokenFk03Sir.KEIJO_on
              sbSelect.AppendLine(" SH.KEIJO_FL = " & CInt(genmKeijoFl.Sumi) & " AND ")
          End Select
        End If
        If m_JokenFk03Sir.HTU_NO_from.Trim <> "" Then
          Dim strHtuNo As String = m_JokenFk03Sir.HTU_NO_from.Trim
          ' Bounds are right-aligned to nine characters before the string comparison. For example,
          ' "99" padded sorts below "100" padded, whereas unpadded "99" would sort above "100".
          sbSelect.AppendLine(" SH.HTU_NO >= '" & Com06_ForSql(strHtuNo.PadLeft(9), False) & "' AND ")
        End If
        If m_JokenFk03Sir.HTU_NO_to.Trim <> "" Then
          Dim strHtuNo As String = m_JokenFk03Sir.HTU_NO_to.Trim
          ' Blank numbers are excluded because spaces sort below digits, and a blank value would
          ' otherwise pass the upper bound.
          sbSelect.AppendLine(" LTRIM(SH.HTU_NO) <> '' AND ")
          sbSelect.AppendLine(" SH.HTU_NO <= '" & Com06_ForSql(strHtuNo.PadLeft(9), False) & "' AND ")
        End If
        If m_JokenFk03Sir.LastChgYmd_from.Trim <> "" Then
          ' Appending 00:00:00 to the formatted day makes the lower bound include that whole day.
          sbSelect.AppendLine(" SH.CHG_YMD >= '" & Com06_DayFmt(m_JokenFk03Sir.LastChgYmd_from.Trim) & " 00:00:00' AND ")
        End If
        If m_JokenFk03Sir.TOKSK_CD.Trim <> "" Then
          sbSelect.AppendLine(" SH.TOKSK_CD = '" & m_JokenFk03Sir.TOKSK_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.GENBA_CD.Trim <> "" Then
          sbSelect.AppendLine(" SH.GENBA_CD = '" & m_JokenFk03Sir.GENBA_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.JIGYOU_CD.Trim <> "" Then
          sbSelect.AppendLine(" SH.JIGYOU_CD = '" & m_JokenFk03Sir.JIGYOU_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.BUKA_CD.Trim <> "" Then
          sbSelect.AppendLine(" SH.BUKA_CD = '" & m_JokenFk03Sir.BUKA_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.TAN_CD.Trim <> "" Then
          sbSelect.AppendLine(" SH.TAN_CD = '" & m_JokenFk03Sir.TAN_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.TEKI_NM_like.Trim <> "" Then
          sbSelect.AppendLine(" SH.TEKI_NM LIKE N'%" & m_JokenFk03Sir.TEKI_NM_like.Trim.Replace("'", "''") & "%' AND ")
        End If
        If m_JokenFk03Sir.GOTANTOU_like.Trim <> "" Then
          sbSelect.AppendLine(" (LOWER(SH.GOTANTOU) LIKE LOWER(N'%" & Com06_ForSql(m_JokenFk03Sir.GOTANTOU_like.Trim, False) & "%')) AND ")
        End If
        If m_JokenFk03Sir.JYU_NO_from.Trim <> "" Then
          Dim strJyuNo As String = m_JokenFk03Sir.JYU_NO_from.Trim
          sbSelect.AppendLine(" SB.JYU_NO >= '" & strJyuNo.PadLeft(9).Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.JYU_NO_to.Trim <> "" Then
          Dim strJyuNo As String = m_JokenFk03Sir.JYU_NO_to.Trim
          ' Same padding and blank exclusion as the HTU_NO bounds, applied to the body column.
          sbSelect.AppendLine(" LTRIM(SB.JYU_NO) <> '' AND " & vbCrLf & " SB.JYU_NO <= '" & strJyuNo.PadLeft(9).Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.HIN_CD.Trim <> "" Then
          sbSelect.AppendLine(" SB.HIN_CD = '" & m_JokenFk03Sir.HIN_CD.Trim.Replace("'", "''") & "' AND ")
        End If
        If m_JokenFk03Sir.HIN_NM1_like.Trim <> "" Then
          sbSelect.AppendLine(" SB.HIN_NM1 LIKE N'%" & m_JokenFk03Sir.HIN_NM1_like.Trim.Replace("'", "''") & "%' AND ")
        End If
        If m_JokenFk03Sir.BIKOU_like.Trim <> "" Then
          sbSelect.AppendLine(" (SB.BIKOU LIKE N'%" & m_JokenFk03Sir.BIKOU_like.Trim.Replace("'", "''") & "%') AND ")
        End If
        ' Same rule as the KEIJO flags: a CHECK_MK filter appears only when exactly one flag is
        ' true.
        If Not (m_JokenFk03Sir.MARK_on AndAlso m_JokenFk03Sir.MARK_off) Then
          Select Case True
            Case m_JokenFk03Sir.MARK_on
              sbSelect.AppendLine(" SB.CHECK_MK = 1 AND ")
            Case m_JokenFk03Sir.MARK_off
              sbSelect.AppendLine(" SB.CHECK_MK = 0 AND ")
          End Select
        End If
        If m_JokenFk03Sir.INPMAN.Trim <> "" Then
          sbSelect.AppendLine(" SH.INPMAN = '" & m_JokenFk03Sir.INPMAN.Trim.Replace("'", "''") & "' AND ")
        End If
        sbSelect.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSelect.AppendLine(" ) AS HIT ")

        ' Inside each subquery an ORDER BY is added only when capped halves feed the union, so
        ' each TOP keeps rows by the requested sort before the outer query merges and re-sorts
        ' them. Without log data, the ORDER BY is added once after the loop instead.
        If m_JokenFk03Sir.topN AndAlso m_JokenFk03Sir.LogData_Include Then
          sbSelect.AppendLine("ORDER BY ")
          Select Case m_JokenFk03Sir.SortField
            Case genmFK03SirSort.DEN_YMD
              If m_JokenFk03Sir.SortAsc = False Then
                sbSelect.AppendLine(" HIT.DEN_YMD DESC, HIT.DEN_NO DESC ")
              Else
                sbSelect.AppendLine(" HIT.DEN_YMD ASC, HIT.DEN_NO ASC ")
              End If
            Case genmFK03SirSort.CHG_YMD
              If m_JokenFk03Sir.SortAsc = False Then
                sbSelect.AppendLine(" HIT.CHG_YMD DESC, HIT.DATA_NO DESC ")
              Else
                sbSelect.AppendLine(" HIT.CHG_YMD ASC, HIT.DATA_NO ASC ")
              End If
            Case Else
              If m_JokenFk03Sir.SortAsc = False Then
                sbSelect.AppendLine(" HIT.DEN_NO DESC ")
              Else
                sbSelect.AppendLine(" HIT.DEN_NO ASC ")
              End If
          End Select
        End If
        If ilog = 0 Then
          strSql_shirDenpyou = sbSelect.ToString()
        Else
          strSql_shirDenpyouLog = sbSelect.ToString()
        End If
      Next

      '2つをUNION ALL
      If m_JokenFk03Sir.LogData_Include Then
        ' UNION ALL does not remove rows repeated across the two halves. With topN each half gives
        ' up to gunyDEN_SEARCH_TOP rows, and the outer TOP cuts the merged set back to that count.
        sbSelect.Length = 0
        '非ログを取得
        If m_JokenFk03Sir.topN Then
          sbSelect.AppendLine("SELECT TOP " & gunyDEN_SEARCH_TOP & " ")
        Else
          sbSelect.AppendLine("SELECT ")
        End If
        sbSelect.AppendLine(" SHA.* ")
        sbSelect.AppendLine("FROM ")
        sbSelect.AppendLine(" (")
        sbSelect.AppendLine("(" & strSql_shirDenpyou & ")")
        sbSelect.AppendLine(" UNION ALL ")
        sbSelect.AppendLine("(" & strSql_shirDenpyouLog & ")")
        sbSelect.AppendLine(" ) AS SHA ")
        sbSelect.AppendLine("ORDER BY ")
        ' The outer sort repeats the inner keys on the SHA alias; the date sorts use DEN_NO or
        ' DATA_NO as tie-breaker.
        Select Case m_JokenFk03Sir.SortField
          Case genmFK03SirSort.DEN_YMD
            If m_JokenFk03Sir.SortAsc = False Then
              sbSelect.AppendLine(" SHA.DEN_YMD DESC, SHA.DEN_NO DESC ")
            Else
              sbSelect.AppendLine(" SHA.DEN_YMD ASC, SHA.DEN_NO ASC ")
            End If
          Case genmFK03SirSort.CHG_YMD
            If m_JokenFk03Sir.SortAsc = False Then
              sbSelect.AppendLine(" SHA.CHG_YMD DESC, SHA.DATA_NO DESC ")
            Else
              sbSelect.AppendLine(" SHA.CHG_YMD ASC, SHA.DATA_NO ASC ")
            End If
          Case Else
            If m_JokenFk03Sir.SortAsc = False Then
              sbSelect.AppendLine(" SHA.DEN_NO DESC ")
            Else
              sbSelect.AppendLine(" SHA.DEN_NO ASC ")
            End If
        End Select
      Else
        ' Without log data the live query is reused as is, and the ORDER BY applies directly to
        ' its HIT alias.
        sbSelect.Length = 0
        sbSelect.AppendLine(strSql_shirDenpyou)
        sbSelect.AppendLine("ORDER BY ")
        Select Case m_JokenFk03Sir.SortField
          Case genmFK03SirSort.DEN_YMD
            If m_JokenFk03Sir.SortAsc = False Then
              sbSelect.AppendLine(" HIT.DEN_YMD DESC, HIT.DEN_NO DESC ")
            Else
              sbSelect.AppendLine(" HIT.DEN_YMD ASC, HIT.DEN_NO ASC ")
            End If
          Case genmFK03SirSort.CHG_YMD
            If m_JokenFk03Sir.SortAsc = False Then
              sbSelect.AppendLine(" HIT.CHG_YMD DESC, HIT.DATA_NO DESC ")
            Else
              sbSelect.AppendLine(" HIT.CHG_YMD ASC, HIT.DATA_NO ASC ")
            End If
          Case Else
            If m_JokenFk03Sir.SortAsc = False Then
              sbSelect.AppendLine(" HIT.DEN_NO DESC ")
            Else
              sbSelect.AppendLine(" HIT.DEN_NO ASC ")
            End If
        End Select
      End If
      PO_Sql = sbSelect.ToString()
      intRtn = C_ERR_NONE

    Catch ex As Exception
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
    End Try
    Return intRtn
  End Function
  ''' <summary>
  ''' Resets the structure, then reads header columns by name, trimming strings and converting flag
  ''' columns through CInt to their enum types. The names are the D31_ entries of colIdx_FK03Sir
  ''' without the prefix, so renaming one there requires renaming it here.
  ''' </summary>
  Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Sir)
    PO_Struct.Initialize()
    PO_Struct.DATA_NO = CInt(PI_dr.Item("DATA_NO"))
    PO_Struct.DEN_YMD = CStr(PI_dr.Item("DEN_YMD")).Trim
    PO_Struct.DEN_NO = CInt(PI_dr.Item("DEN_NO"))
    PO_Struct.SIRSK_CD = CStr(PI_dr.Item("SIRSK_CD")).Trim
    PO_Struct.SIRSK_NM1 = CStr(PI_dr.Item("SIRSK_NM1")).Trim
    PO_Struct.SIRSK_NM2 = CStr(PI_dr.Item("SIRSK_NM2")).Trim
    PO_Struct.GENKAKE_FL = CType(CInt(PI_dr.Item("GENKAKE_FL")), genmGenKakeFl)
    PO_Struct.TAX_PROC_FL = CType(CInt(PI_dr.Item("TAX_PROC_FL")), genmTaxProcFl)
    PO_Struct.HDATA_NO = CInt(PI_dr.Item("HDATA_NO"))
    PO_Struct.HTU_NO = CStr(PI_dr.Item("HTU_NO")).Trim
    PO_Struct.KEIJO_FL = CType(CInt(PI_dr.Item("KEIJO_FL")), genmKeijoFl)
  End Sub
#End Region

#Region "関数間でやりとりする構造体など"
  ''' <summary>
  ''' An empty string, or both flags of a pair true, means no filter. Initialize sets that state,
  ''' plus a capped, live-only search sorted by DEN_NO ascending. Number bounds are text and are
  ''' parsed only when the SQL is built.
  ''' </summary>
  Public Structure gtypFK03Sir_Joken
    Public DATA_NO_from As String
    Public DATA_NO_to As String
    Public DEN_NO_from As String
    Public DEN_NO_to As String
    Public HTU_NO_from As String
    Public HTU_NO_to As String
    Public DEN_YMD_from As String
    Public DEN_YMD_to As String
    Public SIRSK_CD As String
    Public SIRSK_NM_like As String
    Public TOKSK_CD As String
    Public GENBA_CD As String
    Public LastChgYmd_from As String
    Public KEIJO_on As Boolean
    Public KEIJO_off As Boolean
    Public JIGYOU_CD As String
    Public BUKA_CD As String
    Public TAN_CD As String
    Public TEKI_NM_like As String
    Public GOTANTOU_like As String
    Public INPMAN As String
    Public JYU_NO_from As String
    Public JYU_NO_to As String
    Public HIN_CD As String
    Public HIN_NM1_like As String
    Public BIKOU_like As String
    Public MARK_on As Boolean
    Public MARK_off As Boolean
    Public topN As Boolean
    Public LogData_Include As Boolean
    Public SortField As genmFK03SirSort
    Public SortAsc As Boolean
    Public Sub Initialize()
      Me.DATA_NO_from = ""
      Me.DATA_NO_to = ""
      Me.DEN_NO_from = ""
      Me.DEN_NO_to = ""
      Me.HTU_NO_from = ""
      Me.HTU_NO_to = ""
      Me.DEN_YMD_from = ""
      Me.DEN_YMD_to = ""
      Me.SIRSK_CD = ""
      Me.SIRSK_NM_like = ""
      Me.TOKSK_CD = ""
      Me.GENBA_CD = ""
      Me.LastChgYmd_from = ""
      Me.KEIJO_on = True
      Me.KEIJO_off = True
      Me.JIGYOU_CD = ""
      Me.BUKA_CD = ""
      Me.TAN_CD = ""
      Me.TEKI_NM_like = ""
      Me.GOTANTOU_like = ""
      Me.INPMAN = ""
      Me.JYU_NO_from = ""
      Me.JYU_NO_to = ""
      Me.HIN_CD = ""
      Me.HIN_NM1_like = ""
      Me.BIKOU_like = ""
      Me.MARK_on = True
      Me.MARK_off = True
      Me.topN = True
      Me.LogData_Include = False
      Me.SortField = genmFK03SirSort.DEN_NO
      Me.SortAsc = True
    End Sub
    ''' <summary>
    ''' The result defaults to False. MARK_on &lt;&gt; MARK_off is true exactly when one mark flag
    ''' is set, which is the only case that emits a CHECK_MK filter.
    ''' </summary>
    Public Function IsNeedBdJoin() As Boolean
      '仕入明細が必要な場合True
      If JYU_NO_from.Trim <> "" OrElse _
         JYU_NO_to.Trim <> "" OrElse _
         HIN_CD.Trim <> "" OrElse _
         HIN_NM1_like.Trim <> "" OrElse _
         BIKOU_like.Trim <> "" OrElse _
         MARK_on <> MARK_off Then
        IsNeedBdJoin = True
      End If
    End Function
  End Structure
  ''' <summary>
  ''' One header row as mapped by SetToStruct; it is the element type of both the dialog selection
  ''' and the read results.
  ''' </summary>
  Public Structure gtypFK03Sir
    Public DATA_NO As Integer
    Public DEN_YMD As String
    Public DEN_NO As Integer
    Public SIRSK_CD As String
    Public SIRSK_NM1 As String
    Public SIRSK_NM2 As String
    Public GENKAKE_FL As genmGenKakeFl
    Public TAX_PROC_FL As genmTaxProcFl
    Public HDATA_NO As Integer
    Public HTU_NO As String
    Public KEIJO_FL As genmKeijoFl
    Public Sub Initialize()
      DATA_NO = 0
      DEN_YMD = ""
      DEN_NO = 0
      SIRSK_CD = ""
      SIRSK_NM1 = ""
      SIRSK_NM2 = ""
      GENKAKE_FL = genmGenKakeFl.Kake
      TAX_PROC_FL = genmTaxProcFl.SeiqSoto
      HDATA_NO = 0
      HTU_NO = ""
      KEIJO_FL = genmKeijoFl.Mi
    End Sub
  End Structure
  '参照時の選択情報
  Public Structure gtypFK03SirInfo
    ''' <summary>
    ''' Initialize allocates a new list rather than clearing the old one, so a list handed out
    ''' earlier keeps its items.
    ''' </summary>
    Public SelLst As List(Of gtypFK03Sir)
    Public IsSelected As Boolean
    Public LetFormClose As Boolean
    Public Sub Initialize()
      SelLst = New List(Of gtypFK03Sir)
      SelLst.Clear()
      Me.IsSelected = False
      Me.LetFormClose = False
    End Sub
  End Structure

  ''' <summary>
  ''' Only the names are used here: each D31_ entry becomes a selected header column in both live
  ''' and log queries. ColCnt has the value 16, the count of entries above it; it and ListEnd are
  ''' skipped when building the column list.
  ''' </summary>
  Public Enum colIdx_FK03Sir
    LOG_FL
    D31_DEN_NO
    D31_DEN_YMD
    D31_HTU_NO
    D31_SIRSK_CD
    D31_SIRSK_NM1
    TOKSK_RM
    GENBA_NM1
    TAN_RM
    D31_TEKI_NM
    D31_SIME_YMD
    D31_KEIJO_FL
    D31_LINE_CNT
    D31_TOTAL_KIN
    INPMAN_RM
    D31_CHG_YMD
    ColCnt
    D31_DATA_NO
    D31_SIRSK_NM2
    D31_GENKAKE_FL
    D31_TAX_PROC_FL
    D31_HDATA_NO
    D31_MNT_YMD
    ListEnd
  End Enum

  ''' <summary>
  ''' Any value other than DEN_YMD or CHG_YMD sorts by DEN_NO alone.
  ''' </summary>
  Public Enum genmFK03SirSort
    DEN_YMD
    CHG_YMD
    DEN_NO
  End Enum
  ''' <summary>
  ''' Filled in ShowSansyo and passed to the dialog constructor only when a new dialog is created.
  ''' </summary>
  Public Structure gtypFK03SirInitialCond
    Public Default_KeijoFl As genmFK03InitialCond_KeijoFl
    Public CanMultiSelect As Boolean
    Public CanUseDenpyoHyouji As Boolean
    Public Default_LogData As genmFK03SirInitialCond_LogData
  End Structure
#End Region

End Module

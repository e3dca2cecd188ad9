' Looks up past estimate records: it shows a search dialog and reads estimate headers, optionally
' merged with their deleted-history rows, into gtypFK03Mit structures. ShowSansyo creates or
' reuses one module-level form and returns the rows the user picked through m_SansyoInfo.
' MakeSqlRead_FK03Mit builds its SQL only from the shared m_JokenFK03Mit conditions, so callers
' fill those first. GetOneDenpyoWithLog and GetDenpyoLstWithLog do exactly that: they overwrite
' m_JokenFK03Mit, run the query through FK01.gcnnMain and map each row with SetToStruct.
Option Explicit On

Imports System.Text

Public Module FK03Mit

#Region "定数・列挙型・構造体"

  ' モジュール名定数
  Private Const C_MODULE_NAME As String = "FK03Mit"

  ''' <summary>
  ''' 見積データの状態により、ダイアログボックスに対する初期指示をさだめるビット。
  ''' </summary>
  ''' <remarks>ビットごとにon/off指示を表し、ビットをor演算した整数値で指示する。</remarks>
  Enum genmFK03MitStateBit
    ''' <summary>
    ''' 仮受注データがある場合、引数PI_InitialCond_MitStateに本値の要素を設定すると
    ''' ダイアログ上の仮受注データがチェック状態になる。
    ''' </summary>
    Kari = 1
    ''' <summary>
    ''' 見積データがある場合、引数PI_InitialCond_MitStateに本値の要素を設定すると
    ''' ダイアログ上の見積データがチェック状態になる。
    ''' </summary>
    Mit = 2
    ''' <summary>
    ''' 試算データがある場合、引数PI_InitialCond_MitStateに本値の要素を設定すると
    ''' ダイアログ上の試算データがチェック状態になる。
    ''' </summary>
    Sit = 4
    ''' <summary>
    ''' 仮受注、見積、試算データがある場合、引数PI_InitialCond_MitStateにAnyを設定すると
    ''' ダイアログ上のすべてのデータがチェック状態になる。
    ''' </summary>
    Any = Kari Or Mit Or Sit

    ''' <summary>
    ''' PI_InitialCond_MitStateの決定後、ユーザーが値を変更するのを禁止する指示。
    ''' </summary>
    ''' <remarks>MitState選択ラジオボタンをdisableにする。
    ''' PI_InitialCond_MitStateを固定した場合は本値を加えておくとよい。</remarks>
    Lock = 128
  End Enum
  ''' <summary>
  ''' 見積照会ダイアログを初期設定する情報をまとめた構造体
  ''' </summary>
  Structure gtypFK03MitInitialCond
    ''' <summary>
    ''' Holds an OR-combination of genmFK03MitStateBit values, e.g. Mit Or Sit Or Lock = 2 + 4 + 128
    ''' = 134, kept as a plain Integer so any mix fits.
    ''' </summary>
    Dim Default_MitState As Integer
    ''' <summary>
    ''' Any (-1) stands for both relay settings, next to Nasi (0) and Ari (1).
    ''' </summary>
    Dim Default_JyuRelayFl As genmFK03InitialCond_JyuRelayFl
    ''' <summary>
    ''' This and the next field go to the form unchanged when ShowSansyo builds it.
    ''' </summary>
    Dim CanMultiSelect As Boolean
    Dim CanUseDenpyoHyouji As Boolean
    ''' <summary>
    ''' この照会によって得られた結果を出力するレポートで見積履歴データを使うかどうか。
    ''' </summary>
    Dim Default_LogData As genmFK03MitInitialCond_LogData
  End Structure

    ''' <summary>
    ''' ログ行を含むか否か。
    ''' </summary>
    Enum genmFK03MitInitialCond_LogData
        ''' <summary>ログデータは必要ない</summary>
        OutOfUse
        ''' <summary>ログデータを含む</summary>
        Include
        ''' <summary>ログデータは含まない</summary>
        Declude
    End Enum

    ''' <summary>
    ''' Any is -1, so it cannot collide with Nasi or Ari.
    ''' </summary>
    Enum genmFK03InitialCond_JyuRelayFl
        Nasi = 0
        Ari = 1
        Any = -1
    End Enum

  ''' <summary>
  ''' MakeSqlRead_FK03Mit sends any value other than DEN_YMD or CHG_YMD to its Case Else, which
  ''' sorts by MIT_NO.
  ''' </summary>
  Enum genmFK03MitSort
    DEN_YMD
    CHG_YMD
    MIT_NO
  End Enum

  ''' <summary>
  ''' グリッドの列インデックス列挙型
  ''' </summary>
  Enum colIdx_FK03Mit
    ''' <summary>
    ''' The order of these members sets their index values. MakeSqlRead_FK03Mit takes every name
    ''' beginning with D01_ as a header column, so renaming or adding such a member changes the
    ''' SELECT list.
    ''' </summary>
    LOG_FL            '見積履歴FL
    D01_MIT_NO        '見積NO
    D01_DEN_YMD       '日付
    D01_MIT_STATE     '状態
    LINE_1_HIN        '明細1行目品名、規格
    LINE_2_HIN        '明細2行目品名、規格
    TOKSK_RM          '取引先略称
    D01_GENBA_NM1     '現場
    TAN_RM            '担当者略称
    D01_TOKSK_TNO     '取引先管理No
    D01_LINE_CNT      '行数
    D01_TOTAL_KIN     '金額合計
    INPMAN_RM         '入力者
    D01_CHG_YMD       '最終更新日時
    ''' <summary>
    ''' ColCnt's value is 14, the number of members above it. The members below it keep numbering
    ''' from 15 and are still selected as columns.
    ''' </summary>
    ColCnt            '列数

    D01_MDATA_NO
    D01_TOKSK_CD
    D01_TOKSK_NM1
    D01_TOKSK_NM2
    D01_START_YMD
    D01_TAX_PROC_FL
    D01_JYU_RELAY_FL
    D01_KENMEI
    D01_MNT_YMD
    ListEnd
  End Enum

  ''' <summary>
  ''' 過去見積照会データ格納用構造体
  ''' </summary>
  Structure gtypFK03Mit_Joken
    ''' <summary>
    ''' Every string condition is Trim-med before use, so Initialize must have set it to at least ""
    ''' first. An empty value means that condition is not applied.
    ''' </summary>
    Dim MDATA_NO_from As String
    Dim MDATA_NO_to As String
    Dim MIT_NO_from As String
    Dim MIT_NO_to As String
    Dim DEN_YMD_from As String   '日付
    Dim DEN_YMD_to As String
    Dim TOKSK_CD As String       '取引先コード
    Dim GENBA_CD As String       '現場コード
    Dim GENBA_NM_like As String
    ''' <summary>
    ''' The three state flags, the two relay flags and the two mark flags filter only when they
    ''' differ; all True is the same as no filter.
    ''' </summary>
    Dim MIT_STATE_kari As Boolean '状態kari
    Dim MIT_STATE_mit As Boolean '状態mit
    Dim MIT_STATE_sit As Boolean '状態sit
    Dim JYU_RELAY_FL_on As Boolean '中継受注フラグ　あり
    Dim JYU_RELAY_FL_off As Boolean '中継受注フラグ　なし
    Dim LastChgYmd_from As String
    Dim START_YMD_from As String
    Dim START_YMD_to As String
    Dim HAIT_YMD_from As String
    Dim HAIT_YMD_to As String
    Dim HENK_YMD_from As String
    Dim HENK_YMD_to As String
    Dim HENK_KBN As String
    Dim JIGYOU_CD As String
    Dim BUKA_CD As String
    Dim TAN_CD As String
    Dim TEKI_NM_like As String
    Dim TOKSK_TNO As String
    Dim KENMEI_like As String
    Dim INPMAN As String
    Dim HIN_CD As String
    Dim HIN_NM1_like As String
    Dim KIKAKU_like As String
    Dim BIKOU_like As String
    Dim HAIT_KBN As String
    Dim MARK_on As Boolean
    Dim MARK_off As Boolean
    ''' <summary>
    ''' When True, the query is limited with TOP FK01.gunyDEN_SEARCH_TOP.
    ''' </summary>
    Dim top100 As Boolean
    Dim LogData_Include As Boolean
    Dim SortField As genmFK03MitSort
    Dim SortAsc As Boolean

    ''' <summary>
    ''' Sets every string to "" so the Trim calls in MakeSqlRead_FK03Mit and IsNeedBdJoin never meet
    ''' Nothing, and sets every paired flag to True so no filter is applied. Sorting defaults to
    ''' MIT_NO ascending with TOP on and history off.
    ''' </summary>
    Public Sub Initialize()
      Me.MDATA_NO_from = ""
      Me.MDATA_NO_to = ""
      Me.MIT_NO_from = ""
      Me.MIT_NO_to = ""
      Me.DEN_YMD_from = ""
      Me.DEN_YMD_to = ""
      Me.TOKSK_CD = ""
      Me.GENBA_CD = ""
      Me.GENBA_NM_like = ""
      Me.MIT_STATE_kari = True
      Me.MIT_STATE_mit = True
      Me.MIT_STATE_sit = True
      Me.JYU_RELAY_FL_on = True
      Me.JYU_RELAY_FL_off = True
      Me.LastChgYmd_from = ""
      Me.START_YMD_from = ""
      Me.START_YMD_to = ""
      Me.HAIT_YMD_from = ""
      Me.HAIT_YMD_to = ""
      Me.JIGYOU_CD = ""
      Me.BUKA_CD = ""
      Me.TAN_CD = ""
      Me.TEKI_NM_like = ""
      Me.TOKSK_TNO = ""
      Me.KENMEI_like = ""
      Me.INPMAN = ""
      Me.HIN_CD = ""
      Me.HIN_NM1_like = ""
      Me.KIKAKU_like = ""
      Me.BIKOU_like = ""
      Me.HAIT_KBN = ""
      Me.HENK_YMD_from = ""
      Me.HENK_YMD_to = ""
      Me.HENK_KBN = ""
      Me.MARK_on = True
      Me.MARK_off = True
      Me.top100 = True
      Me.LogData_Include = False
      Me.SortField = genmFK03MitSort.MIT_NO
      Me.SortAsc = True
    End Sub


    ''' <summary>
    ''' True when any detail-line condition is set. MakeSqlRead_FK03Mit then joins the detail table
    ''' as BD; every condition that uses the BD alias is listed here, so a new BD condition must
    ''' also be added here. The MARK test is True only when exactly one of MARK_on and MARK_off is
    ''' set.
    ''' </summary>
    Function IsNeedBdJoin() As Boolean
      Return (Me.HIN_CD.Trim <> "") OrElse
             (Me.HIN_NM1_like.Trim <> "") OrElse
             (Me.KIKAKU_like.Trim <> "") OrElse
            (Me.BIKOU_like.Trim <> "") OrElse
            (Me.HAIT_KBN.Trim <> "") OrElse
            (Me.HENK_YMD_from.Trim <> "") OrElse
            (Me.HENK_YMD_to.Trim <> "") OrElse
            (Me.HENK_KBN.Trim <> "") OrElse
            (Me.MARK_on <> Me.MARK_off)
    End Function
  End Structure

  ''' <summary>
  ''' 過去見積照会ユーザー選択結果格納用構造体
  ''' </summary>
  Structure gtypFK03Mit
    ''' <summary>
    ''' Read from the query's MDATA_NO column, which is the D01_MDATA_NO enum name with its prefix
    ''' stripped.
    ''' </summary>
    Dim MDATA_NO As Integer
    Dim MIT_NO As String        '見積No
    Dim DEN_YMD As String         '伝票日付
    Dim START_YMD As String       '見積開始日
    Dim TOKSK_CD As String        '取引先コード
    Dim TOKSK_NM1 As String       '取引先名１
    Dim TOKSK_NM2 As String       '取引先名２
    Dim GENBA_NM1 As String       '現場名
    Dim TAX_PROC_FL As FKDef.genmTaxProcFl   '消費税計算方法区分
    Dim KENMEI As String          '件名
    Dim MIT_STATE As FKDef.genmMitState    '見積状態
    Dim JYU_RELAY_FL As FKDef.genmJyuRelayFl '中継受注フラグ
    ''' <summary>
    ''' 見積履歴フラグ
    ''' </summary>
    ''' <remarks>
    ''' 見積実データは0、見積履歴データは履歴テーブルのLOG_FLの値。
    ''' </remarks>
    Dim LOG_FL As FKDef.genmLogKbn
    Dim TOKSK_RM As String      '見積取引先
    Dim TAN_RM As String        '担当者

    ''' <summary>
    ''' SetToStruct calls this before filling the structure, so no field keeps a value from a row
    ''' read earlier.
    ''' </summary>
    Sub Initialize()
      Me.MDATA_NO = 0
      Me.MIT_NO = ""
      Me.DEN_YMD = ""
      Me.START_YMD = ""
      Me.TOKSK_CD = ""
      Me.TOKSK_NM1 = ""
      Me.TOKSK_NM2 = ""
      Me.GENBA_NM1 = ""
      Me.TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto
      Me.KENMEI = ""
      Me.MIT_STATE = FKDef.genmMitState.Mitumori
      Me.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi
      Me.LOG_FL = 0
      Me.TOKSK_RM = ""
      Me.TAN_RM = ""
    End Sub
  End Structure

  ''' <summary>
  ''' FK03Mit用構造体
  ''' </summary>
  Structure gtypFK03MitInfo
    ''' <summary>
    ''' Initialize gives this a new list each time, so a list already handed to a caller is not
    ''' cleared by the next dialog.
    ''' </summary>
    Dim SelLst As List(Of gtypFK03Mit)   'ユーザーが選択した見積行情報のリスト
    ''' <summary>
    ''' ShowSansyo reads this and SelLst only after ShowDialog returns, so they must be set while
    ''' the dialog is open.
    ''' </summary>
    Dim IsSelected As Boolean   'ユーザーによる選択が行われたならTrue。
    ''' <summary>
    ''' EndSansyo sets this to True before it closes the form.
    ''' </summary>
    Dim LetFormClose As Boolean

    '初期化処理''''''''''''''''''''''''''''''
    Public Sub Initialize()
      Me.SelLst = New List(Of gtypFK03Mit)
      Me.SelLst.Clear()
      Me.IsSelected = False
      Me.LetFormClose = False
    End Sub
  End Structure

#End Region

#Region "変数"
  ''' <summary>
  ''' These three module fields are single shared instances. The form survives between ShowSansyo
  ''' calls, and the GetXxx functions overwrite m_JokenFK03Mit each time they run.
  ''' </summary>
  Public m_SansyoForm As FRM_FK03_MIT
  Public m_SansyoInfo As gtypFK03MitInfo
  Public m_JokenFK03Mit As gtypFK03Mit_Joken

#End Region

#Region "関数"


  ''' <summary>
  ''' Returns 0 when the user selected rows, with PO_SelLst set, and 100 when they did not. It
  ''' returns -255 when the form failed to initialise or an exception was raised; in that case the
  ''' form is disposed and cleared, so the next call builds a new one. The optional arguments apply
  ''' only when the form is created, not when an existing form is shown again.
  ''' </summary>
  Public Function ShowSansyo( _
  ByRef PI_OwnerForm As Form, _
  ByRef PO_SelLst As List(Of gtypFK03Mit), _
  Optional ByVal PI_InitialCond_MitState As genmFK03MitStateBit = genmFK03MitStateBit.Any, _
  Optional ByVal PI_InitialCond_JyuRelayFl As genmFK03InitialCond_JyuRelayFl = genmFK03InitialCond_JyuRelayFl.Any, _
  Optional ByVal PI_CanMultiSelect As Boolean = False, _
  Optional ByVal PI_CanUseDenpyoHyouji As Boolean = False, _
  Optional ByVal PI_InitialCond_LogData As genmFK03MitInitialCond_LogData = genmFK03MitInitialCond_LogData.OutOfUse) As Integer

    Dim sErrMsg As String = ""
    ' Stays -255 unless the dialog completes, which is what tells the Finally block to drop the
    ' form.
    Dim iRtn As Integer = -255


    Try

      '処理結果初期化
      sErrMsg = ""
      ' PO_SelLst must not be Nothing; otherwise this line throws and the call ends in the Catch
      ' with -255.
      PO_SelLst.Clear()
      ' Resets the shared result before the dialog opens, so a selection from an earlier call
      ' cannot come back as this call's result.
      m_SansyoInfo.Initialize()

      'フォームインスタンスを生成
      If m_SansyoForm Is Nothing Then
        Dim InitialCond As gtypFK03MitInitialCond
        InitialCond.Default_MitState = PI_InitialCond_MitState
        InitialCond.Default_JyuRelayFl = PI_InitialCond_JyuRelayFl
        InitialCond.CanMultiSelect = PI_CanMultiSelect
        InitialCond.CanUseDenpyoHyouji = PI_CanUseDenpyoHyouji
        InitialCond.Default_LogData = PI_InitialCond_LogData
        m_SansyoForm = New FRM_FK03_MIT(InitialCond)
        ' The form reports a failure during construction by setting DialogResult to Abort. Exit
        ' Try then skips ShowDialog with iRtn still -255.
        If m_SansyoForm.DialogResult = System.Windows.Forms.DialogResult.Abort Then  '初期化中にエラーが起きた場合
          Exit Try
        End If
        
      End If

      '参照フォームを画面表示して戻るのを待つ
      m_SansyoForm.ShowDialog(PI_OwnerForm)

      '参照フォームに入力された情報を分離
      If m_SansyoInfo.IsSelected Then
        ' The caller receives the module's own list object, not a copy.
        PO_SelLst = m_SansyoInfo.SelLst
        iRtn = 0
      Else
        iRtn = 100
      End If

    Catch ex As Exception
      ' Frame 0 of a stack trace taken here is the current method, so the message names this
      ' module and method.
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      sErrMsg = ex.Message & vbNewLine & vbNewLine & _
                   sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                   sf.GetMethod().Name
    Finally

      ' Only failures remove the form; after 0 or 100 it is kept and reused by the next call.
      If iRtn < 0 Then
        Try
          m_SansyoForm.Dispose()
          m_SansyoForm = Nothing
        Catch exIG As Exception
          '無視
        End Try

      End If

      ' sErrMsg is set only in the Catch, so the message box appears only after an exception.
      If sErrMsg <> "" Then
        MessageBox.Show(sErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

    End Try

    Return iRtn

  End Function


  ''' <summary>
  ''' Does nothing when no form exists, and ignores any exception raised while closing.
  ''' </summary>
  Public Sub EndSansyo()

    Try
      If m_SansyoForm Is Nothing = False Then
        ' Set before Close so the flag is already True while the form handles its own closing.
        m_SansyoInfo.LetFormClose = True
        m_SansyoForm.Close()
        ' Clearing the reference makes the next ShowSansyo build a new form with fresh initial
        ' conditions.
        m_SansyoForm = Nothing
      End If
    Catch ex As Exception
      '無視
    End Try

  End Sub

  ''' <summary>
  ''' データ行を取得し、gtypFK03Mit構造体に設定する。見積履歴を参照する。
  ''' </summary>
  Public Function GetOneDenpyoWithLog(ByVal PI_DataNo As Integer, ByRef PO_Struct As gtypFK03Mit, ByRef PO_ErrMsg As String) As Integer

    ' Return codes: 0 on success, 15 when ExecuteAdapter reports Com01Err.Inv, and -255 with
    ' PO_ErrMsg on any other failure.
    Dim iRtn As Integer = -255
    Dim cErr As Com01Def.Com01Err
    Dim sSql As String
    Dim dstRead As DataSet = Nothing

    Try
      PO_ErrMsg = ""

      '照会する画面を初期化
      With m_JokenFK03Mit
        .Initialize()
        ' Equal from and to bounds turn the range into an exact MDATA_NO match, e.g. 120 gives ">=
        ' 120" and "<= 120". top100 stays True from Initialize.
        .MDATA_NO_from = PI_DataNo
        .MDATA_NO_to = PI_DataNo
        ' Pulls in deleted-history rows as well, so the record is found even if it now exists only
        ' in the log table.
        .LogData_Include = True
      End With

      'sql文を生成
      sSql = ""
      ' MakeSqlRead_FK03Mit reads the m_JokenFK03Mit just filled above, so it must run after that
      ' block.
      If MakeSqlRead_FK03Mit(sSql, PO_ErrMsg) <> 0 Then
        Exit Try
      End If

      '読込用adapterを生成
      dstRead = New DataSet
      ' Fills dstRead; a result other than 0 means the read failed.
      cErr = FK01.gcnnMain.ExecuteAdapter(sSql, dstRead, "")

      '読み込みできない場合
      If cErr <> 0 Then
        ' Inv returns 15 without a message. Every other error keeps -255 and returns the message.
        If cErr = Com01Def.Com01Err.Inv Then
          iRtn = 15
        Else
          PO_ErrMsg = "見積データ、見積履歴データの読み込みに失敗しました。"
        End If
        Exit Try
      End If

      '結果格納
      Call SetToStruct(dstRead.Tables(0).Rows(0), PO_Struct)

      iRtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                   sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                   sf.GetMethod().Name
    Finally
      Try
        If dstRead Is Nothing = False Then
          dstRead.Dispose()
          dstRead = Nothing
        End If
      Catch exIG As Exception
        '無視
      End Try
    End Try

    Return iRtn

  End Function

  ''' <summary>
  ''' 条件を満たすデータ行を取得し、gtypFK03Mit構造体のListに設定する。見積履歴を参照する。
  ''' </summary>
  Public Function GetDenpyoLstWithLog(ByVal PI_MitNo As String, ByRef PO_DataList As List(Of gtypFK03Mit), ByRef PO_ErrMsg As String) As Integer

    ' Uses the same return codes as GetOneDenpyoWithLog: 0, 15, or -255.
    Dim iRtn As Integer = -255
    Dim cErr As Com01Def.Com01Err
    Dim sSql As String
    Dim dstRead As DataSet = Nothing
    ' A Structure, so each List.Add below stores a copy; reusing this one variable for every row
    ' is therefore fine.
    Dim struct As New gtypFK03Mit

    Try
      PO_ErrMsg = ""

      ' The list must be supplied by the caller, because this function only clears and fills it.
      If PO_DataList Is Nothing = True Then
        PO_ErrMsg = "見積データを設定するリストがNothingです"
        Exit Try
      End If

      '見積データリストを初期化
      PO_DataList.Clear()

      '照会する画面を初期化
      With m_JokenFK03Mit
        .Initialize()
        ' Equal bounds match one estimate number exactly. With history included, that returns its
        ' live row together with any deleted-history rows.
        .MIT_NO_from = PI_MitNo
        .MIT_NO_to = PI_MitNo
        .LogData_Include = True
        ' With TOP off, every matching row is returned.
        .top100 = False
      End With

      'sql文を生成
      sSql = ""
      If MakeSqlRead_FK03Mit(sSql, PO_ErrMsg) <> 0 Then
        Exit Try
      End If

      '読込用adapterを生成
      dstRead = New DataSet
      cErr = FK01.gcnnMain.ExecuteAdapter(sSql, dstRead, "")

      '読み込みできない場合
      If cErr <> 0 Then
        If cErr = Com01Def.Com01Err.Inv Then
          iRtn = 15
        Else
          PO_ErrMsg = "見積データ、見積履歴データの読み込みに失敗しました。"
        End If
        Exit Try
      End If

      '結果格納
      With dstRead.Tables(0)
        ' Zero rows leave the list empty and still return 0.
        For i As Integer = 0 To .Rows.Count - 1
          Call SetToStruct(.Rows(i), struct)
          PO_DataList.Add(struct)
        Next
      End With

      iRtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                   sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                   sf.GetMethod().Name
    Finally
      Try
        If dstRead Is Nothing = False Then
          dstRead.Dispose()
          dstRead = Nothing
        End If
      Catch exIG As Exception
        '無視
      End Try
    End Try

    Return iRtn

  End Function

  ''' <summary>
  ''' Builds the SELECT from m_JokenFK03Mit only. Pass 0 reads the live header/detail tables. Pass
  ''' 1, run only when LogData_Include is set, reads the log tables; the two are then joined with
  ''' UNION ALL under one outer TOP and ORDER BY. Returns 0 and PO_Sql on success, or -255 and
  ''' PO_ErrMsg when building throws, for example when CLng rejects a non-numeric MDATA_NO bound.
  ''' </summary>
  Public Function MakeSqlRead_FK03Mit(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
    Dim sSQL As New StringBuilder    'SQL格納
    Dim iRtn As Integer = -255   '関数戻り値
    Dim sSqlNormal As String = ""
    Dim sSqlLog As String = ""


    Try
      PO_Sql = ""
      PO_ErrMsg = ""


      'カラム名を列挙
      Dim lstCol As New List(Of String)
      ' These names decide the header columns. The two LINE_n_HIN names come from the outer
      ' SELECT, and ColCnt and ListEnd are counters, so they are skipped.
      For Each sColname As String In System.Enum.GetNames(GetType(colIdx_FK03Mit))
        If sColname <> "LINE_1_HIN" _
          AndAlso sColname <> "LINE_2_HIN" _
          AndAlso sColname <> "ListEnd" _
          AndAlso sColname <> "ColCnt" Then
          Call lstCol.Add(sColname)
        End If
      Next

      'sql文生成メイン
      'for2回 : for(見積抽出用0, 見積履歴抽出用1)
      '   LogData_Includeで見積履歴データを除外する事を判定
      '   条件生成
      '   有効行選択sql生成
      'end for
      '見積実データに見積履歴データをUNION ALLで連結する
      'for2回は見積実データと履歴データの抽出条件が異なるため、
      'それぞれを文字列情報として格納する。
      For TargetDtNo As Integer = 0 To 1

        ' Both passes emit the same SQL text with only these table names changed, so the live and
        ' history SELECTs produce the same column list for the UNION ALL.
        Dim sPfxMitTbl As String = ""
        Dim sPfxBdSubTbl As String = ""

        If TargetDtNo = 0 Then
          sPfxMitTbl = "D01_MIT_HD"
          sPfxBdSubTbl = "D02_MIT_BD"
        Else
          'A-2-1-9-2 見積データの更新履歴から抽出するSQLを作成する
          sPfxMitTbl = "DR01_MIT_HD_LOG"
          sPfxBdSubTbl = "DR02_MIT_BD_LOG"
          If m_JokenFK03Mit.LogData_Include Then
            ' Empties the builder so pass 1 does not repeat pass 0's text, which sSqlNormal
            ' already holds.
            sSQL.Length = 0   'sSQLを初期化
          Else
            sSqlLog = ""
            ' Leaves sSqlLog empty; the Else branch after the loop then uses sSqlNormal alone.
            Exit For
          End If
        End If

        'A-2-1-1 SELECT句文を追加する
        If m_JokenFK03Mit.top100 Then
          sSQL.AppendLine("SELECT TOP " & FK01.gunyDEN_SEARCH_TOP & " HIT2.*,  ")
        Else
          sSQL.AppendLine("SELECT HIT2.*,  ")
        End If
        '明細表品名、規格
        sSQL.AppendLine("IsNull(LINE_1.HIN_NM1 + ' ' + LINE_1.KIKAKU, '') AS LINE_1_HIN, ")
        sSQL.AppendLine("IsNull(LINE_2.HIN_NM1 + ' ' + LINE_2.KIKAKU, '') AS LINE_2_HIN ")

        'A-2-1-2 FROM句文を追加する
        sSQL.AppendLine("FROM ")
        ' Two nested derived tables: HIT is the filtered DISTINCT header set and HIT2 wraps it, so
        ' the line-1 and line-2 joins below see one row per header.
        sSQL.AppendLine("(")
        'A-2-1-2(1) FROM区を作成
        sSQL.AppendLine("SELECT ")
        sSQL.AppendLine(" HIT.* ")
        sSQL.AppendLine("FROM ")
        sSQL.AppendLine(" ( ")
        'A-2-1-2(2) SELECT区を作成
        '見積データのカラムを設定
        sSQL.AppendLine("SELECT DISTINCT ")
        ' Each D01_ name becomes HD.<name without D01_>, e.g. D01_TOTAL_KIN gives HD.TOTAL_KIN.
        ' Each line ends with a comma because the LOG_FL column always follows.
        For i As Integer = 0 To lstCol.Count - 1
          Dim sColName As String = lstCol(i).Replace("D01_", "")
          If lstCol(i).StartsWith("D01_") Then
            sSQL.AppendLine(" HD." & sColName & ",")
          End If
        Next
        'A-2-1-2(3) SELECT区を作成
        If TargetDtNo = 0 Then
          'LOG_FLカラムは 見積データなのか? 0～4:データグリッドのLOG_FLの値
          sSQL.AppendLine(" 0 AS LOG_FL, ")
        Else
          'A-2-1-9-6 LOG_FL カラムの条件付けを行い、FROM句文を追加する
          sSQL.AppendLine(" HD.LOG_FL AS LOG_FL, ")
        End If

        'A-2-1-2(4) SELECT区を作成
        sSQL.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        'A-2-1-2(5) SELECT区を作成
        sSQL.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
        'A-2-1-2(6) SELECT区を作成
        sSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
        'A-2-1-2(7) FROM区を作成
        sSQL.AppendLine("FROM ")
        sSQL.AppendLine(" " & sPfxMitTbl & " AS HD ")
        ' The detail join can repeat a header once per matching line; the DISTINCT above collapses
        ' those repeats.
        If m_JokenFK03Mit.IsNeedBdJoin Then
          'A-2-1-2(8) FROM区を作成
          sSQL.AppendLine(" INNER JOIN " & sPfxBdSubTbl & " AS BD ON ")
          sSQL.AppendLine("   BD.MDATA_NO = HD.MDATA_NO AND ")
          ' Only lines of the tuujyou row type are searched.
          sSQL.AppendLine("   BD.GYO_SYU_FL = " & genmGyoSyuFl.tuujyou & " AND ")
          If TargetDtNo <> 0 Then
            '見積履歴参照時はテーブル結合時に履歴データの月日に合わせて行数も合わせる。
            sSQL.AppendLine(" BD.MNT_YMD = HD.MNT_YMD AND ")
          End If
          ' The last join condition has no trailing AND.
          sSQL.AppendLine("   BD.KAISYA_CD = '" & FK01.gstrKaiCd & "'")
        End If
        'A-2-1-2(9) FROM区を作成
        sSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        ' A LEFT JOIN keeps headers whose customer is missing from the master; ISNULL above turns
        ' the missing name into ''.
        sSQL.AppendLine("   TK.TOKSK_CD = HD.TOKSK_CD AND ")
        sSQL.AppendLine("   TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        'A-2-1-2(10) FROM区を作成
        sSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
        sSQL.AppendLine("   TN1.TAN_CD = HD.TAN_CD AND ")
        sSQL.AppendLine("   TN1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        'A-2-1-2(11) FROM区を作成
        sSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sSQL.AppendLine("   JG.JIGYOU_CD = HD.JIGYOU_CD AND ")
        sSQL.AppendLine("   JG.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        'A-2-1-2(12) FROM区を作成
        sSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
        sSQL.AppendLine("   TN2.TAN_CD = HD.INPMAN AND ")
        sSQL.AppendLine("   TN2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        'A-2-1-2(13) WHERE区を作成
        sSQL.AppendLine("WHERE ")
        ' 見積履歴抽出の場合、LOG_FLが4の行だけに絞る。
        If TargetDtNo <> 0 Then
          sSQL.AppendLine(" HD.LOG_FL = " & genmLogKbn.Sakujyo & " AND ")
        End If

        ' 仮見積に紐づく発注データを含めない
        If m_JokenFK03Mit.IsNeedBdJoin Then
          sSQL.AppendLine(" BD.DENKU_CD NOT IN ('961', '971') AND ")
        End If

        ' Each WHERE condition below ends with " AND ", and the company-code condition at the end
        ' closes the chain. This holds any number of optional conditions together, including none
        ' at all.
        If m_JokenFK03Mit.MDATA_NO_from.Trim.Trim <> "" Then
          '見積NO
          sSQL.AppendLine(" HD.MDATA_NO >= " & CLng(m_JokenFK03Mit.MDATA_NO_from.Trim) & " AND ")
        End If
        If m_JokenFK03Mit.MDATA_NO_to.Trim <> "" Then
          '見積NO
          sSQL.AppendLine(" HD.MDATA_NO <= " & CLng(m_JokenFK03Mit.MDATA_NO_to.Trim) & " AND ")
        End If
        ' PadLeft(9) adds leading spaces up to 9 characters, e.g. "123" becomes six spaces plus
        ' "123", so the string comparison runs at that fixed width.
        If m_JokenFK03Mit.MIT_NO_from.Trim <> "" Then
          '見積NO
          sSQL.AppendLine(" HD.MIT_NO >= '" & SqlStr(m_JokenFK03Mit.MIT_NO_from.Trim.PadLeft(9)) & "' AND ")
        End If
        ' The LTRIM test drops blank estimate numbers. Spaces sort before digits, so a blank value
        ' would otherwise satisfy the <= bound.
        If m_JokenFK03Mit.MIT_NO_to.Trim <> "" Then
          '見積NO
          sSQL.AppendLine(" LTRIM(HD.MIT_NO) <> '' AND " & vbCrLf & " HD.MIT_NO <= '" & SqlStr(m_JokenFK03Mit.MIT_NO_to.Trim.PadLeft(9)) & "' AND ")
        End If
        ' Dates are compared as string literals, so the input has to use the same format as the
        ' stored column for the range to work.
        If m_JokenFK03Mit.DEN_YMD_from.Trim <> "" Then
          '伝票日付
          sSQL.AppendLine(" HD.DEN_YMD >= '" & SqlStr(m_JokenFK03Mit.DEN_YMD_from.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.DEN_YMD_to.Trim <> "" Then
          '伝票日付
          sSQL.AppendLine(" HD.DEN_YMD <= '" & SqlStr(m_JokenFK03Mit.DEN_YMD_to.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.TOKSK_CD.Trim <> "" Then
          '取引先コード
          sSQL.AppendLine(" HD.TOKSK_CD = '" & SqlStr(m_JokenFK03Mit.TOKSK_CD.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.GENBA_CD.Trim <> "" Then
          '現場コード
          sSQL.AppendLine(" HD.GENBA_CD = '" & SqlStr(m_JokenFK03Mit.GENBA_CD.Trim) & "' AND ")
        End If
        ' The value may appear anywhere in either site-name column; the N prefix makes the pattern
        ' a Unicode literal.
        If m_JokenFK03Mit.GENBA_NM_like.Trim <> "" Then
          '現場名
          sSQL.AppendLine(" (HD.GENBA_NM1 LIKE N'%" & SqlStr(m_JokenFK03Mit.GENBA_NM_like.Trim) & "%' OR HD.GENBA_NM2 LIKE N'%" & SqlStr(m_JokenFK03Mit.GENBA_NM_like.Trim) & "%') AND ")
        End If

        ' Runs only if at least one state is unchecked. The state codes are written as 10 for
        ' kari, 1 for mit and 0 for sit, e.g. kari and sit checked gives "HD.MIT_STATE IN (10, 0)
        ' AND". If all three are unchecked, the list stays empty and no state condition is added.
        If Not m_JokenFK03Mit.MIT_STATE_kari OrElse _
          Not m_JokenFK03Mit.MIT_STATE_mit OrElse _
          Not m_JokenFK03Mit.MIT_STATE_sit Then
          '仮受注/見積/試算が片方のみでも選択されている場合に限り、処理する
          Dim sMitStateCond_In As String = ""
          If m_JokenFK03Mit.MIT_STATE_kari Then
            '仮受注
            If sMitStateCond_In <> "" Then
              sMitStateCond_In &= ", "
            End If
            sMitStateCond_In &= 10
          End If
          If m_JokenFK03Mit.MIT_STATE_mit Then
            '見積
            If sMitStateCond_In <> "" Then
              sMitStateCond_In &= ", "
            End If
            sMitStateCond_In &= 1
          End If
          If m_JokenFK03Mit.MIT_STATE_sit Then
            '試算
            If sMitStateCond_In <> "" Then
              sMitStateCond_In &= ", "
            End If
            sMitStateCond_In &= 0
          End If

          If sMitStateCond_In <> "" Then
            sSQL.AppendLine(" HD.MIT_STATE IN (" & sMitStateCond_In & ") AND ")
          End If
        End If

        ' Both flags True, or both False, add no condition; only a single checked flag filters,
        ' Ari when on and Nasi when off.
        If m_JokenFK03Mit.JYU_RELAY_FL_off <> m_JokenFK03Mit.JYU_RELAY_FL_on Then
          '中継受注オン(off,onのどちらかだけ選択されている場合に有効になる)
          Select Case m_JokenFK03Mit.JYU_RELAY_FL_on
            Case False
              sSQL.AppendLine(" HD.JYU_RELAY_FL = " & FKDef.genmJyuRelayFl.Nasi & " AND ")
            Case True
              sSQL.AppendLine(" HD.JYU_RELAY_FL = " & FKDef.genmJyuRelayFl.Ari & " AND ")
          End Select
        End If

        ' The appended midnight time makes the lower bound include the whole first day in the
        ' timestamp comparison.
        If m_JokenFK03Mit.LastChgYmd_from.Trim <> "" Then
          '最終更新日
          sSQL.AppendLine(" HD.CHG_YMD >= '" & SqlStr(Com06.Com06_DayFmt(m_JokenFK03Mit.LastChgYmd_from.Trim)) & " 00:00:00' AND ")
        End If
        If m_JokenFK03Mit.START_YMD_from.Trim <> "" Then
          '見積開始日
          sSQL.AppendLine(" HD.START_YMD >= '" & SqlStr(m_JokenFK03Mit.START_YMD_from.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.START_YMD_to.Trim <> "" Then
          '見積開始日
          sSQL.AppendLine(" HD.START_YMD <= '" & SqlStr(m_JokenFK03Mit.START_YMD_to.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.HAIT_YMD_from.Trim <> "" Then
          '配送指定日
          sSQL.AppendLine(" HD.HAIT_YMD >= '" & SqlStr(m_JokenFK03Mit.HAIT_YMD_from.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.HAIT_YMD_to.Trim <> "" Then
          '配送指定日
          sSQL.AppendLine(" HD.HAIT_YMD <= '" & SqlStr(m_JokenFK03Mit.HAIT_YMD_to.Trim) & "' AND ")
        End If
        ' This and the other BD conditions rely on IsNeedBdJoin having added the BD join, which it
        ' does whenever one of them is set.
        If m_JokenFK03Mit.HAIT_KBN.Trim <> "" Then
          '配送区分
          sSQL.AppendLine(" BD.HAIT_KBN = '" & SqlStr(m_JokenFK03Mit.HAIT_KBN.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.HENK_YMD_from.Trim <> "" Then
          '返却日
          sSQL.AppendLine(" BD.HENK_YMD >= '" & SqlStr(m_JokenFK03Mit.HENK_YMD_from.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.HENK_YMD_to.Trim <> "" Then
          '返却日
          sSQL.AppendLine(" BD.HENK_YMD <= '" & SqlStr(m_JokenFK03Mit.HENK_YMD_to.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.HENK_KBN.Trim <> "" Then
          '返却区分
          sSQL.AppendLine(" BD.HENK_KBN = '" & SqlStr(m_JokenFK03Mit.HENK_KBN.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.JIGYOU_CD.Trim <> "" Then
          '事業所コード
          sSQL.AppendLine(" HD.JIGYOU_CD = '" & SqlStr(m_JokenFK03Mit.JIGYOU_CD.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.BUKA_CD.Trim <> "" Then
          '部課コード
          sSQL.AppendLine(" HD.BUKA_CD = '" & SqlStr(m_JokenFK03Mit.BUKA_CD.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.TAN_CD.Trim <> "" Then
          '担当コードcode
          sSQL.AppendLine(" HD.TAN_CD = '" & SqlStr(m_JokenFK03Mit.TAN_CD.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.TEKI_NM_like.Trim <> "" Then
          '摘要
          sSQL.AppendLine(" HD.TEKI_NM LIKE N'%" & SqlStr(m_JokenFK03Mit.TEKI_NM_like.Trim) & "%' AND ")
        End If
        If m_JokenFK03Mit.TOKSK_TNO.Trim <> "" Then
          '取引先管理NO
          sSQL.AppendLine(" HD.TOKSK_TNO = N'" & SqlStr(m_JokenFK03Mit.TOKSK_TNO.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.HIN_CD.Trim <> "" Then
          '品名CD
          sSQL.AppendLine(" BD.HIN_CD = '" & SqlStr(m_JokenFK03Mit.HIN_CD.Trim) & "' AND ")
        End If
        If m_JokenFK03Mit.KENMEI_like.Trim <> "" Then
          '件名
          sSQL.AppendLine(" (HD.KENMEI LIKE N'%" & SqlStr(m_JokenFK03Mit.KENMEI_like.Trim) & "%') AND ")
        End If
        If m_JokenFK03Mit.HIN_NM1_like.Trim <> "" Then
          '品名
          sSQL.AppendLine(" BD.HIN_NM1 LIKE N'%" & SqlStr(m_JokenFK03Mit.HIN_NM1_like.Trim) & "%' AND ")
        End If
        If m_JokenFK03Mit.KIKAKU_like.Trim <> "" Then
          '規格
          sSQL.AppendLine(" BD.KIKAKU LIKE N'%" & SqlStr(m_JokenFK03Mit.KIKAKU_like.Trim) & "%' AND ")
        End If
        If m_JokenFK03Mit.BIKOU_like.Trim <> "" Then
          '備考
          sSQL.AppendLine(" BD.BIKOU LIKE N'%" & SqlStr(m_JokenFK03Mit.BIKOU_like.Trim) & "%' AND ")
        End If

        ' Filters CHECK_MK only when exactly one of on/off is chosen: 1 for on, 0 for off.
        If m_JokenFK03Mit.MARK_on <> m_JokenFK03Mit.MARK_off Then
          'マークがoffonならAND条件にしない
          Select Case m_JokenFK03Mit.MARK_on
            Case True
              sSQL.AppendLine(" BD.CHECK_MK = 1 AND ")
            Case False
              sSQL.AppendLine(" BD.CHECK_MK = 0 AND ")
          End Select
        End If

        If m_JokenFK03Mit.INPMAN.Trim <> "" Then
          '入力者
          sSQL.AppendLine(" HD.INPMAN = '" & SqlStr(m_JokenFK03Mit.INPMAN.Trim) & "' AND ")
        End If

        ' Always appended without AND, so it ends the chain built above.
        sSQL.AppendLine(" HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        sSQL.AppendLine(" ) AS HIT ")

        sSQL.AppendLine(") AS HIT2 ")

        'A-2-1-3 品名の「LINE_1_HIN, LINE_2_HIN」を取得する
        '明細1行目
        sSQL.AppendLine(" LEFT JOIN " & sPfxBdSubTbl & " AS LINE_1 ON ")
        ' Joins the first regular detail line to supply LINE_1_HIN; a LEFT JOIN keeps headers that
        ' have no such line.
        sSQL.AppendLine("   LINE_1.LINE_NO = 1 AND ")
        sSQL.AppendLine("   LINE_1.GYO_SYU_FL = " & genmGyoSyuFl.tuujyou & " AND ")
        sSQL.AppendLine("   LINE_1.MDATA_NO = HIT2.MDATA_NO AND ")
        ' In the history pass, matching on MNT_YMD as well ties the line to the same history
        ' snapshot as its header; HIT2 has MNT_YMD because D01_MNT_YMD is in the enum.
        If TargetDtNo <> 0 Then
          '見積履歴参照時はテーブル結合時に履歴データの月日に合わせて行数も合わせる。
          sSQL.AppendLine(" LINE_1.MNT_YMD = HIT2.MNT_YMD AND ")
        End If
        sSQL.AppendLine("   LINE_1.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        '明細2行目
        sSQL.AppendLine(" LEFT JOIN " & sPfxBdSubTbl & " AS LINE_2 ON ")
        sSQL.AppendLine("   LINE_2.LINE_NO = 2 AND ")
        sSQL.AppendLine("   LINE_2.GYO_SYU_FL = " & genmGyoSyuFl.tuujyou & " AND ")
        sSQL.AppendLine("   LINE_2.MDATA_NO = HIT2.MDATA_NO AND ")
        If TargetDtNo <> 0 Then
          '見積履歴参照時はテーブル結合時に履歴データの月日に合わせて行数も合わせる。
          sSQL.AppendLine(" LINE_2.MNT_YMD = HIT2.MNT_YMD AND ")
        End If
        sSQL.AppendLine("   LINE_2.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' With history on and TOP on, each branch of the UNION gets its own ORDER BY, which picks
        ' which TOP rows it keeps. SQL Server allows ORDER BY inside a derived table only together
        ' with TOP, so it is left out when top100 is False.
        If m_JokenFK03Mit.top100 AndAlso m_JokenFK03Mit.LogData_Include Then
          'A-2-1-4 ORDER BY句文を追加する
          sSQL.AppendLine("ORDER BY ")
          ' --------------------------------------------------------
          Select Case m_JokenFK03Mit.SortField
            Case genmFK03MitSort.DEN_YMD
              If m_JokenFK03Mit.SortAsc = False Then
                ' MIT_NO and then MDATA_NO break ties between equal dates, so the row order does
                ' not change between runs.
                sSQL.AppendLine(" HIT2.DEN_YMD DESC, HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
              Else
                sSQL.AppendLine(" HIT2.DEN_YMD ASC, HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
              End If
            Case genmFK03MitSort.CHG_YMD
              If m_JokenFK03Mit.SortAsc = False Then
                sSQL.AppendLine(" HIT2.CHG_YMD DESC, HIT2.MDATA_NO DESC ")
              Else
                sSQL.AppendLine(" HIT2.CHG_YMD ASC, HIT2.MDATA_NO ASC ")
              End If
            Case Else
              If m_JokenFK03Mit.SortAsc = False Then
                sSQL.AppendLine(" HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
              Else
                sSQL.AppendLine(" HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
              End If
          End Select
        End If

        ' Stores this pass's text, because the builder is emptied before the next pass or the
        ' final assembly.
        If TargetDtNo = 0 Then
          sSqlNormal = sSQL.ToString
        Else
          sSqlLog = sSQL.ToString
        End If

      Next

      '見積履歴を読み込む場合
      If m_JokenFK03Mit.LogData_Include Then
        sSQL.Length = 0
        ' The outer TOP applies to the combined live and history rows, e.g. with TOP on, each
        ' branch contributes at most that many rows and the outer TOP keeps that many of the
        ' merged set.
        sSQL.AppendLine("SELECT " & If(m_JokenFK03Mit.top100, "TOP " & FK01.gunyDEN_SEARCH_TOP & " ", ""))
        sSQL.AppendLine(" HDA.* ")
        sSQL.AppendLine("FROM ")
        sSQL.AppendLine(" (")
        ' Each branch is wrapped in parentheses so its own TOP and ORDER BY stay with it inside
        ' the UNION ALL.
        sSQL.AppendLine("(" & sSqlNormal & ")")
        sSQL.AppendLine(" UNION ALL ")
        sSQL.AppendLine("(" & sSqlLog & ")")
        sSQL.AppendLine(" ) AS HDA ")
        sSQL.AppendLine("ORDER BY ")
        ' --------------------------------------------------------
        Select Case m_JokenFK03Mit.SortField
          Case genmFK03MitSort.DEN_YMD
            If m_JokenFK03Mit.SortAsc = False Then
              sSQL.AppendLine(" HDA.DEN_YMD DESC, HDA.MIT_NO DESC, HDA.MDATA_NO DESC ")
            Else
              sSQL.AppendLine(" HDA.DEN_YMD ASC, HDA.MIT_NO ASC, HDA.MDATA_NO ASC ")
            End If
          Case genmFK03MitSort.CHG_YMD
            If m_JokenFK03Mit.SortAsc = False Then
              sSQL.AppendLine(" HDA.CHG_YMD DESC, HDA.MDATA_NO DESC ")
            Else
              sSQL.AppendLine(" HDA.CHG_YMD ASC, HDA.MDATA_NO ASC ")
            End If
          Case Else
            If m_JokenFK03Mit.SortAsc = False Then
              sSQL.AppendLine(" HDA.MIT_NO DESC, HDA.MDATA_NO DESC ")
            Else
              sSQL.AppendLine(" HDA.MIT_NO ASC, HDA.MDATA_NO ASC ")
            End If
        End Select
      Else
        ' Without history, sSqlNormal never got an inner ORDER BY, so the only ordering is added
        ' here after it. For example, TOP on with MIT_NO ascending ends in "ORDER BY HIT2.MIT_NO
        ' ASC, HIT2.MDATA_NO ASC".
        sSQL.Length = 0
        sSQL.AppendLine(sSqlNormal)
        sSQL.AppendLine("ORDER BY ")
        ' --------------------------------------------------------
        Select Case m_JokenFK03Mit.SortField
          Case genmFK03MitSort.DEN_YMD
            If m_JokenFK03Mit.SortAsc = False Then
              sSQL.AppendLine(" HIT2.DEN_YMD DESC, HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
            Else
              sSQL.AppendLine(" HIT2.DEN_YMD ASC, HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
            End If
          Case genmFK03MitSort.CHG_YMD
            If m_JokenFK03Mit.SortAsc = False Then
              sSQL.AppendLine(" HIT2.CHG_YMD DESC, HIT2.MDATA_NO DESC ")
            Else
              sSQL.AppendLine(" HIT2.CHG_YMD ASC, HIT2.MDATA_NO ASC ")
            End If
          Case Else
            If m_JokenFK03Mit.SortAsc = False Then
              sSQL.AppendLine(" HIT2.MIT_NO DESC, HIT2.MDATA_NO DESC ")
            Else
              sSQL.AppendLine(" HIT2.MIT_NO ASC, HIT2.MDATA_NO ASC ")
            End If
        End Select
      End If

      'A-2-1-7 SQL文を返す
      PO_Sql = sSQL.ToString
      ' PO_Sql was assigned on the line above, so a 0 return always comes with a complete
      ' statement.
      iRtn = 0

    Catch ex As Exception
      Dim st As New System.Diagnostics.StackTrace()
      Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
      PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                   sf.GetMethod().ReflectedType.ToString() & vbNewLine & _
                   sf.GetMethod().Name
    End Try
    Return iRtn
  End Function

  ''' <summary>
  ''' SQLの文字列リテラルに埋め込む値の単一引用符をエスケープする。
  ''' </summary>
  Private Function SqlStr(ByVal PI_Value As String) As String
    ' Nothing becomes "", so callers can embed the result directly.
    If PI_Value Is Nothing Then
      Return ""
    End If
    ' Doubling each quote keeps the value inside its SQL literal, e.g. ab'c becomes ab''c.
    Return PI_Value.Replace("'", "''")
  End Function

  ''' <summary>
  ''' 各参照カラムを抽出し、構造体に設定する。
  ''' </summary>
  Public Sub SetToStruct(ByRef PI_dr As DataRow, ByRef PO_Struct As gtypFK03Mit)

    ' Clears every field first, so a structure reused across rows starts each row at its defaults.
    Call PO_Struct.Initialize()

    ' The column names must match the query's aliases: the D01_ names without their prefix, plus
    ' LOG_FL, TOKSK_RM and TAN_RM. A DBNull in any of these columns makes CInt or CStr throw, and
    ' the calling function then returns -255.
    PO_Struct.MDATA_NO = CInt(PI_dr("MDATA_NO"))
    ' Trim removes padding such as the leading spaces of a 9-wide estimate number.
    PO_Struct.MIT_NO = CStr(PI_dr("MIT_NO")).Trim
    PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
    PO_Struct.START_YMD = CStr(PI_dr("START_YMD")).Trim
    PO_Struct.TOKSK_CD = CStr(PI_dr("TOKSK_CD")).Trim
    PO_Struct.TOKSK_NM1 = CStr(PI_dr("TOKSK_NM1")).Trim
    PO_Struct.TOKSK_NM2 = CStr(PI_dr("TOKSK_NM2")).Trim
    PO_Struct.GENBA_NM1 = CStr(PI_dr("GENBA_NM1")).Trim
    PO_Struct.TAX_PROC_FL = CInt(PI_dr("TAX_PROC_FL"))
    PO_Struct.KENMEI = CStr(PI_dr("KENMEI")).Trim
    PO_Struct.MIT_STATE = CInt(PI_dr("MIT_STATE"))
    PO_Struct.JYU_RELAY_FL = CInt(PI_dr("JYU_RELAY_FL"))
    ' 0 for live rows and the log table's LOG_FL for history rows, as set in each branch of the
    ' query.
    PO_Struct.LOG_FL = CInt(PI_dr("LOG_FL"))
    PO_Struct.TOKSK_RM = CStr(PI_dr("TOKSK_RM")).Trim
    PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim

  End Sub

#End Region
End Module

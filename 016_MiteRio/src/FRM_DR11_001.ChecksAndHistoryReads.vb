' Loads and checks the sales-update history that this form shows for one sales data number, and
' prepares the form for keying in a slip number. ErrCheck_1 and ErrCheck_QuickDsp are the entry
' checks. They call the header readers, which append typHd entries to the shared list m_Rireki,
' and each header reader calls a body reader that fills that header's Bd list and totals. After
' reading, the checks set m_nRirekiPos to the entry to show and load the customer master record
' for that entry's TOKSK_CD into m_Toksk. The readers only append, so HensuuClear_On_DataInput's
' reset of m_Rireki and the position is what keeps one slip's history apart from the next; the
' readers return 0 on success, 15 when a query finds nothing, and keep -255 on failure with the
' reason in PO_ErrMsg.
Partial Public Class FRM_DR11_001
    Inherits FRM_COM01_001

    'Mode

    '初期画面表示で伝票照会ボックスを表示するか

    '指定売上データNo

    '得意先 CLSアクセス 

    '得意先 構造体

    'ヘッダ履歴情報

    '現在の履歴位置

    '-------------------------------------------------------------------------------
    ' モード別の初期化
    '-------------------------------------------------------------------------------
    Private Sub SubModeInit()
        '********************************
        '*  変数宣言
        '********************************
        Const THIS_PROC_NAME As String = "SubModeInit" '①プロシージャ名称
        ' strErrInfo stays empty unless the Catch fills it, and the Finally block shows a message
        ' box only when it is non-empty, so a normal run shows nothing.
        Dim strErrInfo As String = "" '②エラー情報用・・・[msgBox(strErrInfo)]とすれば、処理の流れがわかる。
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"
        Try
            '③処理の記述
            Select Case m_Mode
                ' Only the history-display mode is handled here; in any other mode the method
                ' leaves the form as it is.
                Case MyMode.RirekiDsp
                    ' Switches to slip-number entry before focusing txtDenNo, so the user starts
                    ' by keying a slip number.
                    SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()

                    '自動で伝票選択ボタン押下
                    If m_bAutoDenpyoBox = True Then
                        ' Calls the KeyDown handler directly with an F4 KeyEventArgs, taking the
                        ' same path as the user pressing F4 in txtDenNo, so the slip selection
                        ' opens by itself when m_bAutoDenpyoBox is set.
                        txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

            Exit Try

        Catch ex As Exception
            ' GetFrame(0) of a stack trace built here is this method itself, so the message names
            ' the form type and this method after the exception text.
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf &
                       STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                       STACK_FRAME.GetMethod.Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 変数、表示内容のクリア  チェックなし　    伝票入力時 クリア内容変更
    '-------------------------------------------------------------------------------
    Private Sub HensuuClear_On_DataInput()
        '********************************
        '*  変数宣言
        '********************************
        Const THIS_PROC_NAME As String = "HensuuClear_On_DataInput" '①プロシージャ名称
        Dim strErrInfo As String = "" '②エラー情報用・・・[msgBox(strErrInfo)]とすれば、処理の流れがわかる。
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"
        Try
            '③処理の記述
            spd1_Main.RowCount = 0
            ' Every reader appends to m_Rireki without clearing it, so this reset keeps a
            ' previously read slip's history out of the next read; the grid rows and position
            ' labels are emptied along with it.
            m_Rireki.Clear()
            m_nRirekiPos = 0
            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""
            Exit Try

        Catch ex As Exception
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf &
                       STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                       STACK_FRAME.GetMethod.Name
        Finally
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "売上更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 伝票入力時のエラーチェック
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Starts as -255 and becomes 0 only after every check passes; each Exit Try leaves -255,
        ' with PO_ErrMsg and usually PO_FocusCtl saying why.
        ErrCheck_1 = -255
        Const THIS_PROC_NAME As String = "ErrCheck_1"
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"

        Try
            ' Both outputs are reset first, so a successful call never hands back values from an
            ' earlier call.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '********************************
            '*  エラーチェック
            '********************************

            ' ******** 売上伝票 ********
            ' --- 伝票No

            If txtDenNo.Text = "" Then
                '入力なし
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Exit Try
            End If

            'DBから売上伝票情報を取得する
            Dim nRtn As Integer
            ' Log rows are read first and the live header second, so the live header becomes the
            ' last element of m_Rireki. A result of 15 is not negative, so a reader that finds
            ' nothing still lets the flow continue; the emptiness check below catches the case
            ' where neither reader added anything.
            nRtn = Read_DR11_URI_HD_LOG(m_nDataNo, PO_ErrMsg)
            If nRtn < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            nRtn = Read_D11_URI_HD(m_nDataNo, PO_ErrMsg)
            If nRtn < 0 Then
                PO_FocusCtl = txtDenNo
                Exit Try
            End If

            ' Example: no log rows and no live header means both readers returned 15 and added
            ' nothing, so Count is 0 and this message is set.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Exit Try
            End If

            '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
            ' 上記2つのSELECT文で取得できたデータが「DR11_URI_HD_LOG」「D11_URI_HD」
            ' の両方に存在している場合一方がDiffがない場合一方を取り除く
            '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
            '・取得できるレコードは更新日時の降順で取得できてくる
            '・比較による判断はリスト内で隣り合うレコード同士（つまり更新日時の新しいもの）の比較でしか行っていない
            '
            '→「D11_URI_HD」の方は必ず一番新しいレコードになるため必ず同じ更新日時の
            '　「DR11_URI_HD_LOG」が存在してしまう
            '→比較はこの二つで行われると思われ、上記比較処理なしで取り除くと
            '　結局一件だけのデータが表示できるようになり照会機能の役目を果たせなくなる
            '（意味のある比較になってない）
            '
            '→「比較の対象は必ず一つ前のレコードとする」仕様に実装している
            '　下記処理がそれにあたる
            If m_Rireki.Count > 1 Then
                ' The live header, appended last by Read_D11_URI_HD, is compared only with the
                ' entry just before it, the latest log row, since log rows arrive in ascending
                ' MNT_YMD order. Example: log rows A and B plus live C give Count 3; if C matches
                ' B, C is removed, Count becomes 2 and B is shown; if they differ, all three
                ' remain.
                If m_Rireki(m_Rireki.Count - 1).LOG_FL = genmLogKbn.CurRec Then
                    Select Case CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                        Case 50
                            '取得した最新データに差異が存在する場合は、２件表示となる
                        Case 0
                            '取得した最新データに差異がない場合は、最新データは表示しない（1件となる）
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        ' Any result other than 50 or 0 counts as a failure, and the message from
                        ' CompareDataList is already in PO_ErrMsg.
                        Case Else
                            PO_FocusCtl = txtDenNo
                            Exit Try
                    End Select
                End If
            End If

            ' Starts the display at the newest remaining entry, the last element of the list.
            m_nRirekiPos = m_Rireki.Count - 1

            ' ---「得意先」得意先マスタからデータを取得する

            m_Toksk.Initialize(False)

            ' m_Toksk is initialized just before this, so on 15 (customer not in the master) it
            ' keeps those initial values and the name fields stay empty. A result of 0 copies the
            ' found record, and any other result fails the check.
            nRtn = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD _
                                         , PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            Select Case nRtn
                Case 0
                    m_Toksk = m_clsToksk.myData
                Case 15
                    'マスタにない場合は、名前項目を空にする
                Case Else
                    'エラー
                    PO_FocusCtl = txtDenNo
                    Exit Try
            End Select

            ErrCheck_1 = 0

        Catch ex As Exception
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                                STACK_FRAME.GetMethod.Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' クイック表示の時のエラーチェック  
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' Unlike ErrCheck_1, this check makes no comparison between entries; it reads the live
        ' header alone and turns to the log only when the live header is absent.
        ErrCheck_QuickDsp = -255
        Const THIS_PROC_NAME As String = "ErrCheck_QuickDsp"
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"

        Try
            PO_ErrMsg = ""

            '********************************
            '*  エラーチェック
            '********************************

            'D11_URI_HDに対象データが存在するかどうか
            Dim nRtn As Integer
            ' With 0 the live header is now in m_Rireki and the search stops. With 15 the log is
            ' searched, restricted to LOG_FL 4 rows by passing True, and any other result keeps
            ' -255.
            nRtn = Read_D11_URI_HD(m_nDataNo, PO_ErrMsg)
            Select Case nRtn
                Case 0
                    '対象データが存在している場合ここで処理を止める
                    '対象データが存在していない場合、削除データのログがあるか確認する
                Case 15
                    nRtn = Read_DR11_URI_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                    Select Case nRtn
                        Case 0
                            '削除データがある場合ここで処理を止める
                        Case 15
                            '削除データもない場合エラー
                            PO_ErrMsg = "指定された売上伝票は存在しません。" _
                                            & vbCrLf & "（売上データヘッダ　データNo[" & m_nDataNo & "]）"
                            Exit Try
                        Case Else
                            Exit Try
                    End Select

                Case Else
                    Exit Try

            End Select

            ' Shows the first element of m_Rireki, which the customer lookup below also uses.
            m_nRirekiPos = 0
            'DB情報がある場合引き続き得意先情報の取得に移る
            ' ---「得意先」得意先マスタからデータを取得する

            m_Toksk.Initialize(False)

            ' Same customer lookup as in ErrCheck_1, except that a failure sets no focus control,
            ' since this function has no output for one.
            nRtn = m_clsToksk.GetOneToksk(m_Rireki(m_nRirekiPos).TOKSK_CD _
                                         , PO_ErrMsg, MstDef.defFindSiyoKbn.All)

            Select Case nRtn
                Case 0
                    m_Toksk = m_clsToksk.myData
                Case 15
                    'マスタにない場合は、名前項目を空にする
                Case Else
                    'エラー
                    Exit Try
            End Select

            ErrCheck_QuickDsp = 0

        Catch ex As Exception
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                                STACK_FRAME.GetMethod.Name
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 売上履歴データヘッダの読込み
    '-------------------------------------------------------------------------------
    Private Function Read_DR11_URI_HD_LOG(ByVal PI_DataNo As Integer _
                                    , ByRef PO_ErrMsg As String _
                                    , Optional PI_DelOnly As Boolean = False _
                                       ) As Integer
        ' Defaults to -255; returns 15 when the adapter reports Inv, and 0 only after every row
        ' and its body have been loaded.
        Read_DR11_URI_HD_LOG = -255
        Const THIS_PROC_NAME As String = "Read_DR11_URI_HD_LOG"
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"
        Dim K01RtnCD As Com01Def.Com01Err
        Dim SB As New System.Text.StringBuilder()
        Dim dsData As DataSet = Nothing
        Dim typOneHd As New typHd()

        Try
            PO_ErrMsg = ""

            SB.Length = 0
            SB.AppendLine("SELECT ")
            ' Every join is a LEFT JOIN with ISNULL defaults, so a log header whose inspection,
            ' staff or office code has no master row is still returned, with an empty name.
            SB.AppendLine(" UHL.*, ")
            SB.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            SB.AppendLine(" ISNULL(D53.KENSYU_NO, '') AS KENSYU_NO, ")
            SB.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            SB.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            SB.AppendLine("FROM ")
            SB.AppendLine(" DR11_URI_HD_LOG AS UHL ")
            SB.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            SB.AppendLine("   D53.KENSYU_DATA_NO = UHL.KENSYU_DATA_NO AND ")
            ' The company code is embedded as a literal with its single quotes doubled, so a quote
            ' inside the code stays part of the string.
            SB.AppendLine("   D53.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            SB.AppendLine("   TN.TAN_CD = UHL.TAN_CD AND ")
            SB.AppendLine("   TN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            SB.AppendLine("   JG.JIGYOU_CD = UHL.JIGYOU_CD AND ")
            SB.AppendLine("   JG.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            SB.AppendLine("   TN2.TAN_CD = UHL.INPMAN AND ")
            SB.AppendLine("   TN2.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine("WHERE ")
            ' PI_DataNo is an Integer, so it is concatenated without quotes.
            SB.AppendLine(" UHL.DATA_NO = " & PI_DataNo & " AND ")
            If PI_DelOnly = True Then
                ' This optional filter keeps only rows with LOG_FL 4; ErrCheck_QuickDsp uses it
                ' when the live header is missing.
                SB.AppendLine(" UHL.LOG_FL = 4 AND ")
            End If
            SB.AppendLine(" UHL.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            SB.AppendLine("ORDER BY ")
            ' Ascending MNT_YMD order makes m_Rireki hold the log entries oldest first, which
            ' ErrCheck_1 relies on when it compares the last two entries.
            SB.AppendLine(" UHL.MNT_YMD ")


            dsData = New System.Data.DataSet
            K01RtnCD = gcnnMain.ExecuteAdapter(SB.ToString,
                                               dsData,
                                               "")

            ' Nml falls through to the row loop, Inv returns 15 without touching m_Rireki, and any
            ' other code sets a generic read-failure message.
            Select Case K01RtnCD
                Case Com01Def.Com01Err.Nml
                Case Com01Def.Com01Err.Inv
                    Read_DR11_URI_HD_LOG = 15 '見つからなかった場合は複数件であってもreturn
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。"
                    Exit Try
            End Select

            '1行でも取得できれば、データボディーも取得する
            With dsData.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    ' Each row is converted to a header, and Read_DR12_URI_BD_LOG then fills its
                    ' body lines and totals through the ByRef parameter before the header is
                    ' appended.
                    SetToStructHd(.Rows(i), typOneHd)

                    Dim nRtn As Integer
                    nRtn = Read_DR12_URI_BD_LOG(typOneHd, PO_ErrMsg)
                    ' A failed body read stops the loop and returns -255, and headers appended
                    ' earlier in the loop stay in m_Rireki. A body result of 15 is not negative,
                    ' so such a header is still appended.
                    If nRtn < 0 Then
                        Exit Try
                    End If

                    m_Rireki.Add(typOneHd)

                Next i
            End With

            Read_DR11_URI_HD_LOG = 0
            Exit Try

        Catch ex As Exception
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                                STACK_FRAME.GetMethod.Name
        Finally
            Try
                ' Disposal runs on every exit path, including Exit Try and exceptions, and an
                ' exception while disposing is swallowed, so it cannot replace the message already
                ' in PO_ErrMsg.
                If Not dsData Is Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 売上履歴データボディの読込み
    '-------------------------------------------------------------------------------
    Private Function Read_DR12_URI_BD_LOG(ByRef P_OneHd As typHd _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer
        '********************************
        '*  変数宣言
        '********************************		
        Read_DR12_URI_BD_LOG = -255
        Const THIS_PROC_NAME As String = "Read_DR12_URI_BD_LOG" '①プロシージャ名称
        Dim strErrInfo As String = "" '②エラー情報用・・・[msgBox(strErrInfo)]とすれば、処理の流れがわかる。
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"
        Dim K01RtnCD As Com01Def.Com01Err
        Dim SB As New System.Text.StringBuilder
        Dim dsData As DataSet = Nothing
        Dim typOneBd As New typBd()

        '売上データボディの現在の行(売上明細SEQでcheckする)
        Dim nNowMeiSeq = -255   '行番号
        Try
            PO_ErrMsg = ""

            SB.Length = 0
            SB.AppendLine("SELECT ")
            SB.AppendLine(" UBL.*, ")
            SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            SB.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            SB.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            SB.AppendLine(" ISNULL(HS.HIN_SYU_BNR, 0) AS HIN_SYU_BNR, ")
            SB.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            SB.AppendLine(" ISNULL(KZ.KAZEI_RM, '') AS KAZEI_RM, ")
            SB.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            SB.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            SB.AppendLine(" ISNULL(D54.HIN_CD, '') AS KensyuHinCd, ")
            SB.AppendLine(" ISNULL(KEN_M52.HIN_NM, '') AS KensyuHinNm, ")
            SB.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR ")
            SB.AppendLine("FROM ")
            SB.AppendLine(" DR12_URI_BD_LOG AS UBL ")
            SB.AppendLine(" LEFT JOIN D54_KENSYU_BD AS D54 ON ")
            SB.AppendLine("   D54.KENSYU_DATA_NO = UBL.KENSYU_DATA_NO AND ")
            SB.AppendLine("   D54.KENSYU_MEI_SEQ = UBL.KENSYU_MEI_SEQ AND ")
            SB.AppendLine("   D54.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M52_HIN AS KEN_M52 ON ")
            SB.AppendLine("  (D54.HIN_CD = KEN_M52.HIN_CD AND ")
            SB.AppendLine("   KEN_M52.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') ")
            SB.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            SB.AppendLine("   DK.DENKU_CD = UBL.DENKU_CD AND ")
            SB.AppendLine("   DK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            SB.AppendLine("   SK.SOUKO_CD = UBL.SOUKO_CD AND ")
            SB.AppendLine("   SK.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            SB.AppendLine("   HS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ")
            SB.AppendLine("   HS.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ")
            SB.AppendLine("   HAIHEN_1.HAIHEN_FL = 0 AND ")
            SB.AppendLine("   HAIHEN_1.HAIHEN_CD = UBL.HAIT_KBN AND ")
            SB.AppendLine("   HAIHEN_1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
            SB.AppendLine("  (UBL.KAZEI_CD = KZ.KAZEI) ")
            SB.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            SB.AppendLine("   SR.SIRSK_CD = UBL.SIRSK_CD AND ")
            SB.AppendLine("   SR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            SB.AppendLine("   HN.HIN_CD = UBL.HIN_CD AND ")
            SB.AppendLine("   HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine("WHERE ")
            SB.AppendLine(" UBL.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' Body log rows are matched on the header's DATA_NO, MNT_YMD and KAISYA_CD, so each
            ' history header gets only the lines saved with the same update timestamp.
            SB.AppendLine(" UBL.MNT_YMD = '" & Replace(P_OneHd.MNT_YMD, "'", "''") & "' AND ")
            SB.AppendLine(" UBL.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            SB.AppendLine("ORDER BY ")
            ' Sorting by LINE_NO, MEI_SEQ and GYO_SYU_FL keeps the rows of one detail line
            ' together, which the loop below needs, because it flushes a detail only when MEI_SEQ
            ' changes.
            SB.AppendLine(" UBL.LINE_NO, UBL.MEI_SEQ, UBL.GYO_SYU_FL ")

            dsData = New System.Data.DataSet
            K01RtnCD = gcnnMain.ExecuteAdapter(SB.ToString,
                                               dsData,
                                               "")

            Select Case K01RtnCD
                Case Com01Def.Com01Err.Nml
                Case Com01Def.Com01Err.Inv
                    Read_DR12_URI_BD_LOG = 15 '見つからなかった場合は複数件であってもreturn
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上履歴データボディの読み込みに失敗しました。"
                    Exit Try
            End Select

            With dsData.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    ' Headers whose DEN_NO is 999999999 take a separate path: every row becomes
                    ' its own Bd entry and its IKKATUZEI is added to GokeiKin, with no grouping,
                    ' no flag checks and no totals block.
                    If P_OneHd.DEN_NO = 999999999 Then
                        '一覧データの場合、特殊処理を行う
                        SetToStructBd(.Rows(i), typOneBd)
                        P_OneHd.GokeiKin += typOneBd.IKKATUZEI

                        P_OneHd.Bd.Add(typOneBd)
                        Continue For
                    End If

                    ' Rows at or beyond FK01.gunyTAX_LAST_LINE_NO never reach Bd; only their
                    ' IKKATUZEI is added to IKKATUZEI_Sum.
                    If CInt(.Rows(i)("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                        '課税上代のみの行、、
                        P_OneHd.IKKATUZEI_Sum += CType(.Rows(i)("IKKATUZEI"), Decimal)               '21/03/11 

                    ElseIf CInt(.Rows(i)("MEI_SEQ")) <> nNowMeiSeq Then
                        ' A new MEI_SEQ closes the previous group, and the detail built so far is
                        ' added to Bd before the new row starts a fresh one. Example: rows (seq 1,
                        ' flag 0), (seq 1, KihonLine), (seq 2, flag 0) give two Bd entries, and
                        ' the first one carries the KihonLine data.
                        If nNowMeiSeq <> -255 Then
                            P_OneHd.Bd.Add(typOneBd)
                        End If
                        '行番号が変わった場合クラス変数に値を格納
                        nNowMeiSeq = CInt(.Rows(i)("MEI_SEQ"))
                        '初加工基本行でない場合エラー
                        If CInt(.Rows(i)("GYO_SYU_FL")) <> 0 Then
                            PO_ErrMsg = "システムエラーです。" &
                                         vbCrLf & vbCrLf &
                                         "行種類フラグが「0：通常行」のレコードがありません。" &
                                         vbCrLf & "（売上履歴データボディ　売上データNo[" & CInt(.Rows(i)("DATA_NO")) & "]　売上明細SEQ[" & CInt(.Rows(i)("MEI_SEQ")) & "]　更新日時[" & .Rows(i)("MNT_YMD") & "]）"
                            Exit Try
                        Else
                            ' Only a row with GYO_SYU_FL 0 may open a group, and it fills the
                            ' detail's main fields. Any other flag fails the read with a message
                            ' giving the data number, sequence and timestamp.
                            SetToStructBd(.Rows(i), typOneBd)
                        End If


                    Else
                        ' Further rows in the same MEI_SEQ group may only be KihonLine rows, which
                        ' fill the detail's KihonLine part; any other flag fails the read.
                        Select Case CType(.Rows(i)("GYO_SYU_FL"), FKDef.genmGyoSyuFl)
                            Case FKDef.genmGyoSyuFl.KihonLine
                                SetToStructBd2(.Rows(i), typOneBd.KihonLine)

                            Case Else
                                PO_ErrMsg = "システムエラーです。" &
                                                             vbCrLf & vbCrLf &
                                                             "行種類フラグが不正なレコードが存在しています。" &
                                                             vbCrLf & "（売上履歴データボディ　売上データNo[" & CInt(.Rows(i)("DATA_NO")) & "]　売上明細SEQ[" & CInt(.Rows(i)("MEI_SEQ")) & "]　更新日時[" & .Rows(i)("MNT_YMD") & "]）"
                                Exit Try

                        End Select
                    End If

                Next i

                'クラス変数に入った最後のデータを明細に格納
                If nNowMeiSeq <> -255 Then
                    'データが1行でも取得できた場合
                    P_OneHd.Bd.Add(typOneBd)
                End If
            End With

            'In this Sub Function, SUM by SQL ＝＞ NG
            'Because SUM takes too long time
            If P_OneHd.DEN_NO <> 999999999 Then
                'Comprehensive invoice 一覧データが異なる為
                'INSERT SUM By Program
                For i As Integer = 0 To P_OneHd.Bd.Count - 1
                    ' Totals are summed here in code rather than in SQL and include each line's
                    ' KihonLine amounts; += builds on whatever values the header already holds.
                    P_OneHd.ZEIOFF_Sum += P_OneHd.Bd(i).ZEIOFF + P_OneHd.Bd(i).KihonLine.ZEIOFF      'Ver1.1
                    P_OneHd.ZEI_Sum += P_OneHd.Bd(i).ZEI + P_OneHd.Bd(i).KihonLine.ZEI              'Ver1.1
                    ' Lines whose HIN_SYU_BNR is one of the four listed rental categories add
                    ' their KIN to Rental_Sum, and all other lines add it to Other_Sum. KihonLine
                    ' amounts go to Kihon_Sum instead of either.
                    Select Case P_OneHd.Bd(i).HIN_SYU_BNR
                        Case genmHinSyuBnr.Rent_KihonRoyaltyTuki, _
                             genmHinSyuBnr.Rent_KiHiwariTuki, _
                             genmHinSyuBnr.Rent_Higime, _
                             genmHinSyuBnr.Rent_TukigimeHiwariNew
                            P_OneHd.Rental_Sum += P_OneHd.Bd(i).KIN
                        Case Else
                            P_OneHd.Other_Sum += P_OneHd.Bd(i).KIN
                    End Select
                    P_OneHd.Kihon_Sum += P_OneHd.Bd(i).KihonLine.KIN                                    'Ver1.1
                    P_OneHd.KIN_Sum += P_OneHd.Bd(i).KIN + P_OneHd.Bd(i).KihonLine.KIN                  'Ver1.1
                    P_OneHd.GENKA_Sum += P_OneHd.Bd(i).GENKA + P_OneHd.Bd(i).KihonLine.GENKA            'Ver1.1
                    ' Multiplies the item's TANI_JUR, which is 0 when the item has no master row,
                    ' by the line quantity SUR.
                    P_OneHd.Jur_Sum += P_OneHd.Bd(i).Hin_TANI_JUR * P_OneHd.Bd(i).SUR

                Next i
                ' Example: KIN_Sum 1000 and GENKA_Sum 750 give ArariGak 250 and ArariRit 25 (250 ×
                ' 100 / 1000, rounded to a whole number). A KIN_Sum of 0 sets the rate to 0
                ' instead of dividing.
                P_OneHd.ArariGak = (P_OneHd.KIN_Sum - P_OneHd.GENKA_Sum)
                If P_OneHd.KIN_Sum = 0 Then
                    P_OneHd.ArariRit = 0
                Else
                    P_OneHd.ArariRit = CInt(Com07_RoundDecimal(((P_OneHd.ArariGak * 100) / P_OneHd.KIN_Sum), 0, Com07.Com07_RoundKbn.UpDown, False))
                End If

                ' Only DenSoto headers carry the summed tax as slip tax and add it to the total.
                ' Example: KIN_Sum 1000 and ZEI_Sum 100 give GokeiKin 1100 for DenSoto and 1000
                ' for any other TAX_PROC_FL.
                Select Case P_OneHd.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto
                        P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum
                    Case Else
                        P_OneHd.ZEI_Denpyo = 0
                End Select
                Select Case P_OneHd.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                    Case Else
                        P_OneHd.GokeiKin = P_OneHd.KIN_Sum
                End Select

            End If


            Read_DR12_URI_BD_LOG = 0
            Exit Try

        Catch ex As Exception
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                                STACK_FRAME.GetMethod.Name
        Finally
            Try
                If Not dsData Is Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function


    '-------------------------------------------------------------------------------
    ' 売上データヘッダの読込み
    '-------------------------------------------------------------------------------
    Private Function Read_D11_URI_HD(ByVal PI_DataNo As Integer _
                                   , ByRef PO_ErrMsg As String _
                                   ) As Integer
        ' Returns 15 when the live header does not exist, which ErrCheck_QuickDsp uses to fall
        ' back to the log; returns 0 after the header and its body are appended.
        Read_D11_URI_HD = -255
        Const THIS_PROC_NAME As String = "Read_D11_URI_HD"
        Dim THIS_FORM_NAME As String = "FRM_DR11_001"
        Dim K01RtnCD As Com01Def.Com01Err
        Dim SB As New System.Text.StringBuilder()
        Dim dsData As DataSet = Nothing
        Dim typOneHd As New typHd()

        Try
            PO_ErrMsg = ""

            SB.Length = 0
            SB.AppendLine("SELECT ")
            SB.AppendLine(" UH.*, ")
            ' LOG_FL is fixed at 0, so the live header fills the same typHd field that log rows
            ' fill from their own column.
            SB.AppendLine(" 0 AS LOG_FL, ")
            SB.AppendLine(" ISNULL(D53.KENSYU_NO, '') AS KENSYU_NO, ")
            SB.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            SB.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            SB.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            SB.AppendLine("FROM ")
            SB.AppendLine(" D11_URI_HD AS UH ")
            SB.AppendLine(" LEFT JOIN D53_KENSYU_HD AS D53 ON ")
            SB.AppendLine("   D53.KENSYU_DATA_NO = UH.KENSYU_DATA_NO AND ")
            SB.AppendLine("   D53.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            SB.AppendLine("   TN.TAN_CD = UH.TAN_CD AND ")
            SB.AppendLine("   TN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            SB.AppendLine("   JG.JIGYOU_CD = UH.JIGYOU_CD AND ")
            SB.AppendLine("   JG.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            SB.AppendLine("   TN2.TAN_CD = UH.INPMAN AND ")
            SB.AppendLine("   TN2.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "'")
            SB.AppendLine("WHERE ")
            SB.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")
            SB.AppendLine(" UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

            dsData = New System.Data.DataSet
            K01RtnCD = gcnnMain.ExecuteAdapter(SB.ToString,
                                               dsData,
                                               "")

            Select Case K01RtnCD
                Case Com01Def.Com01Err.Nml
                Case Com01Def.Com01Err.Inv
                    Read_D11_URI_HD = 15 '見つからなかった場合は複数件であってもreturn
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データヘッダの読み込みに失敗しました。"
                    Exit Try
            End Select

            '原則1件のはず
            SetToStructHd(dsData.Tables(0).Rows(0), typOneHd)

            ' Only Rows(0) is converted; any further rows with the same data number go unread.
            Dim nRtn As Integer
            ' The live header's body is read by Read_D12_URI_BD, and a negative result returns
            ' -255 without appending the header.
            nRtn = Read_D12_URI_BD(typOneHd, PO_ErrMsg)
            If nRtn < 0 Then
                Exit Try
            End If

            ' In ErrCheck_1 this lands after the log rows read before it, making it the last
            ' element that the comparison there checks.
            m_Rireki.Add(typOneHd)

            Read_D11_URI_HD = 0
            Exit Try

        Catch ex As Exception
            Dim STACK_FRAME As System.Diagnostics.StackFrame =
                New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                                STACK_FRAME.GetMethod.ReflectedType.ToString & vbCrLf &
                                STACK_FRAME.GetMethod.Name
        Finally
            Try
                If Not dsData Is Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function

End Class

' Loads the shipment schedule data into the shared SourceDataSet and orders it for display, driven
' entirely by the condition in m_Joken. GetData calls GetSyukko_FromJyu when any delivery-type box
' is checked. That method builds a SQL query over the order header and detail tables, joined to
' master tables, and hands it to gcnnMain with the table name Moto. GetData then copies the first
' table's rows, sorted by date, up to three chosen key columns, JDATA_NO and LINE_NO, into a new
' table named AllData, which m_allData points to. Joken carries the condition and must be
' initialized before use. SetSortCombo fills three combos with the column names that can serve as
' those sort keys.
Option Strict Off
Option Explicit On

Imports MiteRio.FK01

Module ShipmentDataModule
    ''' <summary>
    ''' Shared by GetData and GetSyukko_FromJyu. It is created on the first call and reused
    ''' afterwards.
    ''' </summary>
    Public SourceDataSet As DataSet         'データテーブルのデータセット
    Public m_allData As DataTable           '全データ（ヘッダ・明細）

    '============================================================================
    'リスト中データ取得 総件数返す
    '============================================================================
    Function GetData(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = -255
        Try
            PO_ErrMsg = ""

            If SourceDataSet Is Nothing Then
                SourceDataSet = New DataSet
            End If

            '----------------------------------------------------------------
            '受注-->出荷データから
            '----------------------------------------------------------------
            If m_Joken.chkHaitatu_Tento OrElse
               m_Joken.chkHaitatu_Haitatu OrElse
               m_Joken.chkHaitatu_Rosyutu OrElse
               m_Joken.chkHaitatu_Direct OrElse
               m_Joken.chkHaitatu_Other Then
                ' A negative result passes straight through as -255, with the message PO_ErrMsg
                ' already set by the query method.
                If GetSyukko_FromJyu(PO_ErrMsg) < 0 Then
                    Return ret
                End If
            End If

            '----------------------------------------------------------------
            'データセットをソートして全データテーブルに入れる
            '----------------------------------------------------------------
            Dim rowsData As DataRow()
            Dim wk_sort As String = ""
            Dim dtAll As DataTable

            'データテーブルを作成
            dtAll = SourceDataSet.Tables(0).Clone
            dtAll.TableName = "AllData"

            'ソート設定（年月日、コード順）
            wk_sort = "YMD ASC"
            ' Key(0) is never read. Only indexes 1 to 3 add sort columns, and blank ones are
            ' skipped. Example: Key = {"", "UNSO_TIME", "TOKSK_CD", ""} gives "YMD ASC, UNSO_TIME
            ' ASC, TOKSK_CD ASC, JDATA_NO ASC, LINE_NO ASC ".
            For i As Integer = 1 To 3
                If m_Joken.Key(i) <> "" Then
                    wk_sort &= ", " & m_Joken.Key(i) & " ASC"
                End If
            Next i
            wk_sort &= ", JDATA_NO ASC, LINE_NO ASC "   '最後に必ず関連No，行No順

            'ソートしてセット
            rowsData = SourceDataSet.Tables(0).Select("", wk_sort)
            For R As Integer = 0 To rowsData.Length - 1
                ' ImportRow copies each row's values and state into dtAll in the sorted order,
                ' leaving the source table unchanged.
                dtAll.ImportRow(rowsData(R))
            Next R
            SourceDataSet.Tables.Add(dtAll)

            '全データテーブル参照用
            m_allData = SourceDataSet.Tables("AllData")

            ret = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message reports GetData and its module rather than
            ' where the exception arose.
            Dim currentStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        currentStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        currentStackFrame.GetMethod.Name
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Returns 0 on success and -255 on failure. The rows come from detail lines joined to their
    ''' order header, filtered by the m_Joken condition and the company code gstrKaiCd.
    ''' </summary>
    Public Function GetSyukko_FromJyu(ByRef PO_ErrMsg As String) As Integer
        Dim SQL As New Text.StringBuilder
        Dim ret As Integer = -255

        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("SELECT ")
            SQL.AppendLine(" B.LINE_NO, ")
            SQL.AppendLine(" B.JDATA_NO, ")
            SQL.AppendLine(" B.JMEI_SEQ, ")
            ' These constant columns give every row HIK_DATA_NO and HIK_MEI_SEQ of 0 and an empty
            ' HIK_NO.
            SQL.AppendLine(" 0 AS HIK_DATA_NO, ")
            SQL.AppendLine(" 0 AS HIK_MEI_SEQ, ")
            SQL.AppendLine(" H.JYU_NO, ")
            SQL.AppendLine(" '' AS HIK_NO, ")
            SQL.AppendLine(" H.TOKSK_CD, ")
            ' Each name part is trimmed on both sides before the two parts are joined, so padding
            ' between them disappears.
            SQL.AppendLine(" (RTRIM(LTRIM(H.TOKSK_NM1)) + RTRIM(LTRIM(H.TOKSK_NM2))) AS TOKSK_NM, ")
            SQL.AppendLine(" (RTRIM(LTRIM(H.GENBA_NM1)) + RTRIM(LTRIM(H.GENBA_NM2))) AS GENBA_NM, ")
            SQL.AppendLine(" H.ADR1, ")
            SQL.AppendLine(" H.ADR2, ")
            SQL.AppendLine(" H.TELNO AS GENBA_TEL, ")
            SQL.AppendLine(" H.HAIT_YMD AS YMD, ")
            SQL.AppendLine(" H.HAIT_TIME AS UNSO_TIME, ")  '配送時刻(9999 8:50を20:50など元に戻した値を表示するので不等号を使おうとすると困るため、文字列にします)
            SQL.AppendLine(" H.UNSO_TAN_CD, ")
            SQL.AppendLine(" H.MEMO, ")
            SQL.AppendLine(" B.HIN_NM1, ")
            SQL.AppendLine(" B.KIKAKU, ")
            SQL.AppendLine(" B.SUR, ")
            SQL.AppendLine(" B.HIN_SYU_CD, ")
            SQL.AppendLine(" B.HENK_YMD, ")
            SQL.AppendLine(" B.BIKOU, ")
            SQL.AppendLine(" B.SYUKKA_FL, ")
            SQL.AppendLine(" B.HAIT_KBN AS HAIHEN_CD,  ")           '配変区分
            ' The outer joins keep detail lines that have no master match, and IsNull turns the
            ' missing names into ''. TK.TELNO is not wrapped this way.
            SQL.AppendLine(" IsNull(HaitKB.HAIHEN_NM, '') AS HAIHEN_NM, ")   '配送区分表示名
            SQL.AppendLine(" TK.TELNO AS TOKSK_TEL, ")
            SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS UNSO_TAN_RM, ")
            SQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            SQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            SQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine("  D06_JYU_HD AS H ")
            SQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            ' Every join is also restricted to the same company code, so master rows of other
            ' companies never match.
            SQL.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
            SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            SQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
            SQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HaitKB ON ")
            SQL.AppendLine("  HaitKB.HAIHEN_FL = '0' AND ")
            SQL.AppendLine("  HaitKB.HAIHEN_CD = B.HAIT_KBN AND HaitKB.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
            SQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            SQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            SQL.AppendLine("  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
            SQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            SQL.AppendLine("  SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")
            SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            SQL.AppendLine("  TN.TAN_CD = H.UNSO_TAN_CD AND TN.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")

            SQL.AppendLine("WHERE ")
            ' The period bounds are inclusive and compared as strings against HAIT_YMD.
            SQL.AppendLine(" H.HAIT_YMD >= '" & SqlEscape(m_Joken.kikanFr) & "' AND ")
            SQL.AppendLine(" H.HAIT_YMD <= '" & SqlEscape(m_Joken.kikanTo) & "' AND ")
            SQL.AppendLine(" B.GYO_SYU_FL = 0 AND ")   '基本商品
            SQL.AppendLine(" (B.DENKU_CD = '410' OR ")         '売上
            SQL.AppendLine("  B.DENKU_CD = '420') AND ")      '返品
            ' Each optional condition ends in " AND ", and the company-code clause appended last
            ' closes the chain, so the WHERE text never ends on a bare AND.
            With m_Joken
                If .JigyouCd <> "" Then
                    SQL.AppendLine(" H.JIGYOU_CD = '" & SqlEscape(.JigyouCd) & "' AND ")
                End If
                If .unsoTanCd <> "" Then
                    SQL.AppendLine(" H.UNSO_TAN_CD = '" & SqlEscape(.unsoTanCd) & "' AND ")
                End If
                If .GenbaNm_Like <> "" Then
                    ' The N prefix makes the pattern a Unicode literal. A row matches when either
                    ' name part contains the text.
                    SQL.AppendLine(" (H.GENBA_NM1 LIKE N'%" & SqlEscape(.GenbaNm_Like) & "%' OR H.GENBA_NM2 LIKE N'%" & SqlEscape(.GenbaNm_Like) & "%') AND ")
                End If
                If .SoukoCd <> "" Then
                    SQL.AppendLine(" B.SOUKO_CD = '" & SqlEscape(m_Joken.SoukoCd) & "' AND ")
                End If
                ' The delivery-type filter is added only when at least one box is unchecked. With
                ' all five checked, no HAIT_KBN restriction applies.
                If Not (.chkHaitatu_Tento AndAlso .chkHaitatu_Haitatu AndAlso .chkHaitatu_Rosyutu AndAlso
                   .chkHaitatu_Direct AndAlso .chkHaitatu_Other) Then
                    Dim sb As New System.Text.StringBuilder
                    sb.Length = 0
                    If m_Joken.chkHaitatu_Tento = True Then
                        sb.AppendLine(" B.HAIT_KBN = '1000' ")
                    End If
                    If m_Joken.chkHaitatu_Haitatu = True Then
                        ' OR is inserted only after a first code is present. Example: with only
                        ' Tento and Direct checked the clause is "( B.HAIT_KBN = '1000' OR
                        ' B.HAIT_KBN = '4000' ) AND".
                        If sb.Length <> 0 Then
                            sb.AppendLine(" OR ")
                        End If
                        sb.AppendLine(" B.HAIT_KBN = '2000' ")
                    End If
                    If m_Joken.chkHaitatu_Rosyutu = True Then
                        If sb.Length <> 0 Then
                            sb.AppendLine(" OR ")
                        End If
                        sb.AppendLine(" B.HAIT_KBN = '3000' ")
                    End If
                    If m_Joken.chkHaitatu_Direct = True Then
                        If sb.Length <> 0 Then
                            sb.AppendLine(" OR ")
                        End If
                        sb.AppendLine(" B.HAIT_KBN = '4000' ")
                    End If
                    If m_Joken.chkHaitatu_Other = True Then
                        If sb.Length <> 0 Then
                            sb.AppendLine(" OR ")
                        End If
                        sb.AppendLine(" B.HAIT_KBN = '9000' ")
                    End If
                    SQL.AppendLine(" (" & sb.ToString & ") AND ")
                End If
            End With
            SQL.AppendLine(" H.KAISYA_CD = '" & SqlEscape(gstrKaiCd) & "' ")

            '売上,返品もってくる
            If gcnnMain.ExecuteAdapter(SQL.ToString, SourceDataSet, "Moto") < 0 Then
                PO_ErrMsg = "受注データの読み込みに失敗しました"
                Return ret
            End If
            ret = 0
        Catch ex As Exception
            Dim currentStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        currentStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        currentStackFrame.GetMethod.Name
        End Try
        Return ret

    End Function

    '============================================================================
    'SQL文字列リテラル用のエスケープ
    '============================================================================
    Private Function SqlEscape(ByVal PI_Value As String) As String
        If PI_Value Is Nothing Then
            Return ""
        End If
        Return PI_Value.Replace("'", "''")
    End Function

    '============================================================================
    'ソートコンボセット
    '============================================================================
    Public Sub SetSortCombo(ByRef PO_Combo1 As Ctl_GcColorCombo, ByRef PO_Combo2 As Ctl_GcColorCombo, ByRef PO_Combo3 As Ctl_GcColorCombo)

        Dim ErrMsg As String = ""
        Try
            Dim CBO As Ctl_GcColorCombo
            ' All three combos get the same five choices, each with a column name from the query
            ' as its value.
            For ii As Integer = 1 To 3
                Select Case ii
                    Case 1 : CBO = PO_Combo1
                    Case 2 : CBO = PO_Combo2
                    Case Else : CBO = PO_Combo3
                End Select
                With CBO
                    .Items.Clear()
                    ' Only combos 2 and 3 start with a blank entry, so the first sort key can
                    ' never be left empty.
                    If ii <> 1 Then
                        .AddList("", "")
                    End If
                    .AddList("時刻", "UNSO_TIME")
                    .AddList("配送", "HAIHEN_CD")
                    .AddList("運送担当者", "UNSO_TAN_CD")
                    .AddList("得意先ｺｰﾄﾞ", "TOKSK_CD")
                    .AddList("現場名", "GENBA_NM")
                End With
            Next ii

            ' Index 0 selects 時刻 (UNSO_TIME) in the first combo and the blank entry in the other
            ' two.
            PO_Combo1.SelectedIndex = 0
            PO_Combo2.SelectedIndex = 0
            PO_Combo3.SelectedIndex = 0
        Catch ex As Exception
            Dim currentStackFrame As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        currentStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        currentStackFrame.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, MDL_LG02_Main.C_MSGBOX_TITLE,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The search condition. Call Initialize first: until then Key is Nothing, and GetData would
    ''' fail on Key(i).
    ''' </summary>
    Public Structure Joken
        Public kikanFr As String
        Public kikanTo As String
        Public JigyouCd As String
        Public unsoTanCd As String
        Public GenbaNm_Like As String
        Public chkHaitatu_Tento As Boolean
        Public chkHaitatu_Haitatu As Boolean
        Public chkHaitatu_Rosyutu As Boolean
        Public chkHaitatu_Direct As Boolean
        Public chkHaitatu_Other As Boolean
        Public SoukoCd As String
        Public dateKikanFr As Date
        Public dateKikanTo As Date
        Public Key() As String
        Public ColNm_Key As String()
        Public ColNm_KeyRm As String()
        Public Sub Initialize()
            kikanFr = ""
            kikanTo = ""
            ' The business-unit code defaults to gstrInpJigyou, while all five delivery types
            ' start out checked.
            JigyouCd = gstrInpJigyou
            unsoTanCd = ""
            GenbaNm_Like = ""
            chkHaitatu_Tento = True
            chkHaitatu_Haitatu = True
            chkHaitatu_Rosyutu = True
            chkHaitatu_Direct = True
            chkHaitatu_Other = True
            SoukoCd = ""
            ' Each array holds four entries. GetData reads only indexes 1 to 3 of Key.
            Key = New String() {"", "時刻", "", ""}
            ColNm_Key = New String() {"", "", "", ""}
            ColNm_KeyRm = New String() {"", "", "", ""}
        End Sub
        ''' <summary>
        ''' Sets the string and its Date form together. Assigning kikanFr directly leaves
        ''' dateKikanFr unchanged.
        ''' </summary>
        Public Sub SetKikanFr(ByVal PI_ymd As String)
            kikanFr = PI_ymd
            dateKikanFr = Com06_ToDate(kikanFr, False)
        End Sub
        Public Sub SetKikanTo(ByVal PI_ymd As String)
            kikanTo = PI_ymd
            dateKikanTo = Com06_ToDate(kikanTo, False)
        End Sub
    End Structure

    '----------------------------------------------
    'ソート列
    '----------------------------------------------
    Public Enum enmSort
        ''' <summary>
        ''' Only Jyu is given an explicit value. The members that follow take 1, 2 and 3.
        ''' </summary>
        Jyu = 0			'受注
        Syukka
        Uri
        Henk
    End Enum

End Module

''' <summary>
''' Shared definitions for the master-maintenance screens: enums for update instruction, log kind,
''' list output, Excel cell format and usage filter, structures for master rows, list-column
''' settings and error-check items, and lookup helpers over value/name lists. gtypBnr is the row
''' structure that CLS_M72_SeibiBnr fills and writes back, and its CNTER and KousinSiji carry state
''' between reading and saving. Each helper scans a List(Of gtypValList) from the start and returns
''' the first match, or "", -1 or an empty item when none matches. GetComboListVal treats the combo
''' box's selected index as a position in the list, so the combo items and the list must be in the
''' same order.
''' </summary>
Public Module MstDef
    ''' <summary>Column names of M32_TOKSK read by name.</summary>
    Public Enum tblToksk
        EIG_TNT_CD
        EIG_TNT_NM
        SIRSK_RM
        SOUSAI_SIRSK_CD
    End Enum
#Region "<ストラクチャー定義 gtypMstErrCheck>"
    '*-------------------------------------------------------------------------------
    '*　名　称：マスタ登録・更新時のエラーチェック用ストラクチャー
    '*-------------------------------------------------------------------------------
    Public Structure gtypMstErrCheck

        '項目
        Dim Koumoku As String
        'エラーメッセージ
        Dim ErrMsg As String

        ''' <summary>
        ''' 全項目に値をセットする
        ''' </summary>
        ''' <param name="PI_Koumoku">項目</param>
        ''' <param name="PI_ErrMsg">エラーメッセージ</param>
        Public Sub SetValue(ByVal PI_Koumoku As String, ByVal PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub

    End Structure

#End Region

#Region "<列挙体定義 defKousin>"
    ''' <summary>
    ''' A gtypBnr carries one of these values in KousinSiji; Initialize sets Skip, so a row is left
    ''' alone until it is marked for add, update or delete.
    ''' </summary>
    Public Enum defKousin
        Del = -1            '削除
        Skip = 0            '更新処理を行わない
        Add = 1             '追加
        Upd = 2             '更新
    End Enum
    Public Enum defMstOutListType
        Excel = 0
        Text = 1
    End Enum

    Public Structure gtypMstListKoumoku
        Dim JpnColNm As String              'マスタリスト時の列名(日本語)
        Dim SqlColNm As String              'SQLから取得時の列名
        Dim XlsDataType As defMstListExcelFormat    'データ型
        Dim SyosuKeta As Integer            '小数点以下桁数
        Dim FormatStr As String             '表示形式
        Dim checked As Boolean              '対象とする列か否か

        ''' <summary>
        ''' Clears every field and sets checked to False, so a column is left out of the list until
        ''' it is selected.
        ''' </summary>
        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            checked = False
        End Sub
    End Structure
#End Region

#Region "<列挙体定義>"
    Public Enum defMstListExcelFormat As Integer
        xlGeneral = 1
        xlText = 2
    End Enum

    Public Enum defLogFl
        Add = 0
        UpdBefore = 1
        UpdAfter = 2
        Del = 3
    End Enum

    Public Enum defFindSiyoKbn
        All = -1        '指定しない(全て)
        SiyoOff = 0     '0.使用不可
        SiyoOn = 1      '1.使用可
        SiyoOnTeisi = 2 '2.使用可(発注中止)
    End Enum
#End Region

#Region "<ストラクチャー定義>"
    ''' <summary>
    ''' Initialize resets the strings to "" and CNTER to -1 but leaves HAIHEN_FL as it was.
    ''' </summary>
    Public Structure gtypBnr

        '取得データ
        Dim KBN As String                        '区分
        Dim CD As String                         '分類コード
        Dim NM As String                         '分類名称
        Dim TAN_CD As String                     '担当者
        Dim TAN_NM As String                     '担当者名
        Dim TAN_RM As String                     '担当者備考
        Dim TRK_YMD As String                    '登録年月日
        Dim MNT_YMD As String                    '更新年月日
        Dim INPMAN As String                     '入力担当者コード
        Dim INPMAN_RM As String                  '入力担当者短縮名
        Dim CNTER As Integer                     'レコード更新カウンタ
        Dim HAIHEN_FL As genmHaihenFl            '廃止フラグ

        '内部処理用
        Dim KousinSiji As defKousin

        Public Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            TAN_CD = ""
            TAN_NM = ""
            TAN_RM = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' -1 means no counter was read; when FncLockMyRec receives -1 it skips the change
            ' check.
            CNTER = -1
            KousinSiji = defKousin.Skip
        End Sub
    End Structure

    Public Structure gtypValList
        Dim value As String                      '値
        Dim nm As String                         '名称
    End Structure
#End Region

#Region "<関数定義 GetValListNm>"
    '*-------------------------------------------------------------------------------
    '*　名　称：GetValListNm
    '*  機能詳細：中身が名称、値リストの名称欄を対象とした関数
    '*            「PI_Val」の値を持っている項目の名称を取得する
    '*  引　数：PI_List：名称と名称に対応する値のリストを指定
    '*          PI_Val：取得したい値を指定
    '*  戻り値：取得した名称
    '*-------------------------------------------------------------------------------
    Public Function GetValListNm(ByRef PI_List As List(Of MstDef.gtypValList), _
                                 ByVal PI_Val As String _
                                ) As String
        Dim lngCnt As Integer           'カウンタ

        ' Returns the name of the first entry whose value equals PI_Val exactly, with no trimming;
        ' if no entry matches, the result is "".
        For lngCnt = 0 To PI_List.Count - 1
            If PI_List.Item(lngCnt).value = PI_Val Then
                GetValListNm = PI_List.Item(lngCnt).nm
                Exit Function
            End If
        Next

        GetValListNm = ""

    End Function

    Public Function GetValListNm(ByRef PI_List As List(Of MstDef.gtypValList), _
                                 ByVal PI_Val As Integer _
                                ) As String
        Dim lngCnt As Integer           'カウンタ

        For lngCnt = 0 To PI_List.Count - 1
            ' The number is compared in its string form, so 2 matches the value "2" but not "02".
            If PI_List.Item(lngCnt).value = CType(PI_Val, String) Then
                GetValListNm = PI_List.Item(lngCnt).nm
                Exit Function
            End If
        Next

        GetValListNm = ""

    End Function
#End Region

#Region "<関数定義 GetValListIdx>"
    '*-------------------------------------------------------------------------------
    '*　名　称：GetValListIdx
    '*-------------------------------------------------------------------------------
    Public Function GetValListIdx(ByRef PI_List As List(Of MstDef.gtypValList), _
                                    ByVal PI_Val As String _
                                  ) As Integer
        Dim lngCnt As Integer           'カウンタ

        For lngCnt = 0 To PI_List.Count - 1
            ' Only the search value is trimmed: " 3 " matches an entry "3", but a list entry "3 "
            ' is never matched.
            If PI_List.Item(lngCnt).value = Trim(PI_Val) Then
                GetValListIdx = lngCnt
                Exit Function
            End If
        Next

        GetValListIdx = -1
    End Function
#End Region

#Region "<関数定義 GetValListItem>"
    '*-------------------------------------------------------------------------------
    '*　名　称：GetValListItem
    '*-------------------------------------------------------------------------------
    Public Function GetValListItem(ByRef PI_List As List(Of MstDef.gtypValList), _
                                    ByVal PI_Val As String _
                                    ) As MstDef.gtypValList
        Dim lngCnt As Integer           'カウンタ

        For lngCnt = 0 To PI_List.Count - 1
            If PI_List.Item(lngCnt).value = PI_Val Then
                GetValListItem = PI_List.Item(lngCnt)
                Exit Function
            End If
        Next
        ' When nothing matches, the result is a new structure whose value and nm are Nothing, not
        ' "".
        GetValListItem = New MstDef.gtypValList
    End Function

#End Region

#Region "<関数定義 GetComboListVal>"
    '*-------------------------------------------------------------------------------
    '*　名　称：GetComboListVal
    '*  機能詳細：中身が名称、値リストの値欄を対象とした関数
    '*            ComboListの現在選択している値を取得し返す
    '*  引　数：PI_List：名称と名称に対応する値のリストを指定
    '*          PI_Combo：取得したい値がセットされたコンボボックスを指定
    '*  戻り値：取得した値
    '*-------------------------------------------------------------------------------
    Public Function GetComboListVal(ByRef PI_List As List(Of MstDef.gtypValList), _
                                    ByVal PI_Combo As GrapeCity.Win.Editors.GcComboBox _
                                    ) As String
        ' No combo, no selection (index -1), and an index past the end of the list all return "".
        ' For example, index 5 with three list entries gives "".
        If PI_Combo Is Nothing Then
            GetComboListVal = ""
            Exit Function
        ElseIf PI_Combo.SelectedIndex = -1 Then
            GetComboListVal = ""
            Exit Function
        ElseIf PI_Combo.SelectedIndex >= PI_List.Count Then
            GetComboListVal = ""
            Exit Function
        Else
            GetComboListVal = PI_List(PI_Combo.SelectedIndex).value
        End If
    End Function

#End Region

End Module

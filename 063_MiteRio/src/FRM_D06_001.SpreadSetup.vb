' Builds the layout of the form's detail spread in the shared m_SpdInfo and then adjusts it for
' the current settings. SetSpdInfo places 28 visible fields by hand in a two-row record grid and
' packs 41 hidden fields two per column to the right of them, working out the column counts as it
' goes. DispSetting_By_DenpyoKinou looks up header cells through those stored positions and
' switches the warehouse fields off, so SetSpdInfo must fill m_SpdInfo before it runs.
' SetShortcutsAll registers the form's shortcut keys. Each method signals failure by returning a
' non-zero code with the text in PO_ErrMsg instead of throwing.
Imports MiteRio.CtlDef
Imports MiteRio.FKDef
Imports MiteRio.FK01
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "メンバー変数・定数"

#Region "スプレッドのスタイル名"

#End Region

#End Region

#Region "スプレッドを設定するメソッド"
    ''' <summary>
    ''' スプレッドの情報を設定するメソッド
    ''' </summary>
    ''' <param name="PO_ErrMsg">[OUT]発生したエラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result on every failure path, both an unmatched fldId value (which leaves
        ' through Exit Try) and a caught exception; only a full pass through both loops sets 0.
        Dim iRtn As Integer = -255  '戻り値

        Try
            ' Cleared first so the caller finds an empty message on success.
            PO_ErrMsg = ""

            With m_SpdInfo
                .DanSuu = C_SPD_DANSUU_ONELINE
                ' Both column counts start at 0 and grow as running maximums in the two loops
                ' below.
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' The first 28 fldId values are the displayed fields. The loop bounds 0 To 27 and
                ' 28 To 68 below must agree with FldCnt_Dsp, FldCnt_All and the order of the enum
                ' members.
                .FldCnt_Dsp = 28

                'フィールド数は固定値。可変の場合、DirectCast(~~~, Integer)に変更
                .FldCnt_All = 69
                ' Gives 69 slots, indexes 0 to 68, one for each fldId value, so the rest of the
                ' form can address a field directly as Fld(fldId.X).
                ReDim .Fld(.FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            'フィールド固有情報以外の設定
            For lngIndex As Integer = 0 To 27
                With m_SpdInfo.Fld(lngIndex)
                    'まとめて初期化
                    .Initialize()
                    ' The name comes from the enum member at this index, so renaming a fldId
                    ' member also changes the stored name.
                    .Nm = CType(lngIndex, fldId).ToString   '★列挙子名（(例)fldId.合意No → "合意No"）を設定
                    ' These are the defaults for displayed fields: visible, not skipped and not
                    ' editable on a new row. The Cases below override them where needed.
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False

                    ' Each Case gives Retu as the column and Dan as the row inside the two-row
                    ' record (0 upper, 1 lower), followed by the cell style and ValueAsNewRow.
                    Select Case CType(lngIndex, fldId)

                        Case fldId.DelChk
                            ' The delete check sits at the far left, column 0, starting on the
                            ' upper row.
                            .Retu = 0
                            .Dan = 0
                            ' DelChk spans both rows of the record, so nothing else may be placed at
                            ' Retu 0.
                            .RowSpan = 2
                            .IsSkip = True      '他の行も見る関係で、行追加時にSkipフラグ判定を行うとエラーになるため、Skipとする
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False

                        Case fldId.DENKU_RM
                            .Retu = 1
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                            ' Only DENKU_RM, HIN_CD, BIKOU and CHECK_MK set CanEditAsNewRow; every
                            ' other displayed field stays False.
                            .CanEditAsNewRow = True


                        ' Lower row of column 1, under DENKU_RM.
                        Case fldId.SYUKKA_RM
                            .Retu = 1
                            .Dan = 1
                            .IsSkip = True      '他の行も見る関係で、行追加時にSkipフラグ判定を行うとエラーになるため、Skipとする
                            .CellStyleNm = C_STYLENAME_TEXT
                            ' This is the only displayed text field whose ValueAsNewRow is
                            ' non-empty. All other text fields start at "".
                            .ValueAsNewRow = "未納"

                        Case fldId.HIN_CD
                            .Retu = 2
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                            .CanEditAsNewRow = True

                        Case fldId.HIN_NM1
                            .Retu = 2
                            .Dan = 1
                            ' HIN_NM1 spans columns 2 and 3 on the lower row, so KIKAKU at Retu 3
                            ' is only on the upper row.
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KIKAKU
                            .Retu = 3
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_RM
                            .Retu = 4
                            .Dan = 0
                            ' SOUKO_RM spans columns 4 and 5 on the upper row, so TANI_NM at Retu
                            ' 5 is only placed on the lower row.
                            .ColSpan = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' Lower row of column 4, under SOUKO_RM, which covers columns 4 and 5 on
                        ' the upper row.
                        Case fldId.SUR
                            .Retu = 4
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_SUR
                            ' Numeric fields use the Decimal literal 0D, text fields "", and check
                            ' fields False, so the type of the default follows the cell style.
                            .ValueAsNewRow = 0D

                        Case fldId.TANI_NM
                            .Retu = 5
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_RM
                            .Retu = 6
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' HENK_YMD uses the date style but starts as an empty string, not a date
                        ' value.
                        Case fldId.HENK_YMD
                            .Retu = 6
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                        Case fldId.HAIT_KBN_NM
                            .Retu = 7
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' TUKISU (upper) and NISSU (lower) share column 8. HOSYO_NISSU sits in the
                        ' same way under IDLE_VALID_FL_NM in column 9.
                        Case fldId.TUKISU
                            .Retu = 8
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0D

                        Case fldId.NISSU
                            .Retu = 8
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0D

                        Case fldId.IDLE_VALID_FL_NM
                            .Retu = 9
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HOSYO_NISSU
                            .Retu = 9
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0D

                        ' Columns 10-11: the line's cost (row 0) and sale (row 1) price and amount; 12-13 the same for the base fee.
                        Case fldId.GENTANKA
                            .Retu = 10
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GEN_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.GENKA
                            .Retu = 11
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GENKA
                            .ValueAsNewRow = 0D

                        Case fldId.TANKA
                            .Retu = 10
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.KIN
                            .Retu = 11
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.KIHON_GENTANKA
                            .Retu = 12
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GEN_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.KIHON_GENKA
                            .Retu = 13
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_GENKA
                            .ValueAsNewRow = 0D

                        Case fldId.KIHON_TANKA
                            .Retu = 12
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.KIHON_KIN
                            .Retu = 13
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        ' Column 14 holds SIRSK_RM on the upper row and BIKOU on the lower row.
                        Case fldId.SIRSK_RM
                            .Retu = 14
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.BIKOU
                            .Retu = 14
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                            .CanEditAsNewRow = True

                        ' CHECK_MK and KAZEI_RM in column 15 are the rightmost displayed fields,
                        ' so ColCnt_Dsp ends as 15 plus their ColSpan.
                        Case fldId.CHECK_MK
                            .Retu = 15
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False

                            .CanEditAsNewRow = True

                        Case fldId.KAZEI_RM
                            .Retu = 15
                            .Dan = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' Reached when an index from 0 to 27 maps to a fldId member with no Case,
                        ' for example after the enum is reordered. Exit Try keeps the result at
                        ' -255, and the fields after that index are left unset.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' This keeps the right edge of the widest field. For example, SOUKO_RM with
                    ' Retu 4 and ColSpan 2 gives 6. ColCnt_All is set together with ColCnt_Dsp, so
                    ' the two are equal after this loop, and the hidden loop below only extends
                    ' ColCnt_All.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan         'SKIP列を含まないため、下でも条件分岐して同じ処理を行う
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            ' Hidden fields start in the first column to the right of the displayed ones.
            Dim iRetu As Integer = m_SpdInfo.ColCnt_Dsp
            ' Starts at -1 so the first increment gives row 0.
            Dim iDan As Integer = -1

            ' This packs the hidden fields two per column. Taking D as ColCnt_Dsp, index 28 goes
            ' to (D, row 0), 29 to (D, row 1) and 30 to (D+1, row 0). Index 68 is the 41st hidden
            ' field, offset 40, so it lands in column D+20 on row 0, and ColCnt_All ends at D+21.
            For lngIndex As Integer = 28 To 68
                iDan += 1
                ' The counter wraps after row 1, so each column holds exactly one upper and one
                ' lower field.
                If 1 < iDan Then
                    iDan = 0
                    iRetu += 1
                End If

                With m_SpdInfo.Fld(lngIndex)

                    .Initialize()

                    .Nm = CType(lngIndex, fldId).ToString   '★列挙子名（(例)fldId.合意No → "合意No"）を設定
                    ' Position comes from the counters, not from the Cases, so the order of the
                    ' enum members alone decides where each hidden field lands.
                    .Retu = iRetu
                    .Dan = iDan
                    ' Every hidden field is not displayed, is skipped and is not editable on a new
                    ' row. The Cases below set only the style and ValueAsNewRow.
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case CType(lngIndex, fldId)

                        Case fldId.JMEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.MDATA_NO
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.MIT_NO

                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.MMEI_SEQ_for_JyuSumiFlUpd

                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.DENKU_CD

                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SOUKO_CD

                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KAZEI_CD

                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.ZEIRIT

                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.ZEIOFF

                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.ZEI

                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.KIHON_ZEIOFF

                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.KIHON_ZEI

                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D

                        Case fldId.HIN_SYU_CD

                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_SYU_BNR
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.HAIT_KBN_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.IDLE_VALID_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.SIRSK_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.SET_OYAKO_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            ' Some flag fields start at a named enum member rather than a literal
                            ' 0. The same is done for SYUKKA_FL, Hin_ZAIKO_YOUHI and
                            ' Hin_GENKA_HOU.
                            .ValueAsNewRow = genmSetOyakoFl.Nasi

                        Case fldId.SYUKKA_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = genmSyukkaFl.Mi

                        Case fldId.SyukkaCnt
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0

                        Case fldId.Hin_HIN_NM
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.Hin_JIGYOU_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.Hin_JISYA_TASYA_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = ""

                        Case fldId.Hin_TANI_JUR
                            .CellStyleNm = C_STYLENAME_JUR
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HGEN_TNK_NUKI_RENT
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HGEN_TNK_NUKI_HI
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HGEN_TNK_NUKI_TUKI
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HURI_TNK_NUKI_KIHON
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HGEN_TNK_NUKI_KIHON
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_MESSON_TNK_NUKI
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_MESSON_GEN_TNK_NUKI
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.Hin_HOSYO_NISSU
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.Hin_ZAIKO_YOUHI
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = genmZaikoYouhi.NotNeed

                        Case fldId.Hin_TANPIN_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.Hin_GENKA_HOU
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = genmGenkaHou.StandardCost

                        Case fldId.GenTnk_Standard
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.GenTnk_LastSir
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.GenTnk_SoukoAvg
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        Case fldId.RENT_ZUMI_KIKAN_FROM
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = ""

                        Case fldId.RENT_ZUMI_KIKAN_TO
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = ""

                        Case fldId.HenkSur
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D

                        ' Same guard as in the displayed loop. Any index from 28 to 68 without a
                        ' Case stops the setup with -255.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select
                    ' Each hidden field counts as one column wide, and ColSpan is not used here.
                    ' Only ColCnt_All grows, so ColCnt_Dsp still covers the visible columns alone.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1                                            'SKIP列を含む
                    End If
                End With
            Next

            ' Reached only when neither Case Else fired, so every one of the 69 fields has been
            ' filled.
            iRtn = 0

            '例外発生時
        Catch ex As Exception
            ' The StackTrace is built inside this method, so frame 0 is this method. The message
            ' then carries the exception text, the class and the method name.
            Dim sTrace As New StackTrace()
            Dim sFrame As StackFrame = sTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine _
                        & vbNewLine & sFrame.GetMethod.ReflectedType.ToString _
                        & vbNewLine & sFrame.GetMethod.Name
        End Try

        ' The result is returned outside the Try, so callers get -255 with a message instead of an
        ' exception.
        Return iRtn

    End Function

#End Region

#Region "個別初期化処理メソッドの定義"

    ''' <summary>
    ''' ショートカットキーを定義するメソッド
    ''' </summary>
    ''' <param name="PO_ErrMsg">[OUT]発生したエラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Same convention as SetSpdInfo: -255 stays unless the call below finishes.
        Dim iRtn As Integer = -255  '戻り値
        ' The list is never filled, so SetShortcuts is given an empty key array.
        Dim l_lstUpdKeys As New List(Of String)

        Try
            PO_ErrMsg = ""

            l_lstUpdKeys.Clear()

            ' The shortcuts are registered on this form through GcShortcut1, with the empty key
            ' array and False.
            SetShortcuts(Me, GcShortcut1, l_lstUpdKeys.ToArray, False)

            iRtn = 0

            '例外発生時
        Catch ex As Exception
            Dim sTrace As New StackTrace()
            Dim sFrame As StackFrame = sTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine _
                        & vbNewLine & sFrame.GetMethod.ReflectedType.ToString _
                        & vbNewLine & sFrame.GetMethod.Name
        End Try
        Return iRtn

    End Function

#End Region

#Region "画面表示モード「初期起動時」/「単項目変更時」の画面項目有効/無効設定メソッド"
    ''' <summary>
    ''' 画面項目の有効/無効制御を行い、必要に応じて項目へ値を設定するメソッド
    ''' </summary>
    ''' <param name="PO_ErrMsg">[OUT]発生したエラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Same return convention: -255 on any exception, 0 once both steps finish.
        Dim iRtn As Integer = -255  '戻り値

        Try
            PO_ErrMsg = ""

            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' The header cell is found through the field's own Dan/Retu, so the title follows
                ' KIKAKU if its position changes. With the current values this is header row 0,
                ' column 3.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            ' This runs after SetSpdInfo, so these settings override the visible, not-skipped
            ' state given to SOUKO_RM there. When gunyUSE_SOUKO is anything other than Ari, the
            ' warehouse name is marked not in use, hidden, skipped, and its header text is
            ' cleared.
            If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True
                    ' The header cell is addressed through the field's own position, which is row
                    ' 0, column 4 with the current layout. The column counts are not reduced, and
                    ' SUR at row 1, column 4 is left as it is.
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With

                ' SOUKO_CD is the hidden data field that goes with the warehouse. It is also marked
                ' not in use so that neither of the two warehouse fields is active.
                m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko = False

            End If

            ' Also reached when the warehouse setting is Ari, in which case only the KIKAKU title
            ' was set.
            iRtn = 0

            '例外発生時
        Catch ex As Exception
            ' If m_SpdInfo.Fld has not been filled yet, indexing it throws, and the error ends up
            ' here with -255.
            Dim sTrace As New StackTrace()
            Dim sFrame As StackFrame = sTrace.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine _
                        & vbNewLine & sFrame.GetMethod.ReflectedType.ToString _
                        & vbNewLine & sFrame.GetMethod.Name
        End Try
        ' Callers check for 0; any other value means PO_ErrMsg holds the exception text with the
        ' class and method name.
        Return iRtn
    End Function
#End Region


End Class

Imports FarPoint.Win.Spread

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数項目定義（列挙体から名称を生成しないもの）"
#End Region

#Region "変数宣言"
#End Region

    '=========================================================================================
    ' 処 理 名：部門別課税処理フラグの選択インデックス設定
    ' 関 数 名：SetSelectedIndex_CboTaxProcFl
    ' 引    数：PI_TaxProcFl : 部門別課税処理フラグ
    '           
    ' 処理説明：部門別課税処理フラグコンボボックスの選択項目を設定します。
    '=========================================================================================
    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As genmTaxProcFl)

        ' The indexes must follow the item order of cboTaxProcFl: SeiqSoto first, DenSoto second.
        ' Any other value selects the third item.
        Select Case PI_TaxProcFl
            Case genmTaxProcFl.SeiqSoto
                cboTaxProcFl.SelectedIndex = 0
            Case genmTaxProcFl.DenSoto
                cboTaxProcFl.SelectedIndex = 1
            Case Else
                ' Case Else catches every other member, including any added to genmTaxProcFl
                ' later, so this index assumes the combo box holds at least three items.
                cboTaxProcFl.SelectedIndex = 2
        End Select

    End Sub

    '=========================================================================================
    ' 処 理 名：スプレッドのスタイル設定
    ' 関 数 名：SpdMakeNamedStyle
    ' 戻 り 値：int   0 = 正常終了    -255 = エラー終了
    '           
    ' 処理説明：スプレッドセルのデフォルトスタイルを設定します。
    '=========================================================================================
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "SpdMakeNamedStyle" '本メソッド名
        ' The result stays -255 unless every style registers. A failed call exits at once with the
        ' message SpdComm put into PO_ErrMsg, and the styles after it are not created.
        SpdMakeNamedStyle = -255             '関数値（既定値＝エラー終了）
        Try
            ' Clearing the message first means a result of 0 always comes back with an empty
            ' string, whatever text the caller passed in by reference.
            PO_ErrMsg = ""

            ' Each style is registered on spd1 under a C_STYLENAME_ constant. SetSpdInfo assigns
            ' these same constants to CellStyleNm, so any style it names must be one created here.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 _
           Then Exit Function

            ' The three text styles differ only in horizontal alignment: left here, then centre,
            ' then right. Each passes 255, True and an empty final string in the same positions.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, (CellHorizontalAlignment.Left), CellVerticalAlignment.Center, "") _
           <> 0 _
           Then Exit Function

            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, (CellHorizontalAlignment.Center), CellVerticalAlignment.Center, "") _
           <> 0 _
           Then Exit Function

            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, (CellHorizontalAlignment.Right), CellVerticalAlignment.Center, "") _
           <> 0 _
           Then Exit Function

            ' Dates use the long date format and are centred. HENK_YMD is the only field in
            ' SetSpdInfo that takes this style.
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.LongDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) _
           <> 0 _
           Then Exit Function

            ' Money amounts allow 0 decimals and ±99999999999, eleven digits. INTEGER below allows
            ' ±999999999 with 0 decimals; SUR and JUR allow ±9999999 with decimals taken from
            ' gKetaSUR_SYOSU_DISP and gKetaJUR_SYOSU_DISP.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function
            ' INTEGER is the only currency style that passes False as the sixth argument. It is
            ' used by TUKISU, NISSU and HOSYO_NISSU and by several hidden code and flag fields.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function

            ' gKetaSUR_SYOSU_DISP is read at this point, so it must already hold its value when
            ' this method runs. The same holds for the JUR and TANKA decimal globals below.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function

            ' TANKA allows ±999999999 with decimals from gKetaTANKA_SYOSU_DISP. It is the style
            ' for the unit-price fields, displayed and hidden.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function

            ' GENKA is registered with the same arguments as KIN, and GEN_TANKA below with the
            ' same as TANKA; the fields still refer to them by separate names.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GENKA, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GEN_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional) _
           <> 0 _
           Then Exit Function


            ' Reached only when all twelve registrations, from CHK through GEN_TANKA, have
            ' returned 0.
            SpdMakeNamedStyle = 0
        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class and
            ' method name; the result stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The exception text, a blank line, the class name and the method name are joined with
            ' CRLF, so the caller receives one multi-line message. The other methods in this class
            ' build their messages the same way.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '=========================================================================================
    ' 処 理 名：スプレッドの項目情報を設定
    ' 関 数 名：SetSpdInfo
    ' 戻 り 値：int   0 = 正常終了    -255 = エラー終了
    '           
    ' 処理説明：スプレッドの項目情報を設定します。
    '=========================================================================================
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "SetSpdInfo" '本メソッド名
        ' As in SpdMakeNamedStyle, the result becomes 0 only at the end of the Try. An Exit
        ' Function from either Case Else keeps -255.
        SetSpdInfo = -255             '関数値（既定値＝エラー終了）
        Try
            PO_ErrMsg = ""

            ' All settings go into m_SpdInfo, which DispSetting_By_DenpyoKinou later reads and
            ' changes. A run that exits early leaves the entries it has already filled in place.
            With m_SpdInfo
                '二段組
                .DanSuu = C_SPD_DANSUU_ONELINE

                'ﾃﾞｰﾀ項目数
                .ColCnt_Dsp = 0
                ' The column counts start at zero and are raised only by the two loops below.
                .ColCnt_All = 0
                ' 28 displayed fields match the loop 0 to 27. The remaining 32 of the 60 are the
                ' hidden fields handled by the loop 28 to 59.
                .FldCnt_Dsp = 28
                ' ReDim .Fld(59) gives indexes 0 to 59, one entry per field.
                .FldCnt_All = 60


                '項目数だけ構造体初期化
                ReDim .Fld(.FldCnt_All - 1)

                '空白スタイル（結合されているが左端以外の列印字されないセル）
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                'データセル定義
                Dim i As Integer

                ' The bounds 0 to 27 and 28 to 59 must agree with FldCnt_Dsp, FldCnt_All and the
                ' numbering of fldId. Fld holds only 60 entries, so an index past 59 throws and
                ' ends in the Catch.
                For i = 0 To 27

                    ' The loop index doubles as the fldId value, so fldId members 0 to 27 must be
                    ' the displayed fields. Nm takes the member name, so index fldId.DelChk gives
                    ' "DelChk".
                    With m_SpdInfo.Fld(i)

                        'フィールド情報初期化
                        .Initialize()

                        '項目名
                        .Nm = CType(i, fldId).ToString

                        '表示する
                        .IsDisp = True
                        'スタート時のポインタをスキップする
                        .IsSkip = False

                        '新規行にコピーする
                        .CanEditAsNewRow = False

                        ' Each Retu and Dan pair in this Select belongs to a single field.
                        ' DelChk and LOSS_FL have RowSpan 2, so row 1 of columns 0 and 1 holds
                        ' no field. SOUKO_RM spans columns 5 and 6 on row 0 while SUR and TANI_NM
                        ' take those columns on row 1. HIN_NM1 spans columns 3 and 4 on row 1
                        ' while KIKAKU takes column 4 on row 0.
                        Select Case i
                            ' DelChk fills column 0 across both rows. IsSkip True makes the start
                            ' pointer pass over it, and a new row starts unchecked.
                            Case fldId.DelChk
                                .Retu = 0
                                .Dan = 0
                                .RowSpan = 2
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False

                            ' LOSS_FL fills column 1 across both rows like DelChk, but unlike
                            ' DelChk it can be edited on a new row.
                            Case fldId.LOSS_FL
                                .Retu = 1
                                .Dan = 0
                                .RowSpan = 2
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True
                            ' DENKU_RM sits above JYU_SUMI_FL in column 2, and both are editable
                            ' on a new row.
                            Case fldId.DENKU_RM
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            Case fldId.JYU_SUMI_FL
                                .Retu = 2
                                .Dan = 1
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True
                            ' HIN_CD is editable on a new row. HIN_NM1 below it keeps the False
                            ' set at the top of the loop.
                            Case fldId.HIN_CD
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            Case fldId.HIN_NM1
                                .Retu = 3
                                .Dan = 1
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            ' Dan 0 and Retu 4 are also the header cell that
                            ' DispSetting_By_DenpyoKinou overwrites with gstrKIKAKU_TITLE.
                            Case fldId.KIKAKU
                                .Retu = 4
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            ' DispSetting_By_DenpyoKinou hides this field and blanks its header
                            ' cell at row 0, column 5 when gunyUSE_SOUKO is not Ari.
                            Case fldId.SOUKO_RM
                                .Retu = 5
                                .Dan = 0
                                .ColSpan = 2
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            ' 0D is a Decimal zero. The numeric display fields use it, while the
                            ' text fields start as "" and the checkboxes as False.
                            Case fldId.SUR
                                .Retu = 5
                                .Dan = 1

                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            ' TANI_NM occupies column 6 on row 1, under the second half of
                            ' SOUKO_RM.
                            Case fldId.TANI_NM
                                .Retu = 6
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.HIN_SYU_RM
                                .Retu = 7
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            ' HENK_YMD uses the date style, but a new row starts with "" rather
                            ' than a date value.
                            Case fldId.HENK_YMD
                                .Retu = 7
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""

                            ' HAIT_KBN_NM takes only row 0 of column 8, so row 1 of that column
                            ' holds no field.
                            Case fldId.HAIT_KBN_NM
                                .Retu = 8
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            ' TUKISU sits above NISSU in column 9, and both use the integer style.
                            Case fldId.TUKISU
                                .Retu = 9
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D

                            Case fldId.NISSU
                                .Retu = 9
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D

                            ' HOSYO_NISSU takes row 1 of column 10, and row 0 of that column holds
                            ' no field.
                            Case fldId.HOSYO_NISSU
                                .Retu = 10
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D

                            ' Columns 11 to 14 form a block. Row 0 holds GENTANKA, GENKA,
                            ' KIHON_GENTANKA and KIHON_GENKA with the GEN_TANKA and GENKA styles.
                            ' Row 1 holds TANKA, KIN, KIHON_TANKA and KIHON_KIN with the TANKA and
                            ' KIN styles.
                            Case fldId.GENTANKA
                                .Retu = 11
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GEN_TANKA
                                .ValueAsNewRow = 0D

                            Case fldId.GENKA
                                .Retu = 12
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GENKA
                                .ValueAsNewRow = 0D

                            ' TANKA is matched after GENKA yet sits back in column 11. The Select
                            ' matches on the value, so the order of the Cases need not follow the
                            ' columns, and the column count keeps its maximum.
                            Case fldId.TANKA
                                .Retu = 11
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            Case fldId.KIN
                                .Retu = 12
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.KIHON_GENTANKA
                                .Retu = 13
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GEN_TANKA
                                .ValueAsNewRow = 0D

                            Case fldId.KIHON_GENKA
                                .Retu = 14
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_GENKA
                                .ValueAsNewRow = 0D

                            Case fldId.KIHON_TANKA
                                .Retu = 13
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            Case fldId.KIHON_KIN
                                .Retu = 14
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            ' SIRSK_RM sits above BIKOU in column 15. Only BIKOU is editable on a
                            ' new row.
                            Case fldId.SIRSK_RM
                                .Retu = 15
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            Case fldId.BIKOU
                                .Retu = 15
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                                .CanEditAsNewRow = True
                            ' CHECK_MK is at the highest Retu among the displayed fields. If its
                            ' ColSpan is 1, ColCnt_Dsp ends at 17 after this loop.
                            Case fldId.CHECK_MK
                                .Retu = 16
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .CanEditAsNewRow = True

                            ' KAZEI_RM fills row 1 under CHECK_MK, completing both rows of column
                            ' 16.
                            Case fldId.KAZEI_RM
                                .Retu = 16
                                .Dan = 1
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            ' An index with no matching Case means fldId and this Select no longer
                            ' agree. The function exits with the result still -255 and this
                            ' message in PO_ErrMsg, leaving the rest of Fld unset.
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                          & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select
                        ' The column counts grow to the rightmost column any field reaches,
                        ' ColSpan included; HIN_NM1 at Retu 3 with ColSpan 2 reaches 5. Both
                        ' counts move together here, so after this loop ColCnt_All equals
                        ' ColCnt_Dsp, and only the hidden fields below push ColCnt_All further.
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With
                Next i

                ' tmpRetu starts at the first column past the visible layout, so hidden fields
                ' never share a column with displayed ones.
                Dim tmpRetu As Integer = m_SpdInfo.ColCnt_Dsp
                Dim tmpDan As Integer = -1

                ' Fields 28 to 59 are hidden and packed two per column to the right of the
                ' displayed columns. tmpDan starts at -1, so the first hidden field lands on row 0
                ' of column ColCnt_Dsp, and every second field moves one column right. If
                ' ColCnt_Dsp were 17, fields 28 and 29 would sit in column 17, field 59 in column
                ' 32, and ColCnt_All would end at 33.
                For i = 28 To 59
                    ' tmpDan runs 0, 1, 0, 1 and so on. Each time it would reach 2, it resets to 0
                    ' and tmpRetu moves right. Field 30 is the first to move, to column ColCnt_Dsp
                    ' + 1.
                    tmpDan = tmpDan + 1
                    If tmpDan > 1 Then
                        tmpDan = 0
                        tmpRetu = tmpRetu + 1
                    End If

                    ' Hidden entries are initialized the same way as displayed ones. Their Retu
                    ' and Dan come only from the two counters, never from the Select below.
                    With m_SpdInfo.Fld(i)

                        'フィールド情報初期化
                        .Initialize()

                        '項目名
                        .Nm = CType(i, fldId).ToString

                        .Retu = tmpRetu
                        .Dan = tmpDan

                        '表示しない
                        .IsDisp = False
                        'スタート時のポインタをスキップする
                        .IsSkip = True

                        '新規行にコピーする
                        .CanEditAsNewRow = False

                        ' This Select sets only the style and the new-row value. Position is
                        ' already fixed by index, so a hidden member's column depends only on its
                        ' fldId value. Its 32 named cases match the 32 indexes from 28 to 59 in
                        ' count.
                        Select Case i
                            ' MMEI_SEQ starts a new row with an Integer 0 rather than the Decimal
                            ' 0D used by the money fields.
                            Case fldId.MMEI_SEQ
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
                            ' ZEIOFF, ZEI, KIHON_ZEIOFF and KIHON_ZEI all reuse the eleven-digit
                            ' KIN money style with 0 decimals.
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
                            Case fldId.SIRSK_CD
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""
                            ' SET_OYAKO_FL holds an enum member under the integer style. A new row
                            ' gets genmSetOyakoFl.Nasi.
                            Case fldId.SET_OYAKO_FL
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = genmSetOyakoFl.Nasi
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
                            ' The unit-price fields from here to Hin_MESSON_GEN_TNK_NUKI share the
                            ' TANKA style, so their decimals follow gKetaTANKA_SYOSU_DISP.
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
                            ' A new row's Hin_ZAIKO_YOUHI starts as genmZaikoYouhi.NotNeed, and
                            ' Hin_GENKA_HOU below as genmGenkaHou.StandardCost.
                            Case fldId.Hin_ZAIKO_YOUHI
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = genmZaikoYouhi.NotNeed
                            Case fldId.Hin_TANPIN_FL
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case fldId.Hin_GENKA_HOU
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = genmGenkaHou.StandardCost
                            ' The three GenTnk fields close the hidden list. With 32 hidden fields
                            ' packed two per column, they take 16 columns past ColCnt_Dsp.
                            Case fldId.GenTnk_Standard
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case fldId.GenTnk_LastSir
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case fldId.GenTnk_SoukoAvg
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                          & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select
                        ' Hidden fields extend only ColCnt_All, so ColCnt_Dsp stays the width of
                        ' the visible layout.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With
                Next i
            End With

            ' Reached only when both loops have run to the end, with every index matching a named
            ' case.
            SetSpdInfo = 0
        Catch ex As System.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '=========================================================================================
    ' 処 理 名：フォーカス以外でのショートカット設定（ALL）
    ' 関 数 名：SetShortcutsAll
    ' 戻 り 値：int   0 = 正常終了    -255 = エラー終了
    '           
    ' 処理説明：ショートカットの設定(フォーカス関係なく処理したいショートカット)
    '=========================================================================================
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "SetShortcutsAll"    '本メソッド名
        ' As in the other methods, the result becomes 0 only if the Try finishes.
        SetShortcutsAll = -255                  '関数値（既定値＝エラー終了）
        ' The list stays empty, so GcShortcut1 is given an empty array and no form-wide shortcut
        ' is set here.
        Dim shortcuts As New List(Of String)    'フォーカス以外でのショートカット（ALL）一覧

        Try
            ' The list is then cleared, turned into an array and passed with the form and
            ' GcShortcut1 to CtlDef.SetShortcuts, with False as the last argument.
            PO_ErrMsg = ""

            'ショートカットをクリア
            shortcuts.Clear()

            'ショートカットをGcショートカットにセット
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, shortcuts.ToArray, False)


            ' Any exception raised by CtlDef.SetShortcuts skips this line, so the result stays
            ' -255 and the Catch fills PO_ErrMsg.
            SetShortcutsAll = 0
        Catch ex As System.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    '=========================================================================================
    ' 処 理 名：伝票機能によってスプレッドの表示名称を変更します。
    ' 関 数 名：DispSetting_By_DenpyoKinou
    ' 戻 り 値：integer           0 = 正常終了　-255 = エラー発生
    '           PO_ErrMsg       エラー発生時にエラーメッセージが返却されます。
    ' 処理説明：
    '           セット済みのスプレッドデータに依存した処理なので、
    '           必ず SpdDataSet2 実行後に処理して下さい
    '=========================================================================================
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "DispSetting_By_DenpyoKinou"    '本メソッド名
        DispSetting_By_DenpyoKinou = -255                  '関数値（既定値＝エラー終了）
        ' Fld is indexed directly by fldId values. This works because SetSpdInfo stored each field
        ' at the index equal to its value, so SetSpdInfo must have run first. If Fld has not been
        ' sized, the access throws and the result stays -255.
        Try
            PO_ErrMsg = ""

            '企画項目名称を設定
            '項目名称を設定します。
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' Header cells are addressed by row Dan and column Retu, the position the field
                ' takes in the two-row layout. The KIKAKU column shows the caption held in
                ' gstrKIKAKU_TITLE.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            '倉庫機能を使用しない場合

            If gunyUSE_SOUKO <> genmKyokaKbn.Ari Then
                ' When the condition holds, SOUKO_RM is marked not valid, hidden and skipped. Its
                ' column stays in the layout, and SUR and TANI_NM remain beneath it on row 1.
                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    .IsYuko = False
                    .IsDisp = False
                    .IsSkip = True

                    ' The header cell is found through the same Dan 0 and Retu 5 that SetSpdInfo
                    ' gave SOUKO_RM, so the caption is cleared from the spot where it sat.
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
                ' SOUKO_CD was already set hidden and skipped by SetSpdInfo, so only IsYuko needs
                ' clearing here.
                m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko = False
            End If

            ' Reached whether or not the warehouse branch ran. Only an exception leaves the result
            ' at -255.
            DispSetting_By_DenpyoKinou = 0
        Catch ex As System.Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

End Class 'FRM_D01_001

' Writes a readable form of one operational setting value into the display column of one row of a
' FarPoint Spread sheet. The setting key decides how the raw value is turned into text. Date keys
' go through Com06_DayFmt. Coded keys are turned into a name by GetValListNm, using one of the
' form's m_list fields. Free-text and numeric keys are copied unchanged. Any exception raised
' while doing this is caught and shown as a warning message box instead of being rethrown.
Imports FarPoint.Win.Spread

Partial Public Class FRM_C15_001
    Inherits FRM_COM01_001

    '--------------------------------------------------------------------------------
    '　機能：運用データ表示処理
    '　引数：(I)PI_Sheet      :対象のシート
    '　　　：(I)PI_UnyoKey    :キー
    '　　　：(I)PI_UnyoVal    :値
    '　　　：(I)PI_Row        :行番号
    '　戻値：なし
    '　備考：
    '--------------------------------------------------------------------------------
    Private Sub SetUnyoValHyoji(
                 ByRef PI_Sheet As FarPoint.Win.Spread.SheetView,
                 ByVal PI_UnyoKey As String,
                 ByVal PI_UnyoVal As String,
                 ByVal PI_Row As Integer)

        ' strErrInfo also acts as the error flag: it stays empty unless the Catch block fills it,
        ' and the Finally block shows a message only when it is non-empty.
        Dim strErrInfo As String = ""

        Try

            ' Every branch below writes only the Text of the cell at PI_Row in column
            ' enmCol.UnyoValHyoji, so no other cell of the sheet is changed by this method.
            With PI_Sheet

                ' Keys are matched by string equality. There is no Case Else, so an unlisted key
                ' leaves the cell's existing text unchanged rather than clearing it.
                Select Case PI_UnyoKey

                    ' Start-date keys are shown through the shared day formatter rather than as
                    ' the raw stored string.
                    Case "KAISI_YMD", "ZAIKO_KAISI_YMD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = Com06_DayFmt(PI_UnyoVal)
                    ' KESSAN_MD is copied as stored and does not pass through Com06_DayFmt like
                    ' the other date-like keys.
                    Case "KESSAN_MD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal
                    Case "INP_MIN_YMD", "INP_MAX_YMD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = Com06_DayFmt(PI_UnyoVal)
                    Case "INP_MIN_YMD_JYUHTU", "INP_MAX_YMD_JYUHTU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = Com06_DayFmt(PI_UnyoVal)
                    Case "ZEI_SANSYUTU"
                        ' Coded values are turned into display names by GetValListNm against a
                        ' form-level list. That list must already be filled when this runs,
                        ' because the lookup reads it at call time.
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listZeiSansyutu, PI_UnyoVal)
                    Case "TAX_LAST_LINE_NO"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal
                    Case "KAZEI_URI_CD"
                        ' Taxable and non-taxable sales and purchase codes each use their own
                        ' list, so the same code can show a different name depending on which key
                        ' it belongs to.
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listKazeiUriCd, PI_UnyoVal)
                    Case "KAZEI_SIR_CD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listKazeiSirCd, PI_UnyoVal)
                    Case "HIKAZEI_URI_CD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listHikazeiUriCd, PI_UnyoVal)
                    Case "HIKAZEI_SIR_CD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listHikazeiSirCd, PI_UnyoVal)
                    Case "INP_TAN_KBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listInpTanKbn, PI_UnyoVal)
                    Case "TOKHIN_TANKA_KBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listTokhinTankaKbn, PI_UnyoVal)
                    Case "SIRHIN_TANKA_KBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSirhinTankaKbn, PI_UnyoVal)
                    Case "TANA_HOU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listTanaHou, PI_UnyoVal)
                    Case "GENKA_HOU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listGenkaHou, PI_UnyoVal)
                    Case "ZAIKO_KJN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listZaikoKjn, PI_UnyoVal)
                    Case "KNSK_INIT_JIGYOU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listKnskInitJigyou, PI_UnyoVal)
                    Case "KNSK_INIT_URI_HIN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listKnskInitUriHin, PI_UnyoVal)
                    Case "KNSK_INIT_SIR_HIN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listKnskInitSirHin, PI_UnyoVal)
                    Case "DENPYO_KENSAKU_INIT_ON"
                        ' Many on/off style keys share m_listSuruSinai, here and through
                        ' SIR_HISSU_HTUNO and beyond, plus FB_NYUKIN_TESURYO_AUTO further down.
                        ' Editing that one list changes how every one of these settings is shown.
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "SIME_DOUJI_KAKUTEI"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "USE_RELAY_SOUKO_HENKO"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "USE_NYUKN_KESI"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "USE_SHA_KESI"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "SEIQKYOKA_KBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "SIHAKYOKA_KBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "KNSK_SIYO_HAJIMARU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "KENSYU_DIRECT_URI"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "USE_GENKA_TO_TANKA"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "SIR_HISSU_HTUNO"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "USE_ZEIDENPYU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "URI_AUTO_SYUKKAKBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "SIR_AUTO_SYUKKAKBN"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "JYU_USE_MITGENKA"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "KENSYU_SEIBI_SUMI_SUR"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "KENSYU_INIT_KENSYU_YMD_BLANK"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "HYOJI_SETTEI_TANTO"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    Case "SYUKKA_URI_YMD"
                        ' SYUKKA_URI_YMD is looked up as a code in m_listSyukkaUriYmd, not
                        ' formatted as a date, despite the YMD in its key.
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSyukkaUriYmd, PI_UnyoVal)
                    Case "CHECK_GENKAWARE"
                        ' The three check keys share m_listCheck3Type, so they always show names
                        ' from the same set of choices.
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listCheck3Type, PI_UnyoVal)
                    Case "CHECK_ZAIKO"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listCheck3Type, PI_UnyoVal)
                    Case "CHECK_YOSINGAKU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listCheck3Type, PI_UnyoVal)
                    Case "TANKA_SYOSU_DISP"
                        ' The decimal-place display keys for unit price and the two quantity types
                        ' share m_listSyosuKeta.
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSyosuKeta, PI_UnyoVal)
                    Case "SUR_SYOSU_DISP"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSyosuKeta, PI_UnyoVal)
                    Case "JUR_SYOSU_DISP"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSyosuKeta, PI_UnyoVal)
                    ' Classification, title, directory and category-name keys are free text and
                    ' are shown exactly as stored.
                    Case "TOKSK_KBN1" _
                       , "TOKSK_KBN2" _
                       , "TOKSK_KBN3" _
                       , "TOKSK_KBN4" _
                       , "TOKSK_KBN5" _
                       , "SIRSK_KBN1" _
                       , "SIRSK_KBN2" _
                       , "SIRSK_KBN3" _
                       , "SIRSK_KBN4" _
                       , "SIRSK_KBN5" _
                       , "HIN_KBN1" _
                       , "HIN_KBN2" _
                       , "HIN_KBN3" _
                       , "HIN_KBN4" _
                       , "HIN_KBN5" _
                       , "KIKAKU_TITLE" _
                       , "HIN_GAZO_DIR" _
                       , "HIN_BNR1" _
                       , "HIN_BNR2" _
                       , "HIN_BNR3"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal
                    ' These four keys are also dates. They are formatted the same way as the date
                    ' cases above and only sit in a separate Case.
                    Case "SEIQ_SIM_YMD" _
                       , "SHA_SIM_YMD" _
                       , "DLT_LOG_YMD" _
                       , "DLT_SETL_YMD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = Com06_DayFmt(PI_UnyoVal)
                    ' HIWARI_TNK_HSU_HOU, HOSYO_TOUROKUSAKI and HOSYO_SEQ_KBN_INI each use their
                    ' own dedicated list for the name lookup.
                    Case "HIWARI_TNK_HSU_HOU"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listHiwariTnkHasuHou, PI_UnyoVal)
                    Case "HOSYO_TOUROKUSAKI"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listHosyoTourokusaki, PI_UnyoVal)
                    Case "HOSYO_SEQ_KBN_INI"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listHosyoSeqKbnIni, PI_UnyoVal)
                    ' SEIBI_HIN_CD is shown as the raw code, with no name lookup.
                    Case "SEIBI_HIN_CD"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal
                    ' The three SYANAI_SEIBI title keys are free text and are copied verbatim.
                    Case "SYANAI_SEIBI1_TITLE" _
                       , "SYANAI_SEIBI2_TITLE" _
                       , "SYANAI_SEIBI3_TITLE"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal
                    ' The search-top keys are copied verbatim. No formatting or list lookup is
                    ' applied.
                    Case "MST_SEARCH_TOP" _
                        , "DEN_SEARCH_TOP"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal

                    ' The FB_NYUKIN format and search keys use their own lists. The automatic fee
                    ' switch below reuses m_listSuruSinai.
                    Case "FB_NYUKIN_FORMAT"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listFbNyukinFormat, PI_UnyoVal)
                    Case "FB_NYUKIN_SEARCH_SEQSK"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listFbNyukinSearch, PI_UnyoVal)
                    Case "FB_NYUKIN_TESURYO_AUTO"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = GetValListNm(m_listSuruSinai, PI_UnyoVal)
                    ' The fee minimum and maximum are copied as text, so no number formatting or
                    ' grouping is added for display.
                    Case "FB_NYUKIN_TESURYO_MIN" _
                      , "FB_NYUKIN_TESURYO_MAX"
                        .Cells(PI_Row, enmCol.UnyoValHyoji).Text = PI_UnyoVal
                End Select

            End With

        Catch ex As Exception
            ' A StackTrace built inside this method has this method as frame 0. The message
            ' therefore names the declaring form type and SetUnyoValHyoji.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message is laid out as the exception text, a blank line, the type name, then the
            ' method name on its own line.
            strErrInfo = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            ' The warning is shown from Finally after the Catch has run, so the user sees it once
            ' and the method then returns normally to its caller.
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try


    End Sub


End Class

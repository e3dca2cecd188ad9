' Builds the ordered column list for the pivot-style export of sales data. One method fills the
' shared list gusrFK12_ColPivt with gtypExpCol entries; each pairs a Japanese header, a SQL select
' fragment, a result column name and an Excel cell type, and amount and price entries also carry a
' number format and, for some, a decimal digit count. The fragments reference table aliases such
' as H, B, TK, JH, D53 and KESI, which the query that consumes the list must define, so renaming
' an alias there means editing every fragment here. Some entries are added only when global
' settings enable warehouses or supply non-empty category labels, so the list length and the
' position of later columns vary between installations. The method creates the list, so it has to
' run before anything reads it.
Imports VBReport.Document.Expression

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Replaces gusrFK12_ColPivt with a new list on every call, so a second call yields one set of
    ''' entries rather than a doubled one. The order of the Add calls below is the order of the
    ''' list. Each block creates a fresh gtypExpCol, fills its fields and appends it.
    ''' </summary>
    Private Sub SubSetExportCol_Pivt()

        '出力項目
        gusrFK12_ColPivt = New List(Of gtypExpCol)

        Dim typCol As New gtypExpCol

        ' Each SqlColNm ends with a space, which keeps a fragment separated from any text appended
        ' right after it. Every computed expression carries an AS alias, since without one the
        ' result column would have no name.
        typCol = New gtypExpCol
        typCol.JpnColNm = "売上データNo"
        typCol.SqlColNm = "H.DATA_NO "
        typCol.SaveColNm = "DATA_NO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "伝票No"
        typCol.SqlColNm = "H.DEN_NO "
        typCol.SaveColNm = "DEN_NO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "得意先コード・得意先略名"
        ' In SQL Server '+' concatenates strings, and a NULL on either side makes the whole value
        ' NULL. Code and short name are joined by one space, so code 00123 with name ABC gives
        ' "00123 ABC".
        typCol.SqlColNm = "(H.TOKSK_CD + ' ' + TK.TOKSK_RM) AS TOKSK_CD_RM "
        typCol.SaveColNm = "TOKSK_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "現場コード・現場略名"
        ' IsNull turns a missing GE name into '', so a site with no matching row still shows its
        ' code followed by a single space rather than NULL.
        typCol.SqlColNm = "(H.GENBA_CD + ' ' + IsNull(GE.GENBA_RM, '')) AS GENBA_CD_RM "
        typCol.SaveColNm = "GENBA_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "決算年月日"
        typCol.SqlColNm = "H.SETL_YMD "
        typCol.SaveColNm = "SETL_YMD"
        ' The settlement date and the billing close date use xl99ToDD, while the other full-date
        ' columns use xlYmd. For each column the cell type is the only thing that differs between
        ' these date entries.
        typCol.XlsDataType = enmExpExcelFormat.xl99ToDD
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "月次締切日"
        typCol.SqlColNm = "H.MON_SIMYMD "
        typCol.SaveColNm = "MON_SIMYMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "売上年月"
        ' CONVERT to CHAR(6) keeps only the first six characters of DEN_YMD. If DEN_YMD holds an
        ' eight-character yyyymmdd string, this leaves the yyyymm part, and the entry is typed
        ' xlYm to match.
        typCol.SqlColNm = "CONVERT(CHAR(6), H.DEN_YMD) AS DEN_YM "
        typCol.SaveColNm = "DEN_YM"
        typCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "売上日"
        typCol.SqlColNm = "H.DEN_YMD "
        typCol.SaveColNm = "DEN_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "請求年月"
        ' Uses the same six-character slice as the sales month, taken from SIME_YMD, so the
        ' billing month and the billing close day come from one stored value.
        typCol.SqlColNm = "CONVERT(CHAR(6), H.SIME_YMD) AS SIME_YM "
        typCol.SaveColNm = "SIME_YM"
        typCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "請求締日"
        typCol.SqlColNm = "H.SIME_YMD "
        typCol.SaveColNm = "SIME_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xl99ToDD
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "開始年月"
        ' With no JH row, IsNull yields ''. Converting '' to CHAR(6) pads it to six spaces, so the
        ' start month is blank rather than NULL.
        typCol.SqlColNm = "CONVERT(CHAR(6), IsNull(JH.START_YMD, '')) AS START_YM "
        typCol.SaveColNm = "START_YM"
        typCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "開始日"
        ' Uses the same IsNull default as the start month, so rows without a JH match get an empty
        ' start date.
        typCol.SqlColNm = "IsNull(JH.START_YMD, '') AS START_YMD "
        typCol.SaveColNm = "START_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol.JpnColNm = "配達年月"
        ' The delivery month is the six-character slice of HAIT_YMD, following the same pattern as
        ' the sales, billing and start months.
        typCol.SqlColNm = "CONVERT(CHAR(6), H.HAIT_YMD) AS HAIT_YM "
        typCol.SaveColNm = "HAIT_YM"
        typCol.XlsDataType = enmExpExcelFormat.xlYm
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "配達日"
        typCol.SqlColNm = "H.HAIT_YMD "
        typCol.SaveColNm = "HAIT_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "配達時刻"
        typCol.SqlColNm = "H.HAIT_TIME "
        typCol.SaveColNm = "HAIT_TIME"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "受注No"
        typCol.SqlColNm = "H.JYU_NO "
        typCol.SaveColNm = "JYU_NO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "受注行No"
        ' Worked example: if H.JYU_NO is non-empty and JB.LINE_NO is 7, '000' + '7' gives '0007'
        ' and RIGHT(...,3) gives '007'. If LINE_NO is NULL, IsNull makes it '' and the result is
        ' '000'. If JYU_NO is '', the column is '' whatever JB holds.
        typCol.SqlColNm = " (CASE WHEN H.JYU_NO <> '' THEN RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_LINE_NO "
        typCol.SaveColNm = "JYU_LINE_NO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "受注日"
        typCol.SqlColNm = "IsNull(JH.DEN_YMD, '') AS JYU_YMD "
        typCol.SaveColNm = "JYU_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "検収No"
        ' Right-justifies the number in nine characters: 1234 becomes five spaces followed by
        ' 1234, and a missing D53 row gives nine spaces. Equal width makes the text sort in
        ' numeric order for values up to nine digits.
        typCol.SqlColNm = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D53.KENSYU_NO), ''), 9)  AS KENSYU_NO "
        typCol.SaveColNm = "KENSYU_NO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)


        typCol = New gtypExpCol
        typCol.JpnColNm = "整備売上No"
        ' Applies the same nine-character right-justified padding as the inspection number, here
        ' to D57.SEIBIURI_NO.
        typCol.SqlColNm = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D57.SEIBIURI_NO), ''), 9)  AS SEIBIURI_NO "
        typCol.SaveColNm = "SEIBIURI_NO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "返却日"
        typCol.SqlColNm = "H.HENK_YMD "
        typCol.SaveColNm = "HENK_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "検収日"
        ' ISNULL defaults a missing D53 date to '', and the lease end date below does the same for
        ' D54, matching the other optional dates.
        typCol.SqlColNm = "ISNULL(D53.KENSYU_YMD, '') AS KENSYU_YMD "
        typCol.SaveColNm = "KENSYU_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "(明細)リース止日"
        typCol.SqlColNm = "ISNULL(D54.LEASE_END_YMD, '') AS LEASE_END_YMD "
        typCol.SaveColNm = "LEASE_END_YMD"
        typCol.XlsDataType = enmExpExcelFormat.xlYmd
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "先方注文No"
        typCol.SqlColNm = "H.TOKSK_TNO "
        typCol.SaveColNm = "TOKSK_TNO"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "営業担当コード・担当略名"
        ' The salesperson, department and office columns have the same code-plus-short-name shape
        ' as the site column, with only the joined name wrapped in IsNull.
        typCol.SqlColNm = "(H.TAN_CD + ' ' + IsNull(TN.TAN_RM, '')) AS TAN_CD_RM "
        typCol.SaveColNm = "TAN_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "部課コード・部課略名"
        typCol.SqlColNm = "(H.BUKA_CD + ' ' + IsNull(BK.BUKA_RM, '')) AS BUKA_CD_RM "
        typCol.SaveColNm = "BUKA_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "事業所コード・事業所略名"
        typCol.SqlColNm = "(H.JIGYOU_CD + ' ' + IsNull(JG.JIGYOU_RM, '')) AS JIGYOU_CD_RM "
        typCol.SaveColNm = "JIGYOU_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "現場コード・略名"
        typCol.SqlColNm = "(H.GENBA_CD + ' ' + IsNull(GE.GENBA_RM, '')) AS GENBA_CD_RM "
        typCol.SaveColNm = "GENBA_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "計上"
        ' Only KEIJO_FL = 1 shows 計上. A value of 0, any other value and NULL all fall to ELSE and
        ' show 未計上.
        typCol.SqlColNm = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS KEIJO_NM "
        typCol.SaveColNm = "KEIJO_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "件名"
        typCol.SqlColNm = "H.KENMEI "
        typCol.SaveColNm = "KENMEI"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "摘要コード・摘要名"
        typCol.SqlColNm = "(H.TEKI_CD + ' ' + H.TEKI_NM) AS TEKI_CD_NM "
        typCol.SaveColNm = "TEKI_CD_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "税処理区分"
        ' CInt turns the enum members into integer literals while the string is built, so the SQL
        ' compares TAX_PROC_FL against plain numbers. A value that matches none of the three, or
        ' NULL, gives 税計算無. If two members shared a value, CASE would return the label of the
        ' first matching WHEN.
        typCol.SqlColNm = "(CASE H.TAX_PROC_FL " &
                            "WHEN " & CInt(Keta_TaxProcFl.Seikyu) & " THEN '請求時外税' " &
                            "WHEN " & CInt(Keta_TaxProcFl.Denpyo) & " THEN '伝票毎外税' " &
                            "WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN '伝票毎内税' " &
                            "ELSE '税計算無' END) AS TAX_PROC_NM "
        typCol.SaveColNm = "TAX_PROC_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "締切形式"
        ' Only the value equal to genmSimeType.Tudo shows 都度. Every other value, including NULL,
        ' is reported as 月締.
        typCol.SqlColNm = "(CASE H.SIME_TYPE WHEN " & CInt(genmSimeType.Tudo) & " THEN '都度' " &
                            " ELSE '月締' END) AS SIME_TYPE_NM "
        typCol.SaveColNm = "SIME_TYPE_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "伝区・伝区略称"
        ' From here the slip type, warehouse and product codes come from the detail alias B, while
        ' the earlier columns read the header alias H.
        typCol.SqlColNm = "(B.DENKU_CD + ' ' + DN.DENKU_RM) AS DENKU_CD_NM "
        typCol.SaveColNm = "DENKU_CD_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        ' The warehouse column is added only when gunyUSE_SOUKO equals genmKyokaKbn.Ari. When it
        ' is present, every later entry sits one index further along, so code that addresses
        ' entries by index must allow for the shift.
        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then

            typCol = New gtypExpCol
            typCol.JpnColNm = "倉庫コード・倉庫略名"
            typCol.SqlColNm = "(B.SOUKO_CD + ' ' + IsNull(SO.SOUKO_RM, '')) AS SOUKO_CD_RM "
            typCol.SaveColNm = "SOUKO_CD_RM"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)

        End If

        typCol = New gtypExpCol
        typCol.JpnColNm = "商品コード・商品略名"
        typCol.SqlColNm = "(B.HIN_CD + ' '  + HN.HIN_RM) AS HIN_CD_RM "
        typCol.SaveColNm = "HIN_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        ' The header comes from the global gstrKIKAKU_TITLE, so this column's caption follows the
        ' configured label instead of a fixed string.
        typCol.JpnColNm = gstrKIKAKU_TITLE
        typCol.SqlColNm = "B.KIKAKU "
        typCol.SaveColNm = "KIKAKU"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)


        typCol = New gtypExpCol
        typCol.JpnColNm = "配達区分"
        ' IsNull gives '' when no HaitKB row matches, so the column is never NULL for that reason.
        typCol.SqlColNm = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM "
        typCol.SaveColNm = "HAIT_KBN_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)


        typCol = New gtypExpCol
        ' The count columns use xlGeneral and set no FormatStr. Only the quantity, money and price
        ' columns further down set FormatStr.
        typCol.JpnColNm = "月数"
        typCol.SqlColNm = "B.TUKISU "
        typCol.SaveColNm = "TUKISU"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "日数"
        typCol.SqlColNm = "B.NISSU "
        typCol.SaveColNm = "NISSU"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "稼働日数"
        typCol.SqlColNm = "B.KADOU_NISSU "
        typCol.SaveColNm = "KADOU_NISSU"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "保証日数"
        typCol.SqlColNm = "B.HOSYO_NISSU "
        typCol.SaveColNm = "HOSYO_NISSU"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "遊休日数"
        typCol.SqlColNm = "B.IDLE_NISSU "
        typCol.SaveColNm = "IDLE_NISSU"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        ' The header is built from the configured label, so a label L produces "Lｺｰﾄﾞ・L名". Each of
        ' the three category levels joins its HN code to its own row among HNB1 to HNB3.
        typCol.JpnColNm = gstrHIN_BNR1 & "ｺｰﾄﾞ・" & gstrHIN_BNR1 & "名"
        typCol.SqlColNm = "(HN.HIN_BNR_CD1 + ' ' + IsNull(HNB1.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM1 "
        typCol.SaveColNm = "HIN_BNR_CD_NM1"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = gstrHIN_BNR2 & "ｺｰﾄﾞ・" & gstrHIN_BNR2 & "名"
        typCol.SqlColNm = "(HN.HIN_BNR_CD2 + ' ' + IsNull(HNB2.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM2 "
        typCol.SaveColNm = "HIN_BNR_CD_NM2"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = gstrHIN_BNR3 & "ｺｰﾄﾞ・" & gstrHIN_BNR3 & "名"
        typCol.SqlColNm = "(HN.HIN_BNR_CD3 + ' ' + IsNull(HNB3.HIN_BNR_NM, '')) AS HIN_BNR_CD_NM3 "
        typCol.SaveColNm = "HIN_BNR_CD_NM3"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "商品種別ｺｰﾄﾞ・商品種別略名"
        typCol.SqlColNm = "(B.HIN_SYU_CD + ' ' + IsNull(HNS.HIN_SYU_RM, '')) AS HIN_SYU_CD_RM "
        typCol.SaveColNm = "HIN_SYU_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "課税区分ｺｰﾄﾞ・消費税等率"
        ' When KAZEI_CD is '', the CASE returns '' and the column is a single space. Otherwise
        ' ZEIRIT is converted to CHAR(3), so an integer rate of 8 becomes "8" padded to three
        ' characters, placed after the code and a space.
        typCol.SqlColNm = "(B.KAZEI_CD + ' ' + (CASE B.KAZEI_CD WHEN '' THEN '' ELSE CONVERT(CHAR(3), B.ZEIRIT) END)) AS KAZEI_CD_RIT "
        typCol.SaveColNm = "KAZEI_CD_RIT"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "数量"
        typCol.SqlColNm = "B.SUR "
        typCol.SaveColNm = "SUR"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        ' Quantity takes its display format and decimal digits from gstrFmtSurSyosuDisp and
        ' gKetaSUR_SYOSU_DISP, so its precision follows those globals. The unit-price columns do
        ' the same with the TANKA pair.
        typCol.FormatStr = gstrFmtSurSyosuDisp
        typCol.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "単位名"
        typCol.SqlColNm = "B.TANI_NM "
        typCol.SaveColNm = "TANI_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "単価"
        typCol.SqlColNm = "B.TANKA "
        typCol.SaveColNm = "TANKA"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = gstrFmtTankaSyosuDisp
        typCol.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "金額"
        typCol.SqlColNm = " B.KIN "
        typCol.SaveColNm = "KIN"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        ' "#,##0" shows whole numbers with thousands separators, so 1234567 appears as 1,234,567
        ' and a fractional value is displayed rounded to an integer.
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "税抜金額"
        typCol.SqlColNm = " B.ZEIOFF "
        typCol.SaveColNm = "ZEIOFF"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "明細消費税"
        typCol.SqlColNm = " B.ZEI "
        typCol.SaveColNm = "ZEI"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "税込金額"
        ' The tax-included amount is computed in SQL as ZEIOFF + ZEI, so 1000 and 100 give 1100.
        ' If either value is NULL, the sum is NULL.
        typCol.SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI "
        typCol.SaveColNm = "ZEIKOMI"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "一括消費税"
        ' The lump-sum tax is exported as stored on B and is not part of the ZEIKOMI sum above.
        typCol.SqlColNm = "B.IKKATUZEI "
        typCol.SaveColNm = "IKKATUZEI"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "原単価"
        typCol.SqlColNm = "B.GENTANKA "
        typCol.SaveColNm = "GENTANKA"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        ' The original unit price reuses the unit-price format and digit count, so both price
        ' columns show the same precision.
        typCol.FormatStr = gstrFmtTankaSyosuDisp
        typCol.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "原価"
        typCol.SqlColNm = "B.GENKA "
        typCol.SaveColNm = "GEN_GENKA"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_単価"
        typCol.SqlColNm = "B.KIHON_TANKA "
        typCol.SaveColNm = "KIHON_TANKA"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = gstrFmtTankaSyosuDisp
        typCol.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_金額"
        typCol.SqlColNm = " B.KIHON_KIN "
        typCol.SaveColNm = "KIHON_KIN"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_税抜金額"
        typCol.SqlColNm = " B.KIHON_ZEIOFF "
        typCol.SaveColNm = "KIHON_ZEIOFF"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_明細消費税"
        typCol.SqlColNm = " B.KIHON_ZEI "
        typCol.SaveColNm = "KIHON_ZEI"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_税込金額"
        ' Applies the same sum to the base-fee part: KIHON_ZEIOFF 500 and KIHON_ZEI 50 give 550.
        typCol.SqlColNm = " (B.KIHON_ZEIOFF + B.KIHON_ZEI) AS KIHON_ZEIKOMI "
        typCol.SaveColNm = "KIHON_ZEIKOMI"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_原単価"
        typCol.SqlColNm = "B.KIHON_GENTANKA "
        typCol.SaveColNm = "KIHON_GENTANKA"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = gstrFmtTankaSyosuDisp
        typCol.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "基本料_原価"
        typCol.SqlColNm = "B.KIHON_GENKA "
        typCol.SaveColNm = "KIHON_GENKA"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "粗利金額"
        ' Gross profit adds the margin on the main amount to the margin on the base fee. ZEIOFF
        ' 1000, GENKA 600, KIHON_ZEIOFF 500 and KIHON_GENKA 200 give 400 + 300 = 700. Only
        ' tax-excluded amounts enter the sum, and a NULL in any term makes it NULL.
        typCol.SqlColNm = "(B.ZEIOFF - B.GENKA)+(B.KIHON_ZEIOFF - B.KIHON_GENKA) AS ARARI "
        typCol.SaveColNm = "ARARI"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "未消込額"
        ' This value comes from the KESI alias, so the consuming query needs a source by that name
        ' that provides MIKESI_KIN alongside the B rows.
        typCol.SqlColNm = "KESI.MIKESI_KIN "
        typCol.SaveColNm = "MIKESI_KIN"
        typCol.XlsDataType = enmExpExcelFormat.xlGeneral
        typCol.FormatStr = "#,##0"
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "備考"
        typCol.SqlColNm = "B.BIKOU "
        typCol.SaveColNm = "BIKOU"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "仕入先コード・仕入先略名"
        typCol.SqlColNm = "(B.SIRSK_CD + ' ' + IsNull(SK.SIRSK_RM, '')) AS SIRSK_CD_RM "
        typCol.SaveColNm = "SIRSK_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "マーク"
        typCol.SqlColNm = "B.CHECK_MK "
        typCol.SaveColNm = "CHECK_MK"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "請求期間"
        ' Joins the two period bounds with '～'. A NULL bound makes the whole text NULL.
        typCol.SqlColNm = "(B.KIKAN_FROM + '～' + B.KIKAN_TO) AS SEIQ_KIKAN "
        typCol.SaveColNm = "SEIQ_KIKAN"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "入力担当者コード"
        typCol.SqlColNm = "B.INPMAN "
        typCol.SaveColNm = "INPMAN"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "得意先分類コード・得意先分類略名"
        typCol.SqlColNm = "(TK.TOKSK_BNR_CD + ' '  + IsNull(TKB.TOKSK_BNR_NM, '')) AS TOKSK_BNR_CD_NM "
        typCol.SaveColNm = "TOKSK_BNR_CD_RM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        '得意先区分
        If gstrTOKSK_KBN1 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "得意先区分." & gstrTOKSK_KBN1
            typCol.SqlColNm = "TK.TOKSK_KBN1 "
            typCol.SaveColNm = "TOKSK_KBN1"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrTOKSK_KBN2 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "得意先区分." & gstrTOKSK_KBN2
            typCol.SqlColNm = "TK.TOKSK_KBN2 "
            typCol.SaveColNm = "TOKSK_KBN2"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrTOKSK_KBN3 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "得意先区分." & gstrTOKSK_KBN3
            typCol.SqlColNm = "TK.TOKSK_KBN3 "
            typCol.SaveColNm = "TOKSK_KBN3"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrTOKSK_KBN4 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "得意先区分." & gstrTOKSK_KBN4
            typCol.SqlColNm = "TK.TOKSK_KBN4 "
            typCol.SaveColNm = "TOKSK_KBN4"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrTOKSK_KBN5 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "得意先区分." & gstrTOKSK_KBN5
            typCol.SqlColNm = "TK.TOKSK_KBN5 "
            typCol.SaveColNm = "TOKSK_KBN5"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If

        typCol = New gtypExpCol
        typCol.JpnColNm = "保証請求区分"
        ' Builds its CASE with CInt the same way as the tax column. SYUKO and NYUKO map to 出庫時 and
        ' 入庫時; any other value, including NULL, maps to 無効. The flag is read from TK, not H.
        typCol.SqlColNm = "(CASE TK.HOSYO_SEIQ_FL " &
                            "WHEN " & CInt(Keta_HosyoSeiqFl.SYUKO) & " THEN '出庫時' " &
                            "WHEN " & CInt(Keta_HosyoSeiqFl.NYUKO) & " THEN '入庫時' " &
                            "ELSE '無効' END) AS HOSYO_SEIQ_NM "
        typCol.SaveColNm = "HOSYO_SEIQ_NM"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        typCol = New gtypExpCol
        typCol.JpnColNm = "入金グループ"
        ' The payment group is exported as its raw stored value, with no lookup or CASE.
        typCol.SqlColNm = "TK.NYUKIN_GRP_KBN "
        typCol.SaveColNm = "NYUKIN_GRP_KBN"
        typCol.XlsDataType = enmExpExcelFormat.xlText
        gusrFK12_ColPivt.Add(typCol)

        '仕入先区分
        If gstrSIRSK_KBN1 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
            typCol.SqlColNm = "IsNull(SK.SIRSK_KBN1,'') AS SIRSK_KBN1 "
            typCol.SaveColNm = "SIRSK_KBN1"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrSIRSK_KBN2 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
            typCol.SqlColNm = "IsNull(SK.SIRSK_KBN2,'') AS SIRSK_KBN2 "
            typCol.SaveColNm = "SIRSK_KBN2"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrSIRSK_KBN3 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
            typCol.SqlColNm = "IsNull(SK.SIRSK_KBN3,'') AS SIRSK_KBN3 "
            typCol.SaveColNm = "SIRSK_KBN3"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrSIRSK_KBN4 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
            typCol.SqlColNm = "IsNull(SK.SIRSK_KBN4,'') AS SIRSK_KBN4 "
            typCol.SaveColNm = "SIRSK_KBN4"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrSIRSK_KBN5 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
            typCol.SqlColNm = "IsNull(SK.SIRSK_KBN5,'') AS SIRSK_KBN5 "
            typCol.SaveColNm = "SIRSK_KBN5"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If

        '商品区分
        If gstrHIN_KBN1 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "商品区分." & gstrHIN_KBN1
            typCol.SqlColNm = "HN.HIN_KBN1 "
            typCol.SaveColNm = "HIN_KBN1"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrHIN_KBN2 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "商品区分." & gstrHIN_KBN2
            typCol.SqlColNm = "HN.HIN_KBN2 "
            typCol.SaveColNm = "HIN_KBN2"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrHIN_KBN3 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "商品区分." & gstrHIN_KBN3
            typCol.SqlColNm = "HN.HIN_KBN3 "
            typCol.SaveColNm = "HIN_KBN3"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrHIN_KBN4 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "商品区分." & gstrHIN_KBN4
            typCol.SqlColNm = "HN.HIN_KBN4 "
            typCol.SaveColNm = "HIN_KBN4"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If
        If gstrHIN_KBN5 <> "" Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "商品区分." & gstrHIN_KBN5
            typCol.SqlColNm = "HN.HIN_KBN5 "
            typCol.SaveColNm = "HIN_KBN5"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If

        ' This is the second warehouse-dependent entry. It uses the same flag as the warehouse
        ' code-and-name column, so both appear or neither does.
        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
            typCol = New gtypExpCol
            typCol.JpnColNm = "倉庫区分名"
            ' SOUKO_KBN values 0, 1 and 2 map to 直送, 自社 and 預け. Any other value, or NULL when SO
            ' has no match, yields ''.
            typCol.SqlColNm = "CASE SO.SOUKO_KBN WHEN 0 THEN '直送' WHEN 1 THEN '自社' WHEN 2 THEN '預け' ELSE '' END AS SOUKO_KBN "
            typCol.SaveColNm = "SOUKO_KBN"
            typCol.XlsDataType = enmExpExcelFormat.xlText
            gusrFK12_ColPivt.Add(typCol)
        End If

    End Sub

End Class

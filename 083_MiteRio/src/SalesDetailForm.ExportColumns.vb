' Builds the default set of columns a sales-detail export can offer and stores it in the shared
' list gusrFK12_ColEdit, which other code on the form reads. Each entry pairs a Japanese header
' label, a SQL select-list fragment, a saved column name and an Excel format kind. Numeric entries
' also carry a display format and a decimal-place count. The fragments use table aliases such as
' H, B, TK, JH, HN, SK, SO and KESI, so any query they are placed into must define every one of
' those aliases. Some entries are added only when a setting is on or a configured label is
' non-empty, so the list's length and order depend on configuration at the moment the method runs.
Option Strict On

Partial Public Class SalesDetailForm
    Inherits FRM_COM01_001

    '20210119 ADD START
    '----------------------------------------------
    ' プロパティ／エクスポート内容編集変数
    '----------------------------------------------
    Private Sub SubSetExportCol_Edit()
        'デフォルトの出力項目
        gusrFK12_ColEdit = New List(Of gtypExpCol)
        ' Each call replaces the list instead of appending to it, so entries from an earlier call
        ' never survive. Entries are added in the order they will stand: header fields, then
        ' detail-line fields, then customer, supplier, product and warehouse attributes. There are
        ' 94 unconditional entries and eighteen guarded ones, so the list holds 94 to 112 columns.
        ' In every entry, SaveColNm equals the column name or AS alias its SQL fragment produces;
        ' keep the two in step when adding or renaming a column.
        Dim col As gtypExpCol
        ' Each column starts from a fresh gtypExpCol so that FormatStr and SyosuKeta set on an
        ' earlier numeric column cannot carry into the next entry. If gtypExpCol is a class,
        ' reusing one instance would also make every list slot refer to the same object.
        col = New gtypExpCol
        '20210129 データNo追加START
        col.JpnColNm = "売上データNo"
        ' A plain column reference has no alias, so the result column keeps the source column's
        ' own name, DATA_NO, which matches SaveColNm. Each fragment ends with a space, keeping it
        ' apart from text placed after it.
        col.SqlColNm = "H.DATA_NO "
        col.SaveColNm = "DATA_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        '20210129 データNo追加END
        col = New gtypExpCol
        col.JpnColNm = "伝票No"
        col.SqlColNm = "H.DEN_NO "
        col.SaveColNm = "DEN_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "得意先コード"
        col.SqlColNm = "H.TOKSK_CD "
        col.SaveColNm = "TOKSK_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "得意先略名"
        ' The customer short name is read from the TK row, while the customer code and both names
        ' just around it come from the header row H.
        col.SqlColNm = "TK.TOKSK_RM "
        col.SaveColNm = "TOKSK_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "得意先名１"
        col.SqlColNm = "H.TOKSK_NM1 "
        col.SaveColNm = "TOKSK_NM1"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "得意先名２"
        col.SqlColNm = "H.TOKSK_NM2 "
        col.SaveColNm = "TOKSK_NM2"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場コード"
        col.SqlColNm = "H.GENBA_CD "
        col.SaveColNm = "GENBA_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場名1"
        col.SqlColNm = "H.GENBA_NM1 "
        col.SaveColNm = "GENBA_NM1"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場名2"
        col.SqlColNm = "H.GENBA_NM2 "
        col.SaveColNm = "GENBA_NM2"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場郵便番号"
        col.SqlColNm = "H.POST_NO "
        col.SaveColNm = "POST_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場住所1"
        col.SqlColNm = "H.ADR1 "
        col.SaveColNm = "ADR1"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場住所2"
        col.SqlColNm = "H.ADR2 "
        col.SaveColNm = "ADR2"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "現場電話番号"
        col.SqlColNm = "H.TELNO "
        col.SaveColNm = "TELNO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "決算年月日"
        col.SqlColNm = "H.SETL_YMD "
        col.SaveColNm = "SETL_YMD"
        ' Only this entry and the billing closing date use xl99ToDD; the other date columns in the
        ' list use xlYmd.
        col.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "月次締切日"
        col.SqlColNm = "H.MON_SIMYMD "
        col.SaveColNm = "MON_SIMYMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "売上日"
        col.SqlColNm = "H.DEN_YMD "
        col.SaveColNm = "DEN_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "請求締日"
        col.SqlColNm = "H.SIME_YMD "
        col.SaveColNm = "SIME_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "開始日"
        ' IsNull turns a NULL start date on the JH row into an empty string. The AS clause names
        ' the computed expression START_YMD; without it the expression would have no column name
        ' to match SaveColNm.
        col.SqlColNm = "IsNull(JH.START_YMD, '') AS START_YMD "
        col.SaveColNm = "START_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "配達日"
        col.SqlColNm = "H.HAIT_YMD "
        col.SaveColNm = "HAIT_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "配達時刻"
        col.SqlColNm = "H.HAIT_TIME "
        col.SaveColNm = "HAIT_TIME"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "先方担当者"
        col.SqlColNm = "H.GOTANTOU "
        col.SaveColNm = "GOTANTOU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "受注No"
        col.SqlColNm = "H.JYU_NO "
        col.SaveColNm = "JYU_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "受注行No"
        ' Worked example: with JYU_NO non-empty and JB.LINE_NO 7, CONVERT gives '7', '000' + '7'
        ' is '0007', and RIGHT(…, 3) keeps '007'. A NULL line number becomes '', which leaves
        ' '000'. When JYU_NO is '' or NULL the WHEN condition is not true, so the result is ''.
        col.SqlColNm = " (CASE WHEN H.JYU_NO <> '' THEN RIGHT('000' + IsNull(CONVERT(VARCHAR(3), JB.LINE_NO), '') , 3) ELSE '' END) AS JYU_LINE_NO "
        col.SaveColNm = "JYU_LINE_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "受注日"
        ' The order date comes from JH.DEN_YMD but is renamed JYU_YMD. H.DEN_YMD is already
        ' exported as DEN_YMD, so a second DEN_YMD would clash on SaveColNm.
        col.SqlColNm = "IsNull(JH.DEN_YMD, '') AS JYU_YMD "
        col.SaveColNm = "JYU_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "検収No"
        ' Pads the inspection number on the left to a fixed width of nine. Nine spaces plus '1234'
        ' is thirteen characters, and RIGHT(…, 9) keeps five spaces followed by '1234'. A NULL
        ' number gives nine spaces, not ''. The SEIBIURI_NO entry below uses the same pattern.
        col.SqlColNm = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D53.KENSYU_NO), ''), 9)  AS KENSYU_NO "
        col.SaveColNm = "KENSYU_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "整備売上No"
        col.SqlColNm = "RIGHT('         ' + IsNull(CONVERT(VARCHAR(9), D57.SEIBIURI_NO), ''), 9)  AS SEIBIURI_NO "
        col.SaveColNm = "SEIBIURI_NO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "返却日"
        col.SqlColNm = "H.HENK_YMD "
        col.SaveColNm = "HENK_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "検収日"
        ' The inspection date and the line lease end date come from the D53 and D54 rows. IsNull
        ' returns '' for a NULL value, and each alias keeps the source column's name.
        col.SqlColNm = "ISNULL(D53.KENSYU_YMD, '') AS KENSYU_YMD "
        col.SaveColNm = "KENSYU_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "(明細)リース止日"
        col.SqlColNm = "ISNULL(D54.LEASE_END_YMD, '') AS LEASE_END_YMD "
        col.SaveColNm = "LEASE_END_YMD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlYmd
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "先方注文No"
        col.SqlColNm = "H.TOKSK_TNO "
        col.SaveColNm = "TOKSK_TNO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "営業担当コード"
        col.SqlColNm = "H.TAN_CD "
        col.SaveColNm = "TAN_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "担当略名"
        ' Looked-up short names for the person in charge, department and office come from TN, BK
        ' and JG. Each is wrapped in IsNull, so a NULL name is exported as ''; the codes
        ' themselves come straight from H.
        col.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM "
        col.SaveColNm = "TAN_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "部課コード"
        col.SqlColNm = "H.BUKA_CD "
        col.SaveColNm = "BUKA_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "部課略名"
        col.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM "
        col.SaveColNm = "BUKA_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "事業所コード"
        col.SqlColNm = "H.JIGYOU_CD "
        col.SaveColNm = "JIGYOU_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "事業所略名"
        col.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM "
        col.SaveColNm = "JIGYOU_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "計上"
        ' Only a KEIJO_FL of exactly 1 gives '計上'. A value of 0, any other value and NULL all fall
        ' to ELSE and give '未計上'.
        col.SqlColNm = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS KEIJO_NM "
        col.SaveColNm = "KEIJO_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "件名"
        col.SqlColNm = "H.KENMEI "
        col.SaveColNm = "KENMEI"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "摘要コード"
        col.SqlColNm = "H.TEKI_CD "
        col.SaveColNm = "TEKI_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "摘要名"
        col.SqlColNm = "H.TEKI_NM "
        col.SaveColNm = "TEKI_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "税処理区分"
        ' The CASE text is assembled each time this method runs. Each enum member is turned into
        ' its integer with CInt and written into the SQL as a literal, so the mapping follows the
        ' enum values as defined in code. Two values come from Keta_TaxProcFl and one from
        ' genmTaxProcFl. A TAX_PROC_FL matching none of the three, NULL included, is reported as
        ' '税計算無'.
        col.SqlColNm = "(CASE H.TAX_PROC_FL WHEN " & CInt(Keta_TaxProcFl.Seikyu) & " THEN '請求時外税' WHEN " & CInt(Keta_TaxProcFl.Denpyo) & " THEN '伝票毎外税' WHEN " & CInt(genmTaxProcFl.DenUti) & " THEN '伝票毎内税' ELSE '税計算無' END) AS TAX_PROC_NM "
        col.SaveColNm = "TAX_PROC_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "締切形式"
        ' Only the integer of genmSimeType.Tudo maps to '都度'. Every other SIME_TYPE, NULL
        ' included, is reported as '月締'.
        col.SqlColNm = "(CASE H.SIME_TYPE WHEN " & CInt(genmSimeType.Tudo) & " THEN '都度'  ELSE '月締' END) AS SIME_TYPE_NM "
        col.SaveColNm = "SIME_TYPE_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "メモ"
        col.SqlColNm = "H.MEMO "
        col.SaveColNm = "MEMO"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "明細行No"
        col.SqlColNm = "B.LINE_NO "
        col.SaveColNm = "LINE_NO"
        ' The line number, counts, rates and money columns use xlGeneral; codes, names and labels
        ' stay xlText throughout the list.
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "伝区"
        col.SqlColNm = "B.DENKU_CD AS DENKU_CD "
        col.SaveColNm = "DENKU_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "伝区略称"
        col.SqlColNm = "DN.DENKU_RM "
        col.SaveColNm = "DENKU_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        ' The warehouse code and short name are added only when gunyUSE_SOUKO equals
        ' genmKyokaKbn.Ari. The warehouse-kind entry at the end has the same guard, so all three
        ' appear or vanish together. When they vanish, every entry after this block moves two
        ' places earlier.
        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
            col = New gtypExpCol
            col.JpnColNm = "倉庫コード"
            col.SqlColNm = "B.SOUKO_CD "
            col.SaveColNm = "SOUKO_CD"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
            col = New gtypExpCol
            col.JpnColNm = "倉庫略名"
            col.SqlColNm = "IsNull(SO.SOUKO_RM, '') AS SOUKO_RM "
            col.SaveColNm = "SOUKO_RM"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        col = New gtypExpCol
        col.JpnColNm = "商品コード"
        col.SqlColNm = "B.HIN_CD "
        col.SaveColNm = "HIN_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "品名"
        col.SqlColNm = "B.HIN_NM1 "
        col.SaveColNm = "HIN_NM1"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        ' The header for this column is the configured title gstrKIKAKU_TITLE rather than a fixed
        ' label, so it shows whatever that setting holds when the list is built.
        col.JpnColNm = gstrKIKAKU_TITLE
        col.SqlColNm = "B.KIKAKU "
        col.SaveColNm = "KIKAKU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "配達区分"
        ' The delivery-kind name is read from the HaitKB row's HAIHEN_NM and renamed HAIT_KBN_NM.
        ' IsNull gives '' when no name is present.
        col.SqlColNm = "IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM "
        col.SaveColNm = "HAIT_KBN_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "月数"
        col.SqlColNm = "B.TUKISU "
        col.SaveColNm = "TUKISU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "日数"
        col.SqlColNm = "B.NISSU "
        col.SaveColNm = "NISSU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "稼働日数"
        col.SqlColNm = "B.KADOU_NISSU "
        col.SaveColNm = "KADOU_NISSU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "保証日数"
        col.SqlColNm = "B.HOSYO_NISSU "
        col.SaveColNm = "HOSYO_NISSU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "遊休日数"
        col.SqlColNm = "B.IDLE_NISSU "
        col.SaveColNm = "IDLE_NISSU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        ' Headers for the three product classification levels are the configured labels
        ' gstrHIN_BNR1 to gstrHIN_BNR3 plus 'コード' or '名'. Each code comes from the HN row and each
        ' name from its own alias, HNB1 to HNB3, wrapped in IsNull.
        col.JpnColNm = gstrHIN_BNR1 & "コード"
        col.SqlColNm = "HN.HIN_BNR_CD1 "
        col.SaveColNm = "HIN_BNR_CD1"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = gstrHIN_BNR1 & "名"
        col.SqlColNm = "IsNull(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1 "
        col.SaveColNm = "HIN_BNR_NM1"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = gstrHIN_BNR2 & "コード"
        col.SqlColNm = "HN.HIN_BNR_CD2 "
        col.SaveColNm = "HIN_BNR_CD2"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = gstrHIN_BNR2 & "名"
        col.SqlColNm = "IsNull(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2 "
        col.SaveColNm = "HIN_BNR_NM2"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = gstrHIN_BNR3 & "コード"
        col.SqlColNm = "HN.HIN_BNR_CD3 "
        col.SaveColNm = "HIN_BNR_CD3"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = gstrHIN_BNR3 & "名"
        col.SqlColNm = "IsNull(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3 "
        col.SaveColNm = "HIN_BNR_NM3"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "商品種別コード"
        col.SqlColNm = "B.HIN_SYU_CD "
        col.SaveColNm = "HIN_SYU_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "商品種別略名"
        col.SqlColNm = "IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM "
        col.SaveColNm = "HIN_SYU_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "課税区分ｺｰﾄﾞ"
        col.SqlColNm = "B.KAZEI_CD "
        col.SaveColNm = "KAZEI_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "消費税等率"
        ' A tax class code of '' makes the rate NULL instead of B.ZEIRIT; any other code returns
        ' B.ZEIRIT. A NULL KAZEI_CD does not equal '' in a simple CASE, so it also returns
        ' B.ZEIRIT.
        col.SqlColNm = "(CASE B.KAZEI_CD WHEN '' THEN Null ELSE B.ZEIRIT END) AS ZEIRIT "
        col.SaveColNm = "ZEIRIT"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "数量"
        col.SqlColNm = "B.SUR "
        col.SaveColNm = "SUR"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' Quantity takes both its format string and its decimal-place count from settings, and the
        ' two are set as a pair. The unit-price and cost-price columns below do the same with the
        ' TANKA pair of settings.
        col.FormatStr = gstrFmtSurSyosuDisp
        col.SyosuKeta = gKetaSUR_SYOSU_DISP
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "単位名"
        col.SqlColNm = "B.TANI_NM "
        col.SaveColNm = "TANI_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "単価"
        col.SqlColNm = "B.TANKA "
        col.SaveColNm = "TANKA"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = gstrFmtTankaSyosuDisp
        col.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "金額"
        col.SqlColNm = " B.KIN "
        col.SaveColNm = "KIN"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        ' '#,##0' groups thousands with commas and shows no decimals, so 1234567 appears as
        ' 1,234,567. Money columns using this fixed format set no SyosuKeta.
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "税抜金額"
        col.SqlColNm = " B.ZEIOFF "
        col.SaveColNm = "ZEIOFF"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "明細消費税"
        col.SqlColNm = " B.ZEI "
        col.SaveColNm = "ZEI"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "税込金額"
        ' The tax-included amount is computed in SQL rather than read: ZEIOFF 1000 plus ZEI 100
        ' gives ZEIKOMI 1100. If either operand is NULL the sum is NULL. KIHON_ZEIKOMI below uses
        ' the same formula on the basic-fee columns.
        col.SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI "
        col.SaveColNm = "ZEIKOMI"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "一括消費税"
        col.SqlColNm = "B.IKKATUZEI "
        col.SaveColNm = "IKKATUZEI"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "原単価"
        col.SqlColNm = "B.GENTANKA "
        col.SaveColNm = "GENTANKA"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = gstrFmtTankaSyosuDisp
        col.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "原価"
        col.SqlColNm = "B.GENKA "
        col.SaveColNm = "GENKA"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_単価"
        col.SqlColNm = "B.KIHON_TANKA "
        col.SaveColNm = "KIHON_TANKA"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = gstrFmtTankaSyosuDisp
        col.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_金額"
        col.SqlColNm = " B.KIHON_KIN "
        col.SaveColNm = "KIHON_KIN"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_税抜金額"
        col.SqlColNm = " B.KIHON_ZEIOFF "
        col.SaveColNm = "KIHON_ZEIOFF"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_明細消費税"
        col.SqlColNm = " B.KIHON_ZEI "
        col.SaveColNm = "KIHON_ZEI"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_税込金額"
        col.SqlColNm = " (B.KIHON_ZEIOFF + B.KIHON_ZEI) AS KIHON_ZEIKOMI "
        col.SaveColNm = "KIHON_ZEIKOMI"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_原単価"
        col.SqlColNm = "B.KIHON_GENTANKA "
        col.SaveColNm = "KIHON_GENTANKA"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = gstrFmtTankaSyosuDisp
        col.SyosuKeta = gKetaTANKA_SYOSU_DISP
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "基本料_原価"
        col.SqlColNm = "B.KIHON_GENKA "
        col.SaveColNm = "KIHON_GENKA"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "未消込額"
        ' The unreconciled amount comes from the KESI alias rather than the detail row. Unlike
        ' most lookup columns it has no IsNull, so a NULL passes through unchanged.
        col.SqlColNm = "KESI.MIKESI_KIN "
        col.SaveColNm = "MIKESI_KIN"
        col.XlsDataType = FK12.enmExpExcelFormat.xlGeneral
        col.FormatStr = "#,##0"
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "備考"
        col.SqlColNm = "B.BIKOU "
        col.SaveColNm = "BIKOU"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "仕入先コード"
        col.SqlColNm = "B.SIRSK_CD "
        col.SaveColNm = "SIRSK_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "仕入先略名"
        col.SqlColNm = "IsNull(SK.SIRSK_RM, '') AS SIRSK_RM "
        col.SaveColNm = "SIRSK_RM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "マーク"
        col.SqlColNm = "B.CHECK_MK "
        col.SaveColNm = "CHECK_MK"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "返却済み"
        col.SqlColNm = "B.RENT_MEIS_TYPE "
        col.SaveColNm = "RENT_MEIS_TYPE"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "請求期間"
        ' Joins the billing period's start and end with '～', so values F and T give 'F～T'. Under
        ' SQL Server's default concatenation setting, a NULL on either side makes the whole period
        ' NULL.
        col.SqlColNm = "(B.KIKAN_FROM + '～' + B.KIKAN_TO) AS SEIQ_KIKAN "
        col.SaveColNm = "SEIQ_KIKAN"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "入力担当者コード"
        col.SqlColNm = "B.INPMAN "
        col.SaveColNm = "INPMAN"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "得意先分類コード"
        col.SqlColNm = "TK.TOKSK_BNR_CD "
        col.SaveColNm = "TOKSK_BNR_CD"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "得意先分類略名"
        ' The customer classification name comes from the TKB row, while its code is read from TK.
        ' IsNull makes a NULL name ''.
        col.SqlColNm = "IsNull(TKB.TOKSK_BNR_NM,'') AS TOKSK_BNR_NM "
        col.SaveColNm = "TOKSK_BNR_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        ' Each customer category column is added only when its configured label is non-empty, and
        ' that label forms the header after '得意先区分.'. A blank label drops the column and shifts
        ' every later entry one place earlier. The supplier and product category blocks below
        ' follow the same rule with their own labels.
        If gstrTOKSK_KBN1 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "得意先区分." & gstrTOKSK_KBN1
            col.SqlColNm = "TK.TOKSK_KBN1 "
            col.SaveColNm = "TOKSK_KBN1"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrTOKSK_KBN2 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "得意先区分." & gstrTOKSK_KBN2
            col.SqlColNm = "TK.TOKSK_KBN2 "
            col.SaveColNm = "TOKSK_KBN2"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrTOKSK_KBN3 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "得意先区分." & gstrTOKSK_KBN3
            col.SqlColNm = "TK.TOKSK_KBN3 "
            col.SaveColNm = "TOKSK_KBN3"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrTOKSK_KBN4 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "得意先区分." & gstrTOKSK_KBN4
            col.SqlColNm = "TK.TOKSK_KBN4 "
            col.SaveColNm = "TOKSK_KBN4"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrTOKSK_KBN5 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "得意先区分." & gstrTOKSK_KBN5
            col.SqlColNm = "TK.TOKSK_KBN5 "
            col.SaveColNm = "TOKSK_KBN5"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        col = New gtypExpCol
        col.JpnColNm = "保証請求区分"
        ' Two Keta_HosyoSeiqFl members are converted with CInt and embedded in the SQL. A
        ' HOSYO_SEIQ_FL equal to neither, NULL included, is reported as '無効'.
        col.SqlColNm = "(CASE TK.HOSYO_SEIQ_FL WHEN " & CInt(Keta_HosyoSeiqFl.SYUKO) & " THEN '出庫時' WHEN " & CInt(Keta_HosyoSeiqFl.NYUKO) & " THEN '入庫時' ELSE '無効' END) AS HOSYO_SEIQ_NM "
        col.SaveColNm = "HOSYO_SEIQ_NM"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        col = New gtypExpCol
        col.JpnColNm = "入金グループ"
        col.SqlColNm = "TK.NYUKIN_GRP_KBN "
        col.SaveColNm = "NYUKIN_GRP_KBN"
        col.XlsDataType = FK12.enmExpExcelFormat.xlText
        gusrFK12_ColEdit.Add(col)
        If gstrSIRSK_KBN1 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "仕入先区分." & gstrSIRSK_KBN1
            ' Supplier categories are wrapped in IsNull and aliased back to their own names, so a
            ' NULL becomes ''. The customer categories above and the product categories below pass
            ' the raw column through.
            col.SqlColNm = "IsNull(SK.SIRSK_KBN1,'') AS SIRSK_KBN1 "
            col.SaveColNm = "SIRSK_KBN1"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrSIRSK_KBN2 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "仕入先区分." & gstrSIRSK_KBN2
            col.SqlColNm = "IsNull(SK.SIRSK_KBN2,'') AS SIRSK_KBN2 "
            col.SaveColNm = "SIRSK_KBN2"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrSIRSK_KBN3 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "仕入先区分." & gstrSIRSK_KBN3
            col.SqlColNm = "IsNull(SK.SIRSK_KBN3,'') AS SIRSK_KBN3 "
            col.SaveColNm = "SIRSK_KBN3"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrSIRSK_KBN4 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "仕入先区分." & gstrSIRSK_KBN4
            col.SqlColNm = "IsNull(SK.SIRSK_KBN4,'') AS SIRSK_KBN4 "
            col.SaveColNm = "SIRSK_KBN4"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrSIRSK_KBN5 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "仕入先区分." & gstrSIRSK_KBN5
            col.SqlColNm = "IsNull(SK.SIRSK_KBN5,'') AS SIRSK_KBN5 "
            col.SaveColNm = "SIRSK_KBN5"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrHIN_KBN1 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "商品区分." & gstrHIN_KBN1
            col.SqlColNm = "HN.HIN_KBN1 "
            col.SaveColNm = "HIN_KBN1"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrHIN_KBN2 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "商品区分." & gstrHIN_KBN2
            col.SqlColNm = "HN.HIN_KBN2 "
            col.SaveColNm = "HIN_KBN2"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrHIN_KBN3 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "商品区分." & gstrHIN_KBN3
            col.SqlColNm = "HN.HIN_KBN3 "
            col.SaveColNm = "HIN_KBN3"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrHIN_KBN4 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "商品区分." & gstrHIN_KBN4
            col.SqlColNm = "HN.HIN_KBN4 "
            col.SaveColNm = "HIN_KBN4"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        If gstrHIN_KBN5 <> "" Then
            col = New gtypExpCol
            col.JpnColNm = "商品区分." & gstrHIN_KBN5
            col.SqlColNm = "HN.HIN_KBN5 "
            col.SaveColNm = "HIN_KBN5"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If
        ' Uses the same warehouse guard as the code and name columns earlier, so this column only
        ' appears with them. Kinds 0, 1 and 2 become '直送', '自社' and '預け'; any other value, and
        ' NULL, becomes ''.
        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
            col = New gtypExpCol
            col.JpnColNm = "倉庫区分名"
            col.SqlColNm = "CASE SO.SOUKO_KBN WHEN 0 THEN '直送' WHEN 1 THEN '自社' WHEN 2 THEN '預け' ELSE '' END AS SOUKO_KBN "
            col.SaveColNm = "SOUKO_KBN"
            col.XlsDataType = FK12.enmExpExcelFormat.xlText
            gusrFK12_ColEdit.Add(col)
        End If

    End Sub
    '20210119 ADD END

End Class

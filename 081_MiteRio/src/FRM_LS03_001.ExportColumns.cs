#pragma warning disable 1591

namespace MiteRio {
    
    /// <summary>
    /// FRM_LS03_001
    /// </summary>
    public partial class FRM_LS03_001 : FRM_COM01_001
    {
        private void SubSetExportCol_Edit()
        {
            FK12.gusrFK12_ColEdit = new System.Collections.Generic.List<FK12.gtypExpCol>();

            FK12.gtypExpCol usrCol;

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "仕入データNo";
            usrCol.SqlColNm = "H.DATA_NO ";
            usrCol.SaveColNm = "DATA_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "伝票No";
            usrCol.SqlColNm = "H.DEN_NO ";
            usrCol.SaveColNm = "DEN_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "仕入先コード";
            usrCol.SqlColNm = "H.SIRSK_CD ";
            usrCol.SaveColNm = "SIRSK_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "仕入先略名";
            usrCol.SqlColNm = "SK.SIRSK_RM ";
            usrCol.SaveColNm = "SIRSK_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "支払先コード";
            usrCol.SqlColNm = "H.SIHSK_CD ";
            usrCol.SaveColNm = "SIHSK_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "支払先略名";
            usrCol.SqlColNm = "IsNull(SEQ.SIRSK_RM, '') AS SIHSK_RM ";
            usrCol.SaveColNm = "SIHSK_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "決算年月日";
            usrCol.SqlColNm = "H.SETL_YMD ";
            usrCol.SaveColNm = "SETL_YMD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "月次締切日";
            usrCol.SqlColNm = "H.MON_SIMYMD ";
            usrCol.SaveColNm = "MON_SIMYMD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "仕入日";
            usrCol.SqlColNm = "H.DEN_YMD ";
            usrCol.SaveColNm = "DEN_YMD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "先方担当者";
            usrCol.SqlColNm = "H.GOTANTOU ";
            usrCol.SaveColNm = "GOTANTOU";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "発注No";
            usrCol.SqlColNm = "B.HTU_NO ";
            usrCol.SaveColNm = "HTU_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "発注日";
            usrCol.SqlColNm = "IsNull(HH.DEN_YMD, '') AS HTU_YMD ";
            usrCol.SaveColNm = "HTU_YMD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlYmd;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "営業担当コード";
            usrCol.SqlColNm = "H.TAN_CD ";
            usrCol.SaveColNm = "TAN_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "担当略名";
            usrCol.SqlColNm = "IsNull(TN.TAN_RM, '') AS TAN_RM ";
            usrCol.SaveColNm = "TAN_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "部課コード";
            usrCol.SqlColNm = "H.BUKA_CD ";
            usrCol.SaveColNm = "BUKA_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "部課略名";
            usrCol.SqlColNm = "IsNull(BK.BUKA_RM, '') AS BUKA_RM ";
            usrCol.SaveColNm = "BUKA_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "事業所コード";
            usrCol.SqlColNm = "H.JIGYOU_CD ";
            usrCol.SaveColNm = "JIGYOU_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "事業所略名";
            usrCol.SqlColNm = "IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM ";
            usrCol.SaveColNm = "JIGYOU_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "得意先コード";
            usrCol.SqlColNm = "H.TOKSK_CD ";
            usrCol.SaveColNm = "TOKSK_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "得意先略名";
            usrCol.SqlColNm = "TK.TOKSK_RM ";
            usrCol.SaveColNm = "TOKSK_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "現場コード";
            usrCol.SqlColNm = "H.GENBA_CD ";
            usrCol.SaveColNm = "GENBA_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "現場名１";
            usrCol.SqlColNm = "GE.GENBA_NM1 ";
            usrCol.SaveColNm = "GENBA_NM1";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "計上";
            usrCol.SqlColNm = "(CASE H.KEIJO_FL WHEN 1 THEN '計上' ELSE '未計上' END) AS KEIJO_NM ";
            usrCol.SaveColNm = "KEIJO_NM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "支払締日";
            usrCol.SqlColNm = "H.SIME_YMD ";
            usrCol.SaveColNm = "SIME_YMD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xl99ToDD;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "摘要コード";
            usrCol.SqlColNm = "H.TEKI_CD ";
            usrCol.SaveColNm = "TEKI_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "摘要";
            usrCol.SqlColNm = "H.TEKI_NM ";
            usrCol.SaveColNm = "TEKI_NM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "税処理区分";
            usrCol.SqlColNm = "(CASE H.TAX_PROC_FL WHEN 0 THEN '支払時外税'" +
                                                " WHEN 1 THEN '伝票毎外税'" +
                                                " WHEN 2 THEN '伝票毎内税'" +
                                                " ELSE '税計算無' END) AS TAX_PROC_NM ";
            usrCol.SaveColNm = "TAX_PROC_NM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "メモ";
            usrCol.SqlColNm = "H.MEMO ";
            usrCol.SaveColNm = "MEMO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "ファイル";
            usrCol.SqlColNm = "H.FILE_PATH ";
            usrCol.SaveColNm = "FILE_PATH";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "明細行No";
            usrCol.SqlColNm = "B.LINE_NO ";
            usrCol.SaveColNm = "LINE_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "伝区";
            usrCol.SqlColNm = "B.DENKU_CD AS DENKU_CD ";
            usrCol.SaveColNm = "DENKU_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "伝区略称";
            usrCol.SqlColNm = "DN.DENKU_RM ";
            usrCol.SaveColNm = "DENKU_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "倉庫コード";
                usrCol.SqlColNm = "B.SOUKO_CD ";
                usrCol.SaveColNm = "SOUKO_CD";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);

                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "倉庫略名";
                usrCol.SqlColNm = "IsNull(SO.SOUKO_RM, '') AS SOUKO_RM ";
                usrCol.SaveColNm = "SOUKO_RM";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "商品コード";
            usrCol.SqlColNm = "B.HIN_CD ";
            usrCol.SaveColNm = "HIN_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "品名";
            usrCol.SqlColNm = "B.HIN_NM1 ";
            usrCol.SaveColNm = "HIN_NM1";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "課税区分ｺｰﾄﾞ";
            usrCol.SqlColNm = "B.KAZEI_CD ";
            usrCol.SaveColNm = "KAZEI_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "消費税等率";
            usrCol.SqlColNm = "(CASE B.KAZEI_CD WHEN '' THEN Null ELSE B.ZEIRIT END) AS ZEIRIT ";
            usrCol.SaveColNm = "ZEIRIT";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "数量";
            usrCol.SqlColNm = "B.SUR ";
            usrCol.SaveColNm = "SUR";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = FK01.gstrFmtSurSyosuDisp;
            usrCol.SyosuKeta = FK01.gKetaSUR_SYOSU_DISP;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "単位名";
            usrCol.SqlColNm = "B.TANI_NM ";
            usrCol.SaveColNm = "TANI_NM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "単価";
            usrCol.SqlColNm = "B.TANKA ";
            usrCol.SaveColNm = "TANKA";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = FK01.gstrFmtTankaSyosuDisp;
            usrCol.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "金額";
            usrCol.SqlColNm = " B.KIN ";
            usrCol.SaveColNm = "KIN";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "税抜金額";
            usrCol.SqlColNm = " B.ZEIOFF ";
            usrCol.SaveColNm = "ZEIOFF";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "明細消費税";
            usrCol.SqlColNm = " B.ZEI ";
            usrCol.SaveColNm = "ZEI";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "税込金額";
            usrCol.SqlColNm = " (B.ZEIOFF + B.ZEI) AS ZEIKOMI ";
            usrCol.SaveColNm = "ZEIKOMI";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "一括消費税";
            usrCol.SqlColNm = "B.IKKATUZEI ";
            usrCol.SaveColNm = "IKKATUZEI";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "商品種別コード";
            usrCol.SqlColNm = "B.HIN_SYU_CD ";
            usrCol.SaveColNm = "HIN_SYU_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "商品種別略名";
            usrCol.SqlColNm = "IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM ";
            usrCol.SaveColNm = "HIN_SYU_RM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "請求期間";
            usrCol.SqlColNm = "(B.KIKAN_FROM + '～' + B.KIKAN_TO) AS SEIQ_KIKAN ";
            usrCol.SaveColNm = "SEIQ_KIKAN";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "月数";
            usrCol.SqlColNm = "B.TUKISU ";
            usrCol.SaveColNm = "TUKISU";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "日数";
            usrCol.SqlColNm = "B.NISSU ";
            usrCol.SaveColNm = "NISSU";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "基本料_単価";
            usrCol.SqlColNm = "B.KIHON_TANKA ";
            usrCol.SaveColNm = "KIHON_TANKA";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = FK01.gstrFmtTankaSyosuDisp;
            usrCol.SyosuKeta = FK01.gKetaTANKA_SYOSU_DISP;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "基本料_金額";
            usrCol.SqlColNm = " B.KIHON_KIN ";
            usrCol.SaveColNm = "KIHON_KIN";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "基本料_税抜金額";
            usrCol.SqlColNm = " B.KIHON_ZEIOFF ";
            usrCol.SaveColNm = "KIHON_ZEIOFF";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "基本料_明細消費税";
            usrCol.SqlColNm = " B.KIHON_ZEI ";
            usrCol.SaveColNm = "KIHON_ZEI";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "受注No";
            usrCol.SqlColNm = "ISNULL(JB.JYU_NO, '') AS JYU_NO ";
            usrCol.SaveColNm = "JYU_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "売上伝票No";
            usrCol.SqlColNm = "ISNULL(RIGHT('         ' + CAST(D11.DEN_NO AS varchar), 9), '') AS URI_DEN_NO ";
            usrCol.SaveColNm = "URI_DEN_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "検収伝票No";
            usrCol.SqlColNm = "ISNULL(RIGHT('         ' + CAST(D53.KENSYU_NO AS varchar), 9), '') AS KENSYU_NO ";
            usrCol.SaveColNm = "KENSYU_NO";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "整備対象商品コード";
            usrCol.SqlColNm = "ISNULL(D54.HIN_CD, '') AS KensyuHinCd ";
            usrCol.SaveColNm = "KensyuHinCd";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "整備対象品名";
            usrCol.SqlColNm = "ISNULL(KEN_M52.HIN_NM, '') AS KensyuHinNm ";
            usrCol.SaveColNm = "KensyuHinNm";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "未消込額";
            usrCol.SqlColNm = "KESI.MIKESI_KIN ";
            usrCol.SaveColNm = "MIKESI_KIN";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlGeneral;
            usrCol.FormatStr = "#,##0";
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "備考";
            usrCol.SqlColNm = "B.BIKOU ";
            usrCol.SaveColNm = "BIKOU";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "マーク";
            usrCol.SqlColNm = "B.CHECK_MK ";
            usrCol.SaveColNm = "CHECK_MK";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "入力担当者コード";
            usrCol.SqlColNm = "B.INPMAN ";
            usrCol.SaveColNm = "INPMAN";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "仕入先分類コード";
            usrCol.SqlColNm = "SK.SIRSK_BNR_CD";
            usrCol.SaveColNm = "SIRSK_BNR_CD";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = "仕入先分類略名";
            usrCol.SqlColNm = "IsNull(SKB.SIRSK_BNR_NM,'') AS SIRSK_BNR_NM ";
            usrCol.SaveColNm = "SIRSK_BNR_NM";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            if (FK01.gstrSIRSK_KBN1 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "仕入先区分." + FK01.gstrSIRSK_KBN1;
                usrCol.SqlColNm = "SK.SIRSK_KBN1 ";
                usrCol.SaveColNm = "SIRSK_KBN1";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrSIRSK_KBN2 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "仕入先区分." + FK01.gstrSIRSK_KBN2;
                usrCol.SqlColNm = "SK.SIRSK_KBN2 ";
                usrCol.SaveColNm = "SIRSK_KBN2";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrSIRSK_KBN3 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "仕入先区分." + FK01.gstrSIRSK_KBN3;
                usrCol.SqlColNm = "SK.SIRSK_KBN3 ";
                usrCol.SaveColNm = "SIRSK_KBN3";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }
            if (FK01.gstrSIRSK_KBN4 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "仕入先区分." + FK01.gstrSIRSK_KBN4;
                usrCol.SqlColNm = "SK.SIRSK_KBN4 ";
                usrCol.SaveColNm = "SIRSK_KBN4";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrSIRSK_KBN5 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "仕入先区分." + FK01.gstrSIRSK_KBN5;
                usrCol.SqlColNm = "SK.SIRSK_KBN5 ";
                usrCol.SaveColNm = "SIRSK_KBN5";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = FK01.gstrHIN_BNR1 + "コード";
            usrCol.SqlColNm = "HN.HIN_BNR_CD1 ";
            usrCol.SaveColNm = "HIN_BNR_CD1";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = FK01.gstrHIN_BNR1 + "名";
            usrCol.SqlColNm = "IsNull(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1 ";
            usrCol.SaveColNm = "HIN_BNR_NM1";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = FK01.gstrHIN_BNR2 + "コード";
            usrCol.SqlColNm = "HN.HIN_BNR_CD2 ";
            usrCol.SaveColNm = "HIN_BNR_CD2";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = FK01.gstrHIN_BNR2 + "名";
            usrCol.SqlColNm = "IsNull(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2 ";
            usrCol.SaveColNm = "HIN_BNR_NM2";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = FK01.gstrHIN_BNR3 + "コード";
            usrCol.SqlColNm = "HN.HIN_BNR_CD3 ";
            usrCol.SaveColNm = "HIN_BNR_CD3";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            usrCol = new FK12.gtypExpCol();
            usrCol.JpnColNm = FK01.gstrHIN_BNR3 + "名";
            usrCol.SqlColNm = "IsNull(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3 ";
            usrCol.SaveColNm = "HIN_BNR_NM3";
            usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
            FK12.gusrFK12_ColEdit.Add(usrCol);

            if (FK01.gstrHIN_KBN1 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "商品区分." + FK01.gstrHIN_KBN1;
                usrCol.SqlColNm = "HN.HIN_KBN1 ";
                usrCol.SaveColNm = "HIN_KBN1";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrHIN_KBN2 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "商品区分." + FK01.gstrHIN_KBN2;
                usrCol.SqlColNm = "HN.HIN_KBN2 ";
                usrCol.SaveColNm = "HIN_KBN2";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrHIN_KBN3 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "商品区分." + FK01.gstrHIN_KBN3;
                usrCol.SqlColNm = "HN.HIN_KBN3 ";
                usrCol.SaveColNm = "HIN_KBN3";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrHIN_KBN4 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "商品区分." + FK01.gstrHIN_KBN4;
                usrCol.SqlColNm = "HN.HIN_KBN4 ";
                usrCol.SaveColNm = "HIN_KBN4";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gstrHIN_KBN5 != "")
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "商品区分." + FK01.gstrHIN_KBN5;
                usrCol.SqlColNm = "HN.HIN_KBN5 ";
                usrCol.SaveColNm = "HIN_KBN5";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }

            if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
            {
                usrCol = new FK12.gtypExpCol();
                usrCol.JpnColNm = "倉庫区分名";
                usrCol.SqlColNm = "CASE SO.SOUKO_KBN " +
                    "WHEN 0 THEN '直送' " +
                    "WHEN 1 THEN '自社' " +
                    "WHEN 2 THEN '預け' ELSE '' END AS SOUKO_KBN ";
                usrCol.SaveColNm = "SOUKO_KBN";
                usrCol.XlsDataType = FK12.enmExpExcelFormat.xlText;
                FK12.gusrFK12_ColEdit.Add(usrCol);
            }
        }
    }
}

#pragma warning restore 1591

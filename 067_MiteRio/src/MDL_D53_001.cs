/*
 * Declares one plain record type of integer sequence numbers, text codes and names, and decimal
 * quantity and price fields, inside a static holder class.
 */
namespace MiteRio
{
    static class MDL_D53_001
    {
        // 返却残商品
        public struct gtypHenkZanHin
        {
            public int JDATA_NO, JMEI_SEQ;
            public string HIN_CD, HIN_NM1, KIKAKU, SIRSK_CD, SIRSK_RM, JYU_NO, LINE_NO, Hin_SEIBI_BNR_CD, Hin_SEIBI_BNR_NM;
            public decimal HenkZanSur, Hin_MESSON_TNK_NUKI, Hin_MESSON_GEN_TNK_NUKI;
        }
    }
}

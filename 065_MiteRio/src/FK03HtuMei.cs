/*
 * ShowSansyo resets m_SansyoInfo, then shows the detail search dialog modally. It returns 0 only
 * if IsSelected became true while the dialog was open, and 1 otherwise.
 */
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>発注明細 検索・選択</summary>
    public static class FK03HtuMei
    {
        public struct gtypFK03HtuMei
        {
            public string KAISYA_CD, HTU_NO;
            public int HDATA_NO, HMEI_SEQ, LINE_NO;
            /// <summary>
            /// `default` leaves the strings null, so they are set back to "".
            /// </summary>
            public void Initialize() { this = default; KAISYA_CD = HTU_NO = ""; }
        }

        public struct gtypFK03HtuMeiInfo
        {
            public gtypFK03HtuMei SelData;
            public bool IsSelected;
        }

        public static gtypFK03HtuMeiInfo m_SansyoInfo;

        // 検索画面を開き、明細が選ばれたら 0 を返す（選んだ明細は m_SansyoInfo.SelData）
        public static int ShowSansyo(Form PI_OwnerForm)
        {
            m_SansyoInfo = default;
            // A cancelled dialog therefore leaves SelData with empty strings and zero numbers.
            m_SansyoInfo.SelData.Initialize();
            using (var frm = new FRM_FK03_HTU_MEI()) frm.ShowDialog(PI_OwnerForm);
            return m_SansyoInfo.IsSelected ? 0 : 1;
        }
    }
}

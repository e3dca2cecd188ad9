using System;

namespace MiteRio
{
    public partial class FRM_D36_001
    {
        /// <summary>
        /// 説明文表示処理（D36 の説明文ラベルと各コントロールの説明文はどの部品にもないため、表示するものはない）
        /// </summary>
        private void NrmCtl_GotFocus(object sender, EventArgs e)
        {
        }
    }
}

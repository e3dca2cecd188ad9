using System;

namespace MiteRio
{
    public partial class FRM_D36_001
    {
        /// <summary>
        /// 説明文表示処理（この画面には説明文ラベルも説明文もないため、何も表示しない）
        /// </summary>
        private void NrmCtl_GotFocus(object sender, EventArgs e)
        {
        }
    }
}

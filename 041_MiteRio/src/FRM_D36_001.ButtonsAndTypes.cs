using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using System;
using System.Data.OleDb;
using System.Runtime.CompilerServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Windows.Forms;
using System.Data.SqlClient;
using GrapeCity.Win.Editors;

namespace MiteRio
{
    public partial class FRM_D36_001 : MiteRio.FRM_COM01_001
    {
        public override Button btnF6
        {
            get
            {
                return base.btnF6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF6;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF6 = value;
                ctl = base.btnF6;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        public override Button btnF7
        {
            get
            {
                return base.btnF7;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF7;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF7 = value;
                ctl = base.btnF7;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        public override Button btnF8
        {
            get
            {
                return base.btnF8;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF8;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF8 = value;
                ctl = base.btnF8;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        public override Button btnF9
        {
            get
            {
                return base.btnF9;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF9;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF9 = value;
                ctl = base.btnF9;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        public override Button btnF10
        {
            get
            {
                return base.btnF10;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF10;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF10 = value;
                ctl = base.btnF10;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        public override Button btnF11
        {
            get
            {
                return base.btnF11;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF11;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF11 = value;
                ctl = base.btnF11;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        public override Button btnF12
        {
            get
            {
                return base.btnF12;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler value_GotFocus = new EventHandler(( object sender, EventArgs e) => NrmCtl_GotFocus( sender,  e));
                Button ctl = base.btnF12;
                if (ctl != null)
                {
                    ctl.GotFocus -= value_GotFocus;
                }

                base.btnF12 = value;
                ctl = base.btnF12;
                if (ctl != null)
                {
                    ctl.GotFocus += value_GotFocus;
                }
            }
        }

        #region  Delegate

        #region I/F
        
        /// <summary>
        /// B.G.W 更新完了イベントハンドラのデリゲート
        /// </summary>
        public delegate void AfterBgwKousinEventHandler(ref object sender);
        #endregion

        #endregion

        #region  enum

        /// <summary>
        /// モード（以下の３つのいずれか）
        /// </summary>
        private enum MyMode
        {
            /// <summary>Form初期表示でエラー</summary>
            InitErr = 0,
            /// <summary>条件入力表示中</summary>
            Joken = 1,
            /// <summary>結果表示中</summary>
            Kekka = 2
        }

        /// <summary>
        /// B.G.W 更新基本ファンクションの処理結果
        /// </summary>
        private enum bgKousinResult
        {
            /// <summary>正常終了</summary>
            Ok,
            /// <summary>処理中に、相手先マスタ未存在</summary>
            ShaDeleted,
            /// <summary>処理中に、仕入先マスタ未存在</summary>
            SirDeleted,
            /// <summary>想定外のエラー</summary>
            Err
        }

        private enum fldId
        {

            KESI_KBN,
            YOBIDASI_BTN,
            DEN_KIN,
            KON_KESI_KIN,
            KESI_RUI,

            SIME_YMD,
            DEN_YMD,
            DEN_NO,
            HTU_NO,
            SIRSK_RM,
            TAN_RM,

            //非表示
            Count_Dsp,

            Dummy = Count_Dsp,

            Count_All
        }

        private struct typKengen
        {
            public bool Use;
            public bool Excute;
        }

        #endregion

        #region  Structure

        /// <summary>
        /// 合計用構造体
        /// </summary>
        private struct typTotal
        {
            /// <summary>未消込残</summary>
            public decimal MikesiZan;
            /// <summary>今回消込額</summary>
            public decimal KonKesiKin;
            /// <summary>今回未消込額</summary>
            public decimal KonMikesiKin;
            /// <summary>繰越未消込額</summary>
            public decimal KuriMikesiKin;

            public void Initialize()
            {
                KonKesiKin = 0;
                KonMikesiKin = 0;
                KuriMikesiKin = 0;
            }
        }

        /// <summary>
        /// BgKousin用構造体
        /// </summary>
        private struct typBgKousinInfo
        {
            /// <summary>メンテナンス日</summary>
            public string MntYmd;

            /// <summary>処理結果</summary>
            public bgKousinResult Result;

            /// <summary>受け取ったメッセージ</summary>
            public string ErrMsg;

            /// <summary>Result = Err の具体的エラー行（初期値：-1）</summary>
            public int FocusRow;
            /// <summary>Result = Err の具体的エラー列（初期値：-1）</summary>
            public int FocusCol;
            /// <summary>Result = Err の具体的エラーコントロール（初期値：null）</summary>
            public Control FocusCtl;

            /// <summary>
            /// 構造体情報の初期化を行います
            /// </summary>
            public void Initialize()
            {
                this.MntYmd = "";
                this.Result = bgKousinResult.Err;
                this.ErrMsg = "";
                this.FocusRow = -1;
                this.FocusCol = -1;
                this.FocusCtl = null;
            }
        }

        #endregion
    }
}

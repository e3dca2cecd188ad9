/*
 * Sets up a form derived from FRM_COM01_001 whose header is made of labels, panels and three
 * Ctl_ColorRadio buttons, and which styles a FarPoint Spread sheet through SpdMakeNamedStyle and
 * SetSpdInfo. The constructor attaches its Load, EnabledChanged, KeyDown and FormClosing handlers,
 * seeds colours, flags and a history list, builds the controls, and then creates a CLS_M32_Toksk
 * over the shared FK01.gcnnMain connection. A failure in any of those setup steps becomes one
 * message box and an Abort dialog result, not an escaping exception. Each control is reached
 * through a virtual property whose setter locks on the form. AfterBgwKick is a multicast event
 * that RaiseEvent_AfterBgwKick fires with the form passed as a by-ref sender.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_DR01_001 : FRM_COM01_001
    {
        /// <summary>
        /// Setup runs in a fixed order: handlers and field seeds first, then InitializeComponent,
        /// then the control and spreadsheet steps. Errors are collected in one string and reported
        /// from the finally block.
        /// </summary>
        public FRM_DR01_001()
        {
            // Handlers are attached before the controls exist. Load only fires once the form is
            // shown, so this is well before any of them can run.
            Load += FRM_DR01_001_Load;
            EnabledChanged += FRM_DR01_001_EnabledChanged;
            KeyDown += FRM_DR01_001_KeyDown;
            FormClosing += FRM_DR01_001_FormClosing;
            // Row background pair for the sheet: the upper colour comes from the shared FK01
            // colour, and the lower one is plain white.
            m_SpdRowBakcColor_Upper = FK01.gcolorLightBlue;
            m_SpdRowBakcColor_Lower = Color.White;
            // The numeric fields start at zero and the auto flag at false. Code that reads them
            // before any data is loaded sees these defaults.
            m_bAutoDenpyoBox = false;
            m_nDataNo = 0;
            m_Yobidasimoto_Handle = 0;
            // The history list starts empty but not null, so entries can be added without a null
            // check.
            m_Rireki = new List<typHd>();
            // Both fonts stay null here and are only usable after some later code assigns them.
            m_fntBold = null;
            m_fntUnBold = null;
            // The controls are created inside InitializeComponent, so the label and title
            // assignments below must come after it. Moving them above would touch controls that do
            // not yet exist.
            InitializeComponent();
            // Collects any error text. The helper calls below can fill it through their ref
            // parameter, and the finally block shows it if it ends up non-empty.
            string stMsg = "";
            try
            {
                // The same title string becomes the window caption, so the header label and the
                // title bar always match.
                lblFrmTitle.Text = "見積参照";
                Text = lblFrmTitle.Text;
                lblSetumei.Text = "";
                SetNrmCtlProperty();

                // ｽﾌﾟﾚｯﾄﾞのｽﾀｲﾙを作成
                if ((SpdMakeNamedStyle(ref stMsg) != 0))
                    return;
                // Each spreadsheet step returns 0 on success. A nonzero result returns from inside
                // try, but the finally block still runs and shows whatever text that step wrote
                // into stMsg.
                if ((SetSpdInfo(ref stMsg) != 0))
                    return;
                // Reached only when both spreadsheet steps returned 0. Otherwise m_clsToksk is
                // never created. The shared connection is passed by reference.
                m_clsToksk = new CLS_M32_Toksk(ref FK01.gcnnMain);
            }
            catch (Exception ex)
            {
                // Records the exception in the Visual Basic runtime error state and clears it
                // again after the message is built, so that state is not left set.
                ProjectData.SetProjectError(ex);
                // Frame 0 of a new stack trace is the method now running, here the constructor.
                // Its name is therefore ".ctor" and its reflected type is this form class.
                StackFrame st = new StackTrace().GetFrame(0);
                // The message is laid out as the exception text, a blank line, the type name, and
                // then the method name on its own line. For example, a null reference error would
                // end with the form's full type name followed by ".ctor".
                stMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // A null message counts as empty, so only non-empty text triggers the dialog.
                if ((stMsg ?? "") != "")
                {
                    // The dialog caption reuses the form title, so the user can tell which screen
                    // failed to set up.
                    MessageBox.Show(stMsg, "見積参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    // Only set on the error path. When construction succeeds, the dialog result
                    // keeps its default value.
                    DialogResult = DialogResult.Abort;
                }
            }
        }

        /// <summary>
        /// Every control property below follows this pattern: a plain unlocked getter and a setter
        /// that locks on the form instance. Being virtual, a derived form can override how the
        /// control is reached.
        /// </summary>
        internal virtual Label lblRentalSum_Title
        {
            get
            {
                return _lblRentalSum_Title;
            }

            // Synchronized takes a lock on this form instance for the duration of the set. The
            // lock only affects this setter and any other members locked the same way, not the
            // getter.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblRentalSum_Title = value;
            }
        }

        internal virtual Label lblTokskNm2
        {
            get
            {
                return _lblTokskNm2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTokskNm2 = value;
            }
        }

        internal virtual Label lblTokskNm1
        {
            get
            {
                return _lblTokskNm1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTokskNm1 = value;
            }
        }

        internal virtual Label lblMntPcNm
        {
            get
            {
                return _lblMntPcNm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblMntPcNm = value;
            }
        }

        internal virtual Label lblMntPgId
        {
            get
            {
                return _lblMntPgId;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblMntPgId = value;
            }
        }

        /// <summary>
        /// The numbered pnlHdLine panels share the same accessor pattern. Their numbering is not
        /// contiguous within this class.
        /// </summary>
        internal virtual Panel pnlHdLine_7
        {
            get
            {
                return _pnlHdLine_7;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_7 = value;
            }
        }

        internal virtual Label lblHaitTime
        {
            get
            {
                return _lblHaitTime;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblHaitTime = value;
            }
        }

        internal virtual Label lblHaitYmd
        {
            get
            {
                return _lblHaitYmd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblHaitYmd = value;
            }
        }

        /// <summary>
        /// Generically named labels such as this one are exposed the same way as the named ones.
        /// They carry no extra behaviour here.
        /// </summary>
        internal virtual Label Label6
        {
            get
            {
                return _Label6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label6 = value;
            }
        }

        internal virtual Label Label8
        {
            get
            {
                return _Label8;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label8 = value;
            }
        }

        internal virtual Panel pnlHdLine_6
        {
            get
            {
                return _pnlHdLine_6;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_6 = value;
            }
        }

        internal virtual Label lblGotantou
        {
            get
            {
                return _lblGotantou;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGotantou = value;
            }
        }

        internal virtual Label lblGotantou_Sama
        {
            get
            {
                return _lblGotantou_Sama;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGotantou_Sama = value;
            }
        }

        internal virtual Label lblStartYmd
        {
            get
            {
                return _lblStartYmd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblStartYmd = value;
            }
        }

        internal virtual Label lblGotantou_Title
        {
            get
            {
                return _lblGotantou_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGotantou_Title = value;
            }
        }

        internal virtual Label Label12
        {
            get
            {
                return _Label12;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label12 = value;
            }
        }

        internal virtual Panel pnlHdLine_5
        {
            get
            {
                return _pnlHdLine_5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_5 = value;
            }
        }

        internal virtual Label lblTelNo
        {
            get
            {
                return _lblTelNo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTelNo = value;
            }
        }

        internal virtual Label lblAdr2
        {
            get
            {
                return _lblAdr2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblAdr2 = value;
            }
        }

        internal virtual Label lblAdr1
        {
            get
            {
                return _lblAdr1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblAdr1 = value;
            }
        }

        internal virtual Label lblPostNo
        {
            get
            {
                return _lblPostNo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblPostNo = value;
            }
        }

        internal virtual Label Label10
        {
            get
            {
                return _Label10;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label10 = value;
            }
        }

        internal virtual Label Label13
        {
            get
            {
                return _Label13;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label13 = value;
            }
        }

        internal virtual Panel pnlHdLine_4
        {
            get
            {
                return _pnlHdLine_4;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_4 = value;
            }
        }

        internal virtual Label lblGenbaNm2
        {
            get
            {
                return _lblGenbaNm2;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGenbaNm2 = value;
            }
        }

        internal virtual Label lblGenbaNm1
        {
            get
            {
                return _lblGenbaNm1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGenbaNm1 = value;
            }
        }

        internal virtual Label lblGenbaCd
        {
            get
            {
                return _lblGenbaCd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblGenbaCd = value;
            }
        }

        internal virtual Label Label14
        {
            get
            {
                return _Label14;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label14 = value;
            }
        }

        internal virtual Panel pnlHdLine_3
        {
            get
            {
                return _pnlHdLine_3;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_3 = value;
            }
        }

        /// <summary>
        /// Code and name labels come in pairs, for example lblYukoKigenCd with lblYukoKigenNm. Each
        /// pair gets its own independent property.
        /// </summary>
        internal virtual Label lblYukoKigenCd
        {
            get
            {
                return _lblYukoKigenCd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblYukoKigenCd = value;
            }
        }

        internal virtual Label lblYukoKigenNm
        {
            get
            {
                return _lblYukoKigenNm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblYukoKigenNm = value;
            }
        }

        internal virtual Label lblTorihikiCd
        {
            get
            {
                return _lblTorihikiCd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTorihikiCd = value;
            }
        }

        internal virtual Label lblTorihikiNm
        {
            get
            {
                return _lblTorihikiNm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTorihikiNm = value;
            }
        }

        internal virtual Label lblYukoKigen_Title
        {
            get
            {
                return _lblYukoKigen_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblYukoKigen_Title = value;
            }
        }

        internal virtual Label lblTorihiki_Title
        {
            get
            {
                return _lblTorihiki_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTorihiki_Title = value;
            }
        }

        internal virtual Panel pnlHdLine_1
        {
            get
            {
                return _pnlHdLine_1;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlHdLine_1 = value;
            }
        }

        internal virtual Label lblJyuKakudo
        {
            get
            {
                return _lblJyuKakudo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblJyuKakudo = value;
            }
        }

        internal virtual Label lblJyuKakudo_Title
        {
            get
            {
                return _lblJyuKakudo_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblJyuKakudo_Title = value;
            }
        }

        internal virtual Label lblDenYmd
        {
            get
            {
                return _lblDenYmd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblDenYmd = value;
            }
        }

        internal virtual Panel pnlMitState
        {
            get
            {
                return _pnlMitState;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _pnlMitState = value;
            }
        }

        /// <summary>
        /// The three state buttons use the custom Ctl_ColorRadio type rather than a standard radio
        /// button. The same locked-setter wrapper applies to them.
        /// </summary>
        internal virtual Ctl_ColorRadio radMitState_KariMit
        {
            get
            {
                return _radMitState_KariMit;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _radMitState_KariMit = value;
            }
        }

        internal virtual Ctl_ColorRadio radMitState_Sit
        {
            get
            {
                return _radMitState_Sit;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _radMitState_Sit = value;
            }
        }

        internal virtual Ctl_ColorRadio radMitState_Mit
        {
            get
            {
                return _radMitState_Mit;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _radMitState_Mit = value;
            }
        }

        internal virtual Label lblMitState_Title
        {
            get
            {
                return _lblMitState_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblMitState_Title = value;
            }
        }

        internal virtual Label lblDenYmd_Title
        {
            get
            {
                return _lblDenYmd_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblDenYmd_Title = value;
            }
        }

        internal virtual Label lblNotice
        {
            get
            {
                return _lblNotice;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNotice = value;
            }
        }

        internal virtual Label lblJyuRelayFl
        {
            get
            {
                return _lblJyuRelayFl;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblJyuRelayFl = value;
            }
        }

        internal virtual Label lblNounyuKigenCd
        {
            get
            {
                return _lblNounyuKigenCd;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNounyuKigenCd = value;
            }
        }

        internal virtual Label lblNounyuKigenNm
        {
            get
            {
                return _lblNounyuKigenNm;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNounyuKigenNm = value;
            }
        }

        internal virtual Label lblNounyuKigen_Title
        {
            get
            {
                return _lblNounyuKigen_Title;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblNounyuKigen_Title = value;
            }
        }

        internal virtual Label lblMemo
        {
            get
            {
                return _lblMemo;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblMemo = value;
            }
        }

        internal virtual Label lblTaxProcFl
        {
            get
            {
                return _lblTaxProcFl;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblTaxProcFl = value;
            }
        }

        /// <summary>
        /// Last control property. The AfterBgwKick event plumbing follows it.
        /// </summary>
        internal virtual Label Label5
        {
            get
            {
                return _Label5;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label5 = value;
            }
        }

        /// <summary>
        /// Custom accessors keep the handler chain in AfterBgwKickEvent, which
        /// RaiseEvent_AfterBgwKick reads directly.
        /// </summary>
        public event AfterBgwKickEventHandler AfterBgwKick
        {
            add
            {
                // Delegate.Combine returns the new handler itself when the chain is null, so the
                // first subscription creates the chain. Adding a handler twice makes it run twice.
                AfterBgwKickEvent = (AfterBgwKickEventHandler)Delegate.Combine(AfterBgwKickEvent, value);
            }
            remove
            {
                // Delegate.Remove takes out the last matching occurrence and leaves the chain
                // unchanged if the handler is absent. Removing the only handler sets the chain
                // back to null.
                AfterBgwKickEvent = (AfterBgwKickEventHandler)Delegate.Remove(AfterBgwKickEvent, value);
            }
        }

        /// <summary>
        /// The sender is passed by reference, so a handler can replace it. In a multicast call,
        /// each later handler sees the replacement made by the one before.
        /// </summary>
        public delegate void AfterBgwKickEventHandler(ref object Sender);

        /// <summary>
        /// Fires AfterBgwKick once with this form as the sender. It does nothing when no handler is
        /// attached.
        /// </summary>
        public void RaiseEvent_AfterBgwKick()
        {
            // Copies the chain into a local first, so a handler removed between the null check and
            // the call cannot turn the call into a null invocation.
            var eh = AfterBgwKickEvent;
            if (eh != null)
            {
                // A ref argument needs a variable, so the form is placed in a local. Any sender a
                // handler swaps in is discarded after the call returns.
                object sender = this;
                eh(ref sender);
            }
        }
    }
}

/*
 * Chooses, configures, fills, positions and hides the single editor control that sits over the
 * current cell of the spd1 grid sheet. All four methods share the m_curEditor field and the cursor
 * position in m_curRow and m_curCol. SetEditor picks a control for the field under the cursor and
 * stores it in m_curEditor. EditorUpdateFromCell copies the cell's value into that control,
 * ResizeEditor fits it over the cell, and HideEditor calls CellUpdateFromEditor, hides the control
 * and clears the field. The last three do nothing while m_curEditor is null, so SetEditor has to
 * run first for them to have any effect. Three of the methods catch exceptions and show them in a
 * message box instead of rethrowing.
 */
namespace MiteRio
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Diagnostics;
    using System.Drawing;
    using System.Windows.Forms;

    public partial class FRM_D31_001 : MiteRio.FRM_COM01_001
    {

    /// <summary>
    /// Maps the field under the cursor to one of the shared editor controls and sets that control's
    /// length, format, IME mode, range and side button for this field. One control can serve
    /// several fields, and txtEditorNum alone serves quantity, price, amounts and numbers. A
    /// property that a case does not set therefore keeps whatever value the previous field left on
    /// the control. The only result is the assignment to m_curEditor; the control is neither shown
    /// nor filled here.
    /// </summary>
    private void SetEditor()
    {        
        // Stays empty unless the catch fills it, and the finally block shows a message only when
        // it is non-empty, so normal returns stay silent.
        string ErrMsg = "";
        try
        {
            // Cleared first so that an out-of-range cursor, a field with no case below, or a case
            // whose condition fails all end with no editor selected.
            m_curEditor = null;

            // 範囲外
            if (m_curRow < 0 || m_curCol < 0)
            {
                return;
            }

            int FldIdx = 0;
            int FldCol = 0;
            // Resolves the grid cell to a field: FldIdx receives the FldId of the field at
            // m_curRow/m_curCol, and the switch below is keyed on it.
            SpdComm2.GetSpdFldIdx(ref m_SpdInfo, m_curRow, m_curCol, ref FldIdx, ref FldCol);

            // A ref argument needs a variable, so the sheet is copied into a local and written
            // back to spd1_Main after the call. This keeps spd1_Main in step if the callee
            // reassigns it, and the same copy, call and copy-back pattern repeats for every
            // SpdComm call in this file.
            FarPoint.Win.Spread.SheetView sheet = spd1_Main;
            bool EditableFl = SpdComm.GetCellState_Editable(ref sheet, m_curRow, m_curCol);
            spd1_Main = sheet;

            // Rounds the row down to a multiple of DanSuu, the first row of its block of grid
            // rows; with DanSuu 2, row 5 gives 4. Adding a field's Dan offset to RowNo reaches
            // that field's row in the same block, and Retu gives its column.
            int RowNo = m_curRow - (m_curRow % m_SpdInfo.DanSuu);
            string DenkuKbn = "";
            int DenkuCd = 0;
            string SiireMae_Cd = "";
            string HinsyuCd = "";
            sheet = spd1_Main;
            // DenkuKbn, DenkuCd and HinsyuCd are read once here because several cases below depend
            // on them: the spd_Tek_Nm button, the narrowing of the spd_Denku list, and the
            // spd_Hinsyu visibility.
            DenkuKbn = SpdComm.GetCellValue_String(ref sheet, RowNo + m_SpdInfo.Fld[(int)FldId.spd_Denku_P].Dan, m_SpdInfo.Fld[(int)FldId.spd_Denku_P].Retu);
            spd1_Main = sheet;
            sheet = spd1_Main;
            DenkuCd = SpdComm.GetCellValue_Integer(ref sheet, RowNo + m_SpdInfo.Fld[(int)FldId.spd_DenkuCd].Dan, m_SpdInfo.Fld[(int)FldId.spd_DenkuCd].Retu);
            spd1_Main = sheet;
            sheet = spd1_Main;
            SiireMae_Cd = SpdComm.GetCellValue_String(ref sheet, RowNo + m_SpdInfo.Fld[(int)FldId.spd_Tek_Cd].Dan, m_SpdInfo.Fld[(int)FldId.spd_Tek_Cd].Retu);
            spd1_Main = sheet;
            sheet = spd1_Main;
            HinsyuCd = SpdComm.GetCellValue_String(ref sheet, RowNo + m_SpdInfo.Fld[(int)FldId.spd_Hinsyu_P].Dan, m_SpdInfo.Fld[(int)FldId.spd_Hinsyu_P].Retu);
            spd1_Main = sheet;

            // Most cases assign m_curEditor only when the cell is editable. spd_Tek_Cd and
            // spd_Hin_Cd depend instead on the field being both IsYuko and IsDisp, so they can
            // open an editor on a locked cell.
            switch (FldIdx)
            {
                // 入出力No.
                case (int)FldId.spd_DenNo:
                    {
                        // A non-editable spd_DenNo cell gets no editor at all. An editable one
                        // gets up to 9 right-aligned characters with no spaces, IME disabled, and
                        // the side button shown and enabled.
                        if (EditableFl == true)
                        {
                            txtEditorStr_Cd.MaxLength = 9;
                            txtEditorStr_Cd.ContentAlignment = ContentAlignment.MiddleRight;
                            txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
                            txtEditorStr_Cd.Format = FK01.gusrEditerCharSet_DenNo.Format;
                            txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable;
                            txtEditorStr_Cd.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways;
                            txtEditorStr_Cd.ReadOnly = false;
                            txtEditorStr_Cd.SideButtons[0].Enabled = true;
                            m_curEditor = txtEditorStr_Cd;
                        }
                        break;
                    }
                // 伝区
                case (int)FldId.spd_Denku:
                    {
                        if (EditableFl == true)
                        {
                            // The list is first adjusted for m_Target.GENKAKE_FL. When the row
                            // already has a non-zero DenkuCd, every item whose Tag is not 110,
                            // 120, 111 or 121 is then hidden, leaving at most those four choices.
                            // This loop only hides items and never sets Visible back to true.
                            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL);
                            if (DenkuCd != 0)
                            {                              
                                foreach (GrapeCity.Win.Editors.ListItem Lit in cboEditor_Denku.Items)
                                {
                                    // The Tag is converted with the Visual Basic Conversions
                                    // helper so it can be compared as a string against the four
                                    // codes.
                                    string tag = Conversions.ToString(Lit.Tag);
                                    switch (tag)
                                    {
                                        case "110":
                                        case "120":
                                        case "111":
                                        case "121":
                                            break;
                                        default:
                                            {
                                                Lit.Visible = false;
                                                break;
                                            }
                                    }
                                }

                            }
                            m_curEditor = cboEditor_Denku;
                        }
                        break;
                    }
                // 入科
                case (int)FldId.spd_Nyuuka:
                    {
                        // The spd_Nyuuka combo needs no setup here; EditorUpdateFromCell later
                        // sets its selection from the spd_Shoyou_Cnt_P field.
                        if (EditableFl == true)
                        {
                            m_curEditor = cboEditor_Nyuuka;
                        }
                        break;
                    }
                // 摘要コード
                case (int)FldId.spd_Tek_Cd:
                    {
                        // Set up whenever the field is enabled and displayed. EditableFl only
                        // chooses between an editable box with its side button and a read-only box
                        // with the button hidden, so the code can still be seen on a locked row.
                        if (m_SpdInfo.Fld[(int)FldId.spd_Tek_Cd].IsYuko && m_SpdInfo.Fld[(int)FldId.spd_Tek_Cd].IsDisp)
                        {
                            {
                                // コードは数値のみ。先頭ゼロ有り。
                                txtEditorStr_Cd.MaxLength = 14;
                                txtEditorStr_Cd.ContentAlignment = ContentAlignment.MiddleLeft;
                                txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
                                txtEditorStr_Cd.Format = FK01.gusrEditerCharSet_MstCd.Format;
                                txtEditorStr_Cd.ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode;
                                if (EditableFl == true)
                                {
                                    txtEditorStr_Cd.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways;
                                    txtEditorStr_Cd.ReadOnly = false;
                                }
                                else
                                {
                                    // ボタン消去
                                    txtEditorStr_Cd.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                                    txtEditorStr_Cd.ReadOnly = true;
                                }
                                m_curEditor = txtEditorStr_Cd;
                            }
                        }
                        break;
                    }
                // 摘要名
                case (int)FldId.spd_Tek_Nm:
                    {
                        // Allows 40 characters with spaces and a Hiragana IME. The side button
                        // appears only when the row's DenkuKbn is exactly "190"; any other value,
                        // including an empty cell, hides it.
                        if (EditableFl == true)
                        {
                            txtEditorStr_Nm.MaxLength = 40;
                            txtEditorStr_Nm.ContentAlignment = ContentAlignment.MiddleLeft;
                            txtEditorStr_Nm.Format = "";
                            txtEditorStr_Nm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both;
                            txtEditorStr_Nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
                            if (DenkuKbn == "190")
                            {
                                txtEditorStr_Nm.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways;
                            }
                            else
                            {
                                txtEditorStr_Nm.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                            }
                            txtEditorStr_Nm.ReadOnly = false;
                            m_curEditor = txtEditorStr_Nm;
                            break;
                        }
                        break;
                    }
                case (int)FldId.spd_Hin_Cd:
                    {
                        // Reuses txtEditorStr_Nm with a 10-character limit, but the box is always
                        // read-only with its side button shown and enabled. Typing is blocked
                        // while the button stays usable, and EditableFl plays no part in this
                        // case.
                        if (m_SpdInfo.Fld[(int)FldId.spd_Hin_Cd].IsYuko && m_SpdInfo.Fld[(int)FldId.spd_Hin_Cd].IsDisp)
                        {
                            {
                                txtEditorStr_Nm.MaxLength = 10;
                                txtEditorStr_Nm.ContentAlignment = ContentAlignment.MiddleLeft;
                                txtEditorStr_Nm.Format = "";
                                txtEditorStr_Nm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both;
                                txtEditorStr_Nm.ImeMode = System.Windows.Forms.ImeMode.Disable;
                                txtEditorStr_Nm.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways;
                                txtEditorStr_Nm.ReadOnly = true;
                                txtEditorStr_Nm.SideButtons[0].Enabled = true;
                                m_curEditor = txtEditorStr_Nm;
                            }
                        }
                        break;
                    }
                // 数量
                case (int)FldId.spd_HinSuu:
                    {
                        // Bounds of seven nines match the 7 passed to SetInputFields. The decimal
                        // digits for both input and display come from FK01.gKetaSUR_SYOSU_DISP.
                        if (EditableFl == true)
                        {
                            txtEditorNum.MinValue = -9999999L;
                            txtEditorNum.MaxValue = 9999999L;
                            txtEditorNum.SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "");
                            txtEditorNum.SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",");
                            txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                            txtEditorNum.ReadOnly = false;
                            m_curEditor = txtEditorNum;
                        }
                        break;
                    }
                // 単位
                case (int)FldId.spd_Tanni:
                    {
                        // Only the IME mode is set, here to Hiragana; the items in the unit list
                        // are left as they are.
                        if (EditableFl == true)
                        {
                            // 単位は漢字可
                            cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
                            m_curEditor = cboEditor_Tani;
                        }
                        break;
                    }
                // 品種
                case (int)FldId.spd_Hinsyu:
                    // Item visibility is rebuilt on each call. An item stays visible when its
                    // m_Hinsyu entry has SIYO_KBN SiyoOn, or when its code equals the row's
                    // current HinsyuCd. A code that is no longer in use therefore still shows for
                    // a row that already holds it.
                    if (EditableFl == true)
                    {
                        FKDef.genmJisyaTasyaFl genmJisyaTasyaFl = default;
                        {
                            sheet = spd1_Main;
                            // spd_JiyaTasyaFl is read as an integer and cast to genmJisyaTasyaFl;
                            // its value decides whether the second pass below runs.
                            genmJisyaTasyaFl = (FKDef.genmJisyaTasyaFl)SpdComm.GetCellValue_Integer(ref sheet, RowNo + m_SpdInfo.Fld[(int)FldId.spd_JiyaTasyaFl].Dan, m_SpdInfo.Fld[(int)FldId.spd_JiyaTasyaFl].Retu);
                            spd1_Main = sheet;
                        }

                        foreach (GrapeCity.Win.Editors.ListItem Lit in cboEditor_Hinsyu.Items)
                        {
                            // Each item's Tag is looked up in m_Hinsyu, and the entry found there
                            // decides the item's visibility.
                            long Idx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, Conversions.ToString(Lit.Tag), 0);
                            if ((FKDef.genmHinSyuSiyo)m_Hinsyu[Idx].SIYO_KBN == FKDef.genmHinSyuSiyo.SiyoOn)
                            {
                                Lit.Visible = true;
                            }
                            else if (m_Hinsyu[Idx].HIN_SYU_CD == HinsyuCd)
                            {
                                Lit.Visible = true;
                            }
                            else
                            {
                                Lit.Visible = false;
                            }
                        }

                        // 製品以外は実際以外の表示無し
                        if (genmJisyaTasyaFl != FKDef.genmJisyaTasyaFl.Tasya)
                        {
                            // For any flag other than Tasya, items whose HIN_SYU_BNR is 101 or
                            // more are hidden even if the first pass showed them, including the
                            // row's own code. A value of 100 stays and 101 is hidden.
                            foreach (GrapeCity.Win.Editors.ListItem Lit in cboEditor_Hinsyu.Items)
                            {
                                string Tag = Conversions.ToString(Lit.Tag);
                                long Idx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, Tag, 0);
                                if ((int)m_Hinsyu[Idx].HIN_SYU_BNR >= 101)
                                {
                                    Lit.Visible = false;
                                }
                            }
                        }

                        m_curEditor = cboEditor_Hinsyu;
                    }
                    break;
                // 納品書発行日
                case (int)FldId.spd_NouhinSyoHakDt:
                // Both date fields share txtEditorYmd, which gets no per-field setup.
                case (int)FldId.spd_YoteiDt:
                    if (EditableFl == true)
                    {
                        m_curEditor = txtEditorYmd;
                    }
                    break;
                // 納品書No.
                case (int)FldId.spd_NouhinSyoNo:
                    if (EditableFl == true)
                    {
                        // Four digits with no decimals and bounds of ±9999; spd_GyouNo below uses
                        // identical settings.
                        txtEditorNum.MinValue = -9999L;
                        txtEditorNum.MaxValue = 9999L;
                        txtEditorNum.SetInputFields(4, 0, "");
                        txtEditorNum.SetDisplayFields(0, ",");
                        txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                        txtEditorNum.ReadOnly = false;
                        m_curEditor = txtEditorNum;
                    }
                    break;

                case (int)FldId.spd_GyouNo:
                    if (EditableFl == true)
                    {
                        txtEditorNum.MinValue = -9999L;
                        txtEditorNum.MaxValue = 9999L;
                        txtEditorNum.SetInputFields(4, 0, "");
                        txtEditorNum.SetDisplayFields(0, ",");
                        txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                        txtEditorNum.ReadOnly = false;
                        m_curEditor = txtEditorNum;
                    }
                    break;
                // 単価
                case (int)FldId.spd_Tanka:
                    if (EditableFl == true)
                    {
                        // Nine digits with decimals taken from FK01.gKetaTANKA_SYOSU_DISP. This is
                        // the only numeric field in the switch whose side button is shown.
                        txtEditorNum.MinValue = -999999999L;
                        txtEditorNum.MaxValue = 999999999L;
                        txtEditorNum.SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "");
                        txtEditorNum.SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",");
                        txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways;
                        txtEditorNum.ReadOnly = false;
                        m_curEditor = txtEditorNum;

                    }
                    break;
                // 金額
                case (int)FldId.spd_Kingaku:
                    if (EditableFl == true)
                    {
                        // Eleven nines exceed the int range, so the bounds are decimal literals,
                        // and no decimal digits are allowed. spd_TegataFukumu uses the same
                        // settings.
                        txtEditorNum.MinValue = -99999999999m;
                        txtEditorNum.MaxValue = 99999999999m;
                        txtEditorNum.SetInputFields(11, 0, "");
                        txtEditorNum.SetDisplayFields(0, ",");
                        txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                        txtEditorNum.ReadOnly = false;
                        m_curEditor = txtEditorNum;
                    }
                    break;
                case (int)FldId.spd_SeikyuusyoKingaku:
                    if (EditableFl == true)
                    {
                        // Same digits and decimals as spd_Tanka, but with the side button hidden.
                        txtEditorNum.MinValue = -999999999L;
                        txtEditorNum.MaxValue = 999999999L;
                        txtEditorNum.SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "");
                        txtEditorNum.SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",");
                        txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                        txtEditorNum.ReadOnly = false;
                        m_curEditor = txtEditorNum;

                    }
                    break;
                case (int)FldId.spd_TegataFukumu:
                    if (EditableFl == true)
                    {
                        txtEditorNum.MinValue = -99999999999m;
                        txtEditorNum.MaxValue = 99999999999m;
                        txtEditorNum.SetInputFields(11, 0, "");
                        txtEditorNum.SetDisplayFields(0, ",");
                        txtEditorNum.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                        txtEditorNum.ReadOnly = false;
                        m_curEditor = txtEditorNum;
                    }
                    break;

                case (int)FldId.spd_Bikou:
                    if (EditableFl == true)
                    {
                        // Same setup as spd_Tek_Nm, except that the side button is always hidden
                        // whatever DenkuKbn holds.
                        txtEditorStr_Nm.MaxLength = 40;
                        txtEditorStr_Nm.ContentAlignment = ContentAlignment.MiddleLeft;
                        txtEditorStr_Nm.Format = "";
                        txtEditorStr_Nm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both;
                        txtEditorStr_Nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana;
                        txtEditorStr_Nm.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                        txtEditorStr_Nm.ReadOnly = false;
                        m_curEditor = txtEditorStr_Nm;
                    }
                    break;

                case (int)FldId.spd_Kazei:
                    if (EditableFl == true)
                    {
                        m_curEditor = cboEditor_Kazei;
                    }
                    break;
            }

            // For either text editor, if the chosen case left the first side button visible, the
            // control's drop-down is allowed to accept drops. The Count check keeps SideButtons[0]
            // from being read on a control with no buttons. When the button is hidden, AllowDrop
            // is not touched here and keeps its earlier value.
            if ((object)m_curEditor == (object)this.txtEditorStr_Cd || (object)m_curEditor == (object)this.txtEditorStr_Nm)
            {
                if (((Ctl_GcColorText)m_curEditor).SideButtons.Count > 0)
                {
                    if (((Ctl_GcColorText)m_curEditor).SideButtons[0].Visible != GrapeCity.Win.Editors.ButtonVisibility.NotShown)
                    {
                        ((Ctl_GcColorText)m_curEditor).DropDown.AllowDrop = true;
                    }
                }
            }            

            // TAG
            if (m_curEditor != null)
            {
                // Records on the control which field it was configured for; this is skipped when
                // no editor was chosen.
                m_curEditor.Tag = FldIdx;
            }
            return;
        }
        catch (Exception ex)
        {
            // SetProjectError and ClearProjectError keep the Visual Basic Err object in step with
            // the caught exception. The error is then reported only through ErrMsg.
            ProjectData.SetProjectError(ex);
            // GetFrame(0) is this method's own frame, so the message gives the declaring type and
            // the method name after the exception text.
            StackFrame st = new StackTrace().GetFrame(0);
            ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            ProjectData.ClearProjectError();
        }
        finally
        {
            // Runs after both the normal return and the catch. Only a caught exception leaves
            // ErrMsg non-empty and brings up the warning box titled C_GAMEN_NAME.
            if (Operators.CompareString(ErrMsg, "", false) != 0)
            {
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }

    /// <summary>
    /// Copies the current cell's value into m_curEditor, choosing how by the control's type, then
    /// sets the control's Modified flag to false. After this, the flag reflects only changes made
    /// in the editor. For most combo fields the cell under the cursor is not read; a related field
    /// is looked up and turned into a list index instead.
    /// </summary>
    private void EditorUpdateFromCell()
    {
        int FldIdx = default;
        int FldCol = default;
        string ErrMsg = "";
        // KumiSet is reused as a scratch integer: it holds the combined sign for amounts and the
        // list index for several combos.
        int KumiSet = 0;
        try
        {
            // With no editor chosen there is nothing to fill, and the four Initialize calls at the
            // end are skipped as well.
            if (m_curEditor == null)
            {
                return;
            }

            SpdComm2.GetSpdFldIdx(ref m_SpdInfo, m_curRow, m_curCol, ref FldIdx, ref FldCol);
                FarPoint.Win.Spread.SheetView sheet = spd1_Main;
                string DenkuCd = SpdComm.GetCellValue_String(ref sheet, FldCol + m_SpdInfo.Fld[(int)FldId.spd_Denku_P].Dan, m_SpdInfo.Fld[(int)FldId.spd_Denku_P].Retu);
                spd1_Main = sheet;
                // DenkuIdx, the position of the spd_Denku_P value in m_DenkuSir, feeds both the
                // sign rules for numbers and the selected index of the spd_Denku combo.
                var DenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, DenkuCd);

                // The branch is chosen by the control's runtime type, so each text editor takes
                // the same path whatever field it serves.
                if (m_curEditor is Ctl_GcColorText)
                {
                    {
                        // cell -> editor
                        Ctl_GcColorText InsText = (Ctl_GcColorText)m_curEditor;
                        sheet = spd1_Main;
                        InsText.Text = SpdComm.GetCellValue_String(ref sheet, m_curRow, m_curCol);
                        spd1_Main = sheet;

                        // Is M odified Rreset
                        InsText.Modified = false;
                    }
                }
                else if (m_curEditor is Ctl_GcColorNum)
                {
                    {
                        sheet = spd1_Main;
                        decimal Num = SpdComm.GetCellValue_Decimal(ref sheet, m_curRow, m_curCol);
                        spd1_Main = sheet;

                        GrapeCity.Win.Editors.ValueSignControl ValueSign = GrapeCity.Win.Editors.ValueSignControl.NoControl;
                        // Sign control applies only when m_SirNew.DEN_NO is not 999999999;
                        // otherwise ValueSign stays NoControl for every field.
                        if (m_SirNew.DEN_NO != 999999999)
                        {
                            switch (FldIdx)
                            {
                                // 数量
                                case (int)FldId.spd_HinSuu:
                                    {
                                        // Quantity is forced negative when the entry's SUR_FUGO is
                                        // -1 and the cell holds zero or less. With SUR_FUGO -1,
                                        // the values -5 and 0 give Negative and 5 gives NoControl;
                                        // any other SUR_FUGO always gives NoControl.
                                        if (m_DenkuSir[DenkuIdx].SUR_FUGO == -1 & decimal.Compare(Num, 0m) <= 0)
                                        {
                                            ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative;
                                        }
                                        else
                                        {
                                            ValueSign = GrapeCity.Win.Editors.ValueSignControl.NoControl;
                                        }
                                        break;
                                    }
                                // 単価
                                case (int)FldId.spd_Tanka:
                                    {
                                        // The same rule applies to the price, using TANKA_FUGO.
                                        if (m_DenkuSir[DenkuIdx].TANKA_FUGO == -1 & decimal.Compare(Num, 0m) <= 0)
                                        {
                                            ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative;
                                        }
                                        else
                                        {
                                            ValueSign = GrapeCity.Win.Editors.ValueSignControl.NoControl;
                                        }
                                        break;
                                    }
                                // 金額
                                case (int)FldId.spd_Kingaku:
                                    {
                                        // The amount sign is the product of the quantity and price
                                        // signs, and KNG_FUGO is used only when that product is 0.
                                        // For example, -1 and 1 give -1, -1 and -1 give 1, and a 0
                                        // in either falls back to KNG_FUGO. Because of checked, an
                                        // overflowing product throws, and the catch reports it.
                                        KumiSet = checked(m_DenkuSir[DenkuIdx].SUR_FUGO * m_DenkuSir[DenkuIdx].TANKA_FUGO);
                                        if (KumiSet == 0)
                                        {
                                            KumiSet = m_DenkuSir[DenkuIdx].KNG_FUGO;
                                        }
                                        if (KumiSet == -1 & decimal.Compare(Num, 0m) <= 0)
                                        {
                                            ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative;
                                        }
                                        else
                                        {
                                            ValueSign = GrapeCity.Win.Editors.ValueSignControl.NoControl;
                                        }

                                        break;
                                    }
                            }

                        }

                        // Fields outside the three cases get NoControl, and so does every field
                        // when the sign block is skipped.
                        Ctl_GcColorNum InsNum = (Ctl_GcColorNum)m_curEditor;
                        InsNum.ValueSign = ValueSign;
                        InsNum.Value = Num;

                        // Is M odified Rreset
                        InsNum.Modified = false;
                    }
                }
                else if (m_curEditor is Ctl_GcColorDate)
                {
                    Ctl_GcColorDate InsDate = (Ctl_GcColorDate)m_curEditor;
                    sheet = spd1_Main;
                    // The date is read as text through GetCellValue_Date and assigned to the
                    // editor's Text property.
                    InsDate.Text = SpdComm.GetCellValue_Date(ref sheet, m_curRow, m_curCol);
                    spd1_Main = sheet;
                    // Is M odified Rreset
                    InsDate.Modified = false;
                }
                else if (m_curEditor is Ctl_GcColorCombo)
                {
                    // spd_Tek_Cd, spd_Tek_Nm, spd_Hin_Cd and spd_HinSuu are listed but do nothing.
                    // Those fields, and any unlisted field, leave the combo and its Modified flag
                    // untouched.
                    switch (FldIdx)
                    {
                        case (int)FldId.spd_Tek_Cd:
                        case (int)FldId.spd_Tek_Nm:
                        case (int)FldId.spd_Hin_Cd:
                        case (int)FldId.spd_HinSuu:
                            {
                                break;
                            }
                        // Cell -> cmb
                        case (int)FldId.spd_Denku:
                            {
                                // The position in m_DenkuSir is used directly as SelectedIndex, so
                                // the combo items must be in the same order as m_DenkuSir.
                                KumiSet = DenkuIdx;
                                Ctl_GcColorCombo RefCbo = (Ctl_GcColorCombo)m_curEditor;
                                RefCbo.SelectedIndex = KumiSet;

                                // Is M odified Rreset
                                RefCbo.Modified = false;
                                break;
                            }
                        case (int)FldId.spd_SyouhinNm:
                            {
                                Ctl_GcColorCombo InsCbo = (Ctl_GcColorCombo)m_curEditor;
                                sheet = spd1_Main;
                                // The name combo takes the cell's text through Text instead of
                                // having an index chosen; spd_Tanni below does the same.
                                InsCbo.Text = SpdComm.GetCellValue_String(ref sheet, m_curRow, m_curCol);
                                spd1_Main = sheet;

                                // Is M odified Rreset
                                InsCbo.Modified = false;
                                break;
                            }
                        // Cell -> cmb
                        case (int)FldId.spd_Nyuuka:
                            {
                                sheet = spd1_Main;
                                // The index comes from the spd_Shoyou_Cnt_P field, not from the
                                // cell under the cursor, and is then shifted down by one: a stored
                                // 2 selects index 1.
                                KumiSet = SpdComm.GetCellValue_Integer(ref sheet, FldCol + m_SpdInfo.Fld[(int)FldId.spd_Shoyou_Cnt_P].Dan, m_SpdInfo.Fld[(int)FldId.spd_Shoyou_Cnt_P].Retu);
                                spd1_Main = sheet;
                                KumiSet = checked(KumiSet - 1);   // 0-1     1-0
                                Ctl_GcColorCombo RefCbo = (Ctl_GcColorCombo)m_curEditor;

                                // 値設定時のイベント無通過
                                m_bEventPass_cboNyuukaFl = true;
                                // The flag is raised only around this assignment and dropped
                                // straight after, so later selection changes by the user are not
                                // marked.
                                RefCbo.SelectedIndex = KumiSet;
                                m_bEventPass_cboNyuukaFl = false;

                                // Is M odified Rreset
                                RefCbo.Modified = false;
                                break;
                            }
                        case (int)FldId.spd_Tanni:
                            {
                                Ctl_GcColorCombo InsCbo = (Ctl_GcColorCombo)m_curEditor;
                                sheet = spd1_Main;
                                InsCbo.Text = SpdComm.GetCellValue_String(ref sheet, m_curRow, m_curCol);
                                spd1_Main = sheet;

                                // Is M odified Rreset
                                InsCbo.Modified = false;
                                break;
                            }
                        // cell -> cmb
                        case (int)FldId.spd_Hinsyu:
                            {
                                sheet = spd1_Main;
                                string Hinsyu = SpdComm.GetCellValue_String(ref sheet, FldCol + m_SpdInfo.Fld[(int)FldId.spd_Hinsyu_P].Dan, m_SpdInfo.Fld[(int)FldId.spd_Hinsyu_P].Retu);
                                spd1_Main = sheet;
                                // The code from spd_Hinsyu_P becomes its index in m_Hinsyu, and
                                // that index is used as SelectedIndex. The combo items must
                                // therefore follow m_Hinsyu's order.
                                KumiSet = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, Hinsyu, 0);
                                Ctl_GcColorCombo RefCbo = (Ctl_GcColorCombo)m_curEditor;
                                RefCbo.SelectedIndex = KumiSet;

                                // Is M odified Rreset
                                RefCbo.Modified = false;
                                break;
                            }
                        case (int)FldId.spd_Kazei:
                            {
                                sheet = spd1_Main;
                                string Val = SpdComm.GetCellValue_String(ref sheet, FldCol + m_SpdInfo.Fld[(int)FldId.spd_ZeiKbn].Dan, m_SpdInfo.Fld[(int)FldId.spd_ZeiKbn].Retu);
                                spd1_Main = sheet;
                                // The spd_ZeiKbn value is turned into an index in m_KazeiSir in
                                // the same way.
                                KumiSet = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, Val);
                                Ctl_GcColorCombo RefCbo = (Ctl_GcColorCombo)m_curEditor;
                                RefCbo.SelectedIndex = KumiSet;

                                // Is M odified Rreset
                                RefCbo.Modified = false;
                                break;
                            }
                    }
                }

                // After an editor of any type has been loaded, the four m_MeisaiInput_* holders
                // are reset through their Initialize calls.
                m_MeisaiInput_HLineNo.Initialize();
                m_MeisaiInput_Hin.Initialize();
                m_MeisaiInput_Souko.Initialize();
                m_MeisaiInput_JLineNo.Initialize();

                return;
            }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            StackFrame st = new StackTrace().GetFrame(0);
            // Reported in the same way as in SetEditor: the exception text, then this method's
            // declaring type and name.
            ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            ProjectData.ClearProjectError();
        }
        finally
        {
            if (Operators.CompareString(ErrMsg, "", false) != 0)
            {
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }

    /// <summary>
    /// Places m_curEditor inside the current cell with a 2-pixel margin on every side. A cell
    /// rectangle that ends up 100 by 20 at (50, 30) after the offset gives an editor 96 by 16 at
    /// (52, 32). The method has no error handler, so exceptions reach the caller, and it does
    /// nothing when no editor is set.
    /// </summary>
    private void ResizeEditor()
    {
        Rectangle RecTarget = default;

        if (m_curEditor != null)
        {
            // The spread and the sheet are both passed by ref, so both are copied into locals and
            // written back after the call.
            FarPoint.Win.Spread.FpSpread spread = spd1;
            FarPoint.Win.Spread.SheetView sheet = spd1_Main;
            Rectangle rec = SpdComm.GetCellRectangle(ref spread, ref sheet, m_curRow, m_curCol);
            // The editors sit inside the grid, so the rectangle goes back from the grid's container into the grid.
            rec.Offset(-spd1.Left, -spd1.Top);
            spd1_Main = sheet;
            spd1 = spread;
            RecTarget = rec;
            System.Windows.Forms.Control editor = m_curEditor;
            // The checked arithmetic throws OverflowException instead of wrapping.
            editor.Width = checked(RecTarget.Width - 4);
            editor.Height = checked(RecTarget.Height - 4);
            editor.Left = checked(RecTarget.Left + 2);
            editor.Top = checked(RecTarget.Top + 2);
        }
    }

    /// <summary>
    /// Closes the active editor. CellUpdateFromEditor runs first while m_curEditor still points at
    /// the control, and then the control is hidden and the field cleared. PI_SpdFocus defaults to
    /// true, which returns focus to spd1; passing false leaves focus where it is.
    /// </summary>
    private void HideEditor(bool PI_SpdFocus = true)
    {
        string ErrMsg = "";
        try
        {
            if (m_curEditor == null)
            {
                return;
            }
            // If this call or Hide throws, the catch reports the error and m_curEditor keeps its
            // value, so the editor still counts as active.
            CellUpdateFromEditor(null);

            m_curEditor.Hide();
            if (PI_SpdFocus == true)
            {
                spd1.Focus();
            }
            // Cleared last, which makes a second HideEditor call return at once.
            m_curEditor = null;
            return;
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            StackFrame st = new StackTrace().GetFrame(0);
            // Reported in the same way as in the other two methods, naming this method.
            ErrMsg = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
            ProjectData.ClearProjectError();
        }
        finally
        {
            if (Operators.CompareString(ErrMsg, "", false) != 0)
            {
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }

    }
}

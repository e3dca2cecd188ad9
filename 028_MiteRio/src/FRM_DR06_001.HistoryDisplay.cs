/*
 * Shows one saved entry of `m_Rireki` (the one at `m_nRirekiPos`) on the form and compares two
 * entries field by field. `RefreshRireki` does the display work: it fills the header labels, calls
 * `SetZeiKbnText` for the three classification labels, and hands the body lines to
 * `SetSpdFromList`. It then formats the totals through `SetNumericLabelText` and bolds the
 * navigation buttons that can still move. `CompareDataList` walks the header fields and then each
 * body line in step, and reports equal (0), different (50) or failed (-255). `ShowSansyoForJyuNo`
 * turns a list of order records into a lookup grid and returns the row the user picks through
 * `PO_SelIdx`. Every method catches its own exceptions: some return the text through `PO_ErrMsg`,
 * and `ShowSansyoForJyuNo` shows it in a message box.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace MiteRio;

public partial class FRM_DR06_001 : FRM_COM01_001
{
    /// <summary>
    /// Returns 0 only when every listed header field matches and the two `Bd` lists have the same
    /// count with every listed line field matching at the same index. The first difference returns
    /// 50, and an exception returns -255 with `PO_ErrMsg` set. `CompareString` with `TextCompare`
    /// false is a binary compare, so case and width differences count. Under VB string rules a null
    /// field and an empty one compare equal.
    /// </summary>
    private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
    {
        // 50 is the default because the loop below leaves by `break` on a line mismatch, and only
        // a loop that runs past the last line overwrites it with 0.
        int result = 50;
        try
        {
            PO_ErrMsg = "";
            if (Operators.CompareString(PI_OneHd1.JYU_NO, PI_OneHd2.JYU_NO, TextCompare: false) != 0)
            {
                return 50;
            }
            if (Operators.CompareString(PI_OneHd1.DEN_YMD, PI_OneHd2.DEN_YMD, TextCompare: false) != 0)
            {
                return 50;
            }
            if (Operators.CompareString(PI_OneHd1.START_YMD, PI_OneHd2.START_YMD, TextCompare: false) != 0)
            {
                return 50;
            }
            if (Operators.CompareString(PI_OneHd1.HAIT_YMD, PI_OneHd2.HAIT_YMD, TextCompare: false) != 0)
            {
                return 50;
            }
            if (Operators.CompareString(PI_OneHd1.HAIT_TIME, PI_OneHd2.HAIT_TIME, TextCompare: false) != 0)
            {
                return 50;
            }

            if (PI_OneHd1.SIME_YMD_FL != PI_OneHd2.SIME_YMD_FL)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.SIME_YMD_FIRST, PI_OneHd2.SIME_YMD_FIRST,
                    TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TOKSK_NM1, PI_OneHd2.TOKSK_NM1, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TOKSK_NM2, PI_OneHd2.TOKSK_NM2, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.GENBA_CD, PI_OneHd2.GENBA_CD, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.GENBA_NM1, PI_OneHd2.GENBA_NM1, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.GENBA_NM2, PI_OneHd2.GENBA_NM2, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.POST_NO, PI_OneHd2.POST_NO, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.ADR1, PI_OneHd2.ADR1, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.ADR2, PI_OneHd2.ADR2, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TELNO, PI_OneHd2.TELNO, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.GOTANTOU_CD, PI_OneHd2.GOTANTOU_CD, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.GOTANTOU, PI_OneHd2.GOTANTOU, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TOKSK_TNO, PI_OneHd2.TOKSK_TNO, TextCompare: false) != 0)
            {
                return 50;
            }

            if (PI_OneHd1.GENKAKE_FL != PI_OneHd2.GENKAKE_FL)
            {
                return 50;
            }

            if (PI_OneHd1.SIME_TYPE != PI_OneHd2.SIME_TYPE)
            {
                return 50;
            }

            if (PI_OneHd1.TAX_PROC_FL != PI_OneHd2.TAX_PROC_FL)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TAN_CD, PI_OneHd2.TAN_CD, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.JIGYOU_CD, PI_OneHd2.JIGYOU_CD, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.UNSO_TAN_CD, PI_OneHd2.UNSO_TAN_CD, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.KENMEI, PI_OneHd2.KENMEI, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TEKI_CD, PI_OneHd2.TEKI_CD, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.TEKI_NM, PI_OneHd2.TEKI_NM, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.MEMO, PI_OneHd2.MEMO, TextCompare: false) != 0)
            {
                return 50;
            }

            if (Operators.CompareString(PI_OneHd1.FILE_PATH, PI_OneHd2.FILE_PATH, TextCompare: false) != 0)
            {
                return 50;
            }

            if (PI_OneHd1.ArariGak != PI_OneHd2.ArariGak)
            {
                return 50;
            }

            if (PI_OneHd1.ArariRit != PI_OneHd2.ArariRit)
            {
                return 50;
            }

            if (PI_OneHd1.Rental_Sum != PI_OneHd2.Rental_Sum)
            {
                return 50;
            }

            if (PI_OneHd1.Other_Sum != PI_OneHd2.Other_Sum)
            {
                return 50;
            }

            if (PI_OneHd1.Kihon_Sum != PI_OneHd2.Kihon_Sum)
            {
                return 50;
            }

            if (PI_OneHd1.ZEIOFF_Sum != PI_OneHd2.ZEIOFF_Sum)
            {
                return 50;
            }

            if (PI_OneHd1.ZEI_Denpyo != PI_OneHd2.ZEI_Denpyo)
            {
                return 50;
            }

            if (PI_OneHd1.GokeiKin != PI_OneHd2.GokeiKin)
            {
                return 50;
            }

            // The counts are checked before the loop so that indexing `PI_OneHd2.Bd[i]` with the
            // first list's indexes stays in range.
            if (PI_OneHd1.Bd.Count != PI_OneHd2.Bd.Count)
            {
                return 50;
            }

            // With an empty `Bd`, `lastLine` is -1, the first test fails at once and the result is
            // 0, so two headers with equal fields and no lines count as equal.
            int lastLine = PI_OneHd1.Bd.Count - 1;
            int i = 0;
            // Each `break` in the field checks exits with `result` still 50. Only when `i` passes
            // `lastLine` does control reach the line that sets 0.
            while (true)
            {
                if (i <= lastLine)
                {
                    if (PI_OneHd1.Bd[i].LINE_NO != PI_OneHd2.Bd[i].LINE_NO)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].DENKU_CD, PI_OneHd2.Bd[i].DENKU_CD,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].SYUKKA_FL != PI_OneHd2.Bd[i].SYUKKA_FL)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HIN_CD, PI_OneHd2.Bd[i].HIN_CD,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HIN_NM1, PI_OneHd2.Bd[i].HIN_NM1,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].KIKAKU, PI_OneHd2.Bd[i].KIKAKU, TextCompare: false) !=
                        0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].SOUKO_CD, PI_OneHd2.Bd[i].SOUKO_CD,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].SUR != PI_OneHd2.Bd[i].SUR)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].TANI_NM, PI_OneHd2.Bd[i].TANI_NM, TextCompare: false) !=
                        0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HIN_SYU_CD, PI_OneHd2.Bd[i].HIN_SYU_CD,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HENK_YMD, PI_OneHd2.Bd[i].HENK_YMD,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HAIT_KBN, PI_OneHd2.Bd[i].HAIT_KBN,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].HENK_KBN, PI_OneHd2.Bd[i].HENK_KBN,
                            TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].TUKISU != PI_OneHd2.Bd[i].TUKISU)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].NISSU != PI_OneHd2.Bd[i].NISSU)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].HOSYO_NISSU != PI_OneHd2.Bd[i].HOSYO_NISSU)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].IDLE_VALID_FL != PI_OneHd2.Bd[i].IDLE_VALID_FL)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].GENTANKA != PI_OneHd2.Bd[i].GENTANKA)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].GENKA != PI_OneHd2.Bd[i].GENKA)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].TANKA != PI_OneHd2.Bd[i].TANKA)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].KIN != PI_OneHd2.Bd[i].KIN)
                    {
                        break;
                    }

                    // The nested `KihonLine` amounts are compared as well as the line's own
                    // amounts, so a change there alone makes the entries differ.
                    if (PI_OneHd1.Bd[i].KihonLine.GENTANKA != PI_OneHd2.Bd[i].KihonLine.GENTANKA)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].KihonLine.GENKA != PI_OneHd2.Bd[i].KihonLine.GENKA)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].KihonLine.TANKA != PI_OneHd2.Bd[i].KihonLine.TANKA)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].KihonLine.KIN != PI_OneHd2.Bd[i].KihonLine.KIN)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].SIRSK_CD, PI_OneHd2.Bd[i].SIRSK_CD, TextCompare: false) !=
                        0)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].BIKOU, PI_OneHd2.Bd[i].BIKOU, TextCompare: false) != 0)
                    {
                        break;
                    }

                    if (PI_OneHd1.Bd[i].CHECK_MK != PI_OneHd2.Bd[i].CHECK_MK)
                    {
                        break;
                    }

                    if (Operators.CompareString(PI_OneHd1.Bd[i].KAZEI_CD, PI_OneHd2.Bd[i].KAZEI_CD, TextCompare: false) !=
                        0)
                    {
                        break;
                    }

                    i++;
                    continue;
                }

                result = 0;
                break;
            }
        }
        catch (Exception ex)
        {
            // `GetFrame(0)` on a fresh `StackTrace` is this method itself, so the message ends
            // with this class and `CompareDataList`. The -255 keeps a failure apart from the 50
            // meaning "different".
            ProjectData.SetProjectError(ex);
            StackFrame frame = new StackTrace().GetFrame(0);
            PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType + "\r\n" + frame.GetMethod().Name;
            result = -255;
            ProjectData.ClearProjectError();
        }

        return result;
    }

    /// <summary>
    /// Writes a value into a label: a null label is ignored, negative numbers turn red and
    /// everything else black. The text is cleared first, so a non-numeric value leaves the label
    /// blank. The format depends on which label it is: `lblArariRitu` gets a whole number plus "%"
    /// (`ToInteger` rounds half to even, so 12.5 shows "12%"). `lblJurSum` uses
    /// `FK01.gstrFmtJurSyosuDisp`, and any other label uses "#,##0" (-1234.4 shows "-1,234" in
    /// red).
    /// </summary>
    private void SetNumericLabelText(Label PI_Label, object PI_Value)
    {
        if (PI_Label != null)
        {
            // `IsNumeric` is tested before `ToDecimal`, so a non-numeric value such as an empty
            // string never reaches the conversion and so cannot throw there.
            if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)) &&
                Conversions.ToDecimal(PI_Value) < 0m)
            {
                PI_Label.ForeColor = Color.Red;
            }
            else
            {
                PI_Label.ForeColor = Color.Black;
            }

            PI_Label.Text = "";
            if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)))
            {
                string name = PI_Label.Name;
                // The label is identified by comparing `Name` strings, so a label passed in under
                // another name falls through to the "#,##0" branch.
                if (Operators.CompareString(name, lblArariRitu.Name, TextCompare: false) == 0)
                {
                    PI_Label.Text = Conversions.ToInteger(PI_Value) + "%";
                }
                else if (Operators.CompareString(name, lblJurSum.Name, TextCompare: false) == 0)
                {
                    PI_Label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), FK01.gstrFmtJurSyosuDisp);
                }
                else
                {
                    PI_Label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), "#,##0");
                }
            }
        }
    }

    /// <summary>
    /// Sets the three classification labels from their flags. Only `Tudo` gets its own text for the
    /// close type, and any other value takes the default text. For the tax flag, any value outside
    /// the three named cases, including an undefined one, shows the default text. Any `GENKAKE_FL`
    /// other than `Cash` shows the credit-sale text.
    /// </summary>
    private void SetZeiKbnText(FKDef.genmGenKakeFl PI_GenkakeFl, FKDef.genmSimeType PI_SimeType,
        FKDef.genmTaxProcFl PI_TaxProcFl)
    {
        switch (PI_SimeType)
        {
            case FKDef.genmSimeType.Tudo:
                lblSimeType.Text = "都度";
                break;
            default:
                lblSimeType.Text = "月締";
                break;
        }

        switch (PI_TaxProcFl)
        {
            case FKDef.genmTaxProcFl.SeiqSoto:
                lblTaxProcFl.Text = "請求時外税";
                break;
            case FKDef.genmTaxProcFl.DenSoto:
                lblTaxProcFl.Text = "伝票毎外税";
                break;
            case FKDef.genmTaxProcFl.DenUti:
                lblTaxProcFl.Text = "伝票毎内税";
                break;
            default:
                lblTaxProcFl.Text = "不課税";
                break;
        }

        if (PI_GenkakeFl == FKDef.genmGenKakeFl.Cash)
        {
            lblGenkakeFl.Text = "現金売";
        }
        else
        {
            lblGenkakeFl.Text = "掛売上";
        }
    }

    /// <summary>
    /// Fills an eight-column lookup grid (columns 0–7, the first five frozen) with one row per
    /// record in `PI_DataLst`, then opens it through `FK05.ShowSansyo`. Returns 0 with the chosen
    /// index in `PO_SelIdx` when that call returns 0. Otherwise it returns -255; `PO_SelIdx` is
    /// reset to 0 first, before the call. Errors are shown here in a message box, not returned.
    /// </summary>
    private int ShowSansyoForJyuNo(List<FK03Jyu.gtypFK03Jyu> PI_DataLst, ref int PO_SelIdx)
    {
        int result = -255;
        string text = "";
        FK05.gtypFK05ColStyles columnStyles = default;
        List<FK05.gtypFK05Data> list = new List<FK05.gtypFK05Data>();
        FK05.gtypFK05Data sansyoData = default;
        try
        {
            PO_SelIdx = 0;
            columnStyles.Initialize();
            columnStyles.FrozenColCnt = 5;
            columnStyles.Col_0.Title = "削除";
            columnStyles.Col_0.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            columnStyles.Col_0.Width = 40;
            columnStyles.Col_0.Visible = true;
            columnStyles.Col_1.Title = "受注No";
            columnStyles.Col_1.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            columnStyles.Col_1.Width = 70;
            columnStyles.Col_1.Visible = true;
            columnStyles.Col_2.Title = "見積No";
            columnStyles.Col_2.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right;
            columnStyles.Col_2.Width = 70;
            columnStyles.Col_2.Visible = true;
            columnStyles.Col_3.Title = "開始日";
            columnStyles.Col_3.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            columnStyles.Col_3.Width = 80;
            columnStyles.Col_3.Visible = true;
            columnStyles.Col_4.Title = "得意先名１";
            columnStyles.Col_4.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            columnStyles.Col_4.Width = 120;
            columnStyles.Col_4.Visible = true;
            columnStyles.Col_5.Title = "現場名１";
            columnStyles.Col_5.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            columnStyles.Col_5.Width = 120;
            columnStyles.Col_5.Visible = true;
            columnStyles.Col_6.Title = "件名";
            columnStyles.Col_6.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            columnStyles.Col_6.Width = 200;
            columnStyles.Col_6.Visible = true;
            columnStyles.Col_7.Title = "担当者略名";
            columnStyles.Col_7.HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left;
            columnStyles.Col_7.Width = 80;
            columnStyles.Col_7.Visible = true;
            list.Clear();
            int lastIndex = PI_DataLst.Count - 1;
            for (int i = 0; i <= lastIndex; i++)
            {
                sansyoData.Initialize();
                // Column 0 marks records whose `LOG_FL` is `Delete` with a filled square and all
                // others with an empty one.
                if (PI_DataLst[i].LOG_FL == FKDef.genmLogKbn.Delete)
                {
                    sansyoData.Fld_0 = "■";
                }
                else
                {
                    sansyoData.Fld_0 = "□";
                }

                sansyoData.Fld_1 = PI_DataLst[i].JYU_NO;
                sansyoData.Fld_2 = PI_DataLst[i].MIT_NO;
                sansyoData.Fld_3 = PI_DataLst[i].START_YMD;
                // Only an eight-character start value is passed to `ToYMDFormat` for the slash
                // format. Any other length, empty included, is shown as stored.
                if (sansyoData.Fld_3.Length == 8)
                {
                    sansyoData.Fld_3 = Com06.ToYMDFormat(sansyoData.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                }

                sansyoData.Fld_4 = PI_DataLst[i].TOKSK_NM1;
                sansyoData.Fld_5 = PI_DataLst[i].GENBA_NM1;
                sansyoData.Fld_6 = PI_DataLst[i].KENMEI;
                sansyoData.Fld_7 = PI_DataLst[i].TAN_RM;
                list.Add(sansyoData);
            }

            Form form = this;
            // When `ShowSansyo` returns nonzero, the method returns -255 with no message, since
            // `text` is still empty.
            if (FK05.ShowSansyo(ref form, "受注No", columnStyles, list, ref PO_SelIdx) != 0)
            {
                return result;
            }

            result = 0;
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            StackFrame frame = new StackTrace().GetFrame(0);
            text = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType + "\r\n" + frame.GetMethod().Name;
            ProjectData.ClearProjectError();
        }
        finally
        {
            // `text` is non-empty only when the catch block ran, so the message box appears only
            // for exceptions.
            if (Operators.CompareString(text, "", TextCompare: false) != 0)
            {
                MessageBox.Show(text, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        return result;
    }

    /// <summary>
    /// Displays the entry at `m_nRirekiPos`, which must be a valid index into `m_Rireki`; an index
    /// out of range ends in the catch block with -255. The order is: header labels, then the body
    /// grid through `SetSpdFromList`, then totals, log kind and navigation state. If
    /// `SetSpdFromList` fails, the method returns -255 with that method's message. The totals,
    /// position and button fonts then still show the previous entry.
    /// </summary>
    private int RefreshRireki(ref string PO_ErrMsg)
    {
        int result = -255;
        try
        {
            PO_ErrMsg = "";
            typHd hd = m_Rireki[m_nRirekiPos];
            // The import label is shown only when `IMPORT_FL` is exactly 1.
            lblImport.Visible = hd.IMPORT_FL == 1;
            SetZeiKbnText(hd.GENKAKE_FL, hd.SIME_TYPE, hd.TAX_PROC_FL);
            lblGenbaCd.Text = m_Rireki[m_nRirekiPos].GENBA_CD;
            lblGenbaNm1.Text = m_Rireki[m_nRirekiPos].GENBA_NM1;
            lblGenbaNm2.Text = m_Rireki[m_nRirekiPos].GENBA_NM2;
            lblPostNo.Text = hd.POST_NO;
            lblAdr1.Text = hd.ADR1;
            lblAdr2.Text = hd.ADR2;
            lblTelNo.Text = hd.TELNO;
            lblGotantouCd.Text = hd.GOTANTOU_CD;
            lblGotantou.Text = hd.GOTANTOU;
            lblDenYmd.Text = Com06.ToYMDFormat(hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
            // A blank or all-space start date leaves the label empty. Otherwise the date is
            // written as invariant "yyyy/MM/dd" followed by the day name in brackets. That
            // bracketed part has no provider, so it follows the current culture.
            if (Operators.CompareString(hd.START_YMD.Trim(), "", TextCompare: false) != 0)
            {
                DateTime startDate = Com06.Com06_ToDate(hd.START_YMD, Com06.DATESTR_TYPE.YMD);
                lblStartYmd.Text = startDate.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) +
                                   startDate.ToString("(ddd)");
            }
            else
            {
                lblStartYmd.Text = "";
            }

            if (Operators.CompareString(hd.HAIT_YMD.Trim(), "", TextCompare: false) != 0)
            {
                DateTime haitDate = Com06.Com06_ToDate(hd.HAIT_YMD, Com06.DATESTR_TYPE.YMD);
                lblHaitYmd.Text = haitDate.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) +
                                  haitDate.ToString("(ddd)");
            }
            else
            {
                lblHaitYmd.Text = "";
            }

            lblHaitTime.Text = hd.HAIT_TIME;
            if (hd.SIME_YMD_FL == FKDef.genmSimeYmdFl.UriKijun)
            {
                radSimeYmdFirst_UriKijun.Checked = true;
            }
            else
            {
                radSimeYmdFirst_SimeSitei.Checked = true;
            }

            lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(hd.SIME_YMD_FIRST), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
            lblTanCd.Text = hd.TAN_CD;
            lblTanRm.Text = hd.TAN_RM;
            lblJigyouRm.Text = hd.JIGYOU_RM;
            lblUnsoTanCd.Text = hd.UNSO_TAN_CD;
            lblUnsoTanNm.Text = hd.UNSO_TAN_RM;
            lblTokskTno.Text = hd.TOKSK_TNO;
            lblKenmei.Text = hd.KENMEI;
            lblTekiCd.Text = hd.TEKI_CD;
            lblTekiNm.Text = hd.TEKI_NM;
            // The memo is stored in the shared static `MDL_Main.g_sMemo` and then read back into
            // `lblMemo`, so other code reading that field sees the entry now on screen. The button
            // text only says whether the trimmed memo is non-empty.
            MDL_Main.g_sMemo = hd.MEMO;
            if (Operators.CompareString(hd.MEMO.Trim(), "", TextCompare: false) == 0)
            {
                btnMemo.Text = "メモ 無";
            }
            else
            {
                btnMemo.Text = "メモ 有";
            }

            lblMemo.Text = MDL_Main.g_sMemo;
            lblFilePath.Text = hd.FILE_PATH;
            // Only a path containing a backslash is made a link over its whole length. Any other
            // text gets an empty link area, so it shows as plain black text.
            if (hd.FILE_PATH.Contains("\\"))
            {
                lblFilePath.LinkArea = new LinkArea(0, hd.FILE_PATH.Length);
                lblFilePath.ForeColor = Control.DefaultForeColor;
                lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline;
            }
            else
            {
                lblFilePath.LinkArea = new LinkArea(0, 0);
                lblFilePath.ForeColor = Color.Black;
                lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline;
            }

            hd = default;
            if (SetSpdFromList(m_Rireki[m_nRirekiPos].Bd, ref PO_ErrMsg) != 0)
            {
                return result;
            }

            typHd sumsHd = m_Rireki[m_nRirekiPos];
            SetNumericLabelText(lblArariGak, sumsHd.ArariGak);
            SetNumericLabelText(lblArariRitu, sumsHd.ArariRit);
            SetNumericLabelText(lblRentalSum, sumsHd.Rental_Sum);
            SetNumericLabelText(lblOtherSum, sumsHd.Other_Sum);
            SetNumericLabelText(lblKihonSum, sumsHd.Kihon_Sum);
            SetNumericLabelText(lblZeiOffSum, sumsHd.ZEIOFF_Sum);
            SetNumericLabelText(lblZeiSum, sumsHd.ZEI_Denpyo);
            // The tax total and its title are visible only for `DenSoto` and `DenUti`. For
            // `SeiqSoto` and any other flag they are hidden, though `lblZeiSum` has still been
            // filled above.
            switch (sumsHd.TAX_PROC_FL)
            {
                case FKDef.genmTaxProcFl.DenSoto:
                {
                    lblZeiSum_Title.Text = "外税計";
                    lblZeiSum_Title.Visible = true;
                    lblZeiSum.Visible = true;
                    break;
                }
                case FKDef.genmTaxProcFl.DenUti:
                {
                    lblZeiSum_Title.Text = "内税計";
                    lblZeiSum_Title.Visible = true;
                    lblZeiSum.Visible = true;
                    break;
                }
                default:
                {
                    lblZeiSum_Title.Text = "";
                    lblZeiSum_Title.Visible = false;
                    lblZeiSum.Visible = false;
                    break;
                }
            }

            SetNumericLabelText(lblGokeiKin, sumsHd.GokeiKin);
            SetNumericLabelText(lblJurSum, sumsHd.Jur_Sum);
            sumsHd = default;
            // The position is shown 1-based: index 0 displays "1".
            lblRirekiPos.Text = Conversions.ToString(m_nRirekiPos + 1);
            lblInpManRm.Text = m_Rireki[m_nRirekiPos].INPMAN_RM;
            lblMntYmd.Text = m_Rireki[m_nRirekiPos].MNT_YMD;
            // Any log flag outside the four named values shows the unknown text in black.
            switch (m_Rireki[m_nRirekiPos].LOG_FL)
            {
                case FKDef.genmLogKbn.Insert:
                    lblLogFl.Text = "新規";
                    lblLogFl.ForeColor = Color.Green;
                    break;
                case FKDef.genmLogKbn.Update:
                    lblLogFl.Text = "修正後";
                    lblLogFl.ForeColor = Color.Blue;
                    break;
                case FKDef.genmLogKbn.Delete:
                    lblLogFl.Text = "削除前";
                    lblLogFl.ForeColor = Color.Red;
                    break;
                case FKDef.genmLogKbn.CURRENT:
                    lblLogFl.Text = "現在";
                    lblLogFl.ForeColor = Color.Black;
                    break;
                default:
                    lblLogFl.Text = "(不明)";
                    lblLogFl.ForeColor = Color.Black;
                    break;
            }

            // "First" and "Previous" are bold whenever an earlier entry exists. "Next" and "Last"
            // are bold while `m_nRirekiPos` ≤ `Count` − 2. With 3 entries, position 0 bolds only
            // "Next"/"Last" and position 2 only "First"/"Previous". With 1 entry, all four buttons
            // are plain.
            if (m_nRirekiPos > 0)
            {
                btnMoveFirst.Font = m_fntBold;
                btnMovePrevious.Font = m_fntBold;
            }
            else
            {
                btnMoveFirst.Font = m_fntUnBold;
                btnMovePrevious.Font = m_fntUnBold;
            }

            if (m_nRirekiPos <= m_Rireki.Count - 1 - 1)
            {
                btnMoveLast.Font = m_fntBold;
                btnMoveNext.Font = m_fntBold;
            }
            else
            {
                btnMoveLast.Font = m_fntUnBold;
                btnMoveNext.Font = m_fntUnBold;
            }

            lblMntPgId.Text = m_Rireki[m_nRirekiPos].MNT_PG_ID;
            lblMntPcNm.Text = m_Rireki[m_nRirekiPos].MNT_PC_NM;
            result = 0;
        }
        catch (Exception ex)
        {
            ProjectData.SetProjectError(ex);
            StackFrame frame = new StackTrace().GetFrame(0);
            PO_ErrMsg = ex.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType + "\r\n" + frame.GetMethod().Name;
            ProjectData.ClearProjectError();
        }

        return result;
    }
}

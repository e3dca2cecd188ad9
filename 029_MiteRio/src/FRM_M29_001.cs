/*
 * Builds a three-sheet grid, three radio buttons tagged "0" to "2", and hidden input controls.
 */
using System;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_M29_001 : FRM_COM01_001
    {
        /// <summary>
        /// The grid starts on sheet index 1, the second of its three sheets.
        /// </summary>
        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            FarPoint.Win.Spread.CellType.CheckBoxCellType checkbox = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            FarPoint.Win.Spread.CellType.DateTimeCellType datetime = new FarPoint.Win.Spread.CellType.DateTimeCellType();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FRM_M29_001));
            FarPoint.Win.Spread.CellType.DateTimeCellType datetime2 = new FarPoint.Win.Spread.CellType.DateTimeCellType();
            FarPoint.Win.Spread.CellType.ButtonCellType button = new FarPoint.Win.Spread.CellType.ButtonCellType();
            FarPoint.Win.Spread.CellType.TextCellType text = new FarPoint.Win.Spread.CellType.TextCellType();
            
            spdMaster = new FarPoint.Win.Spread.FpSpread();
            spdMaster_Sheet1 = new FarPoint.Win.Spread.SheetView();
            spdMaster_Sheet2 = new FarPoint.Win.Spread.SheetView();
            spdMaster_Sheet3 = new FarPoint.Win.Spread.SheetView();
            txtItiranNm = new Ctl_GcColorText(components);
            txtItiranRm = new Ctl_GcColorText(components);
            txtItiranYayoiBmn = new Ctl_GcColorText(components);
            lblSetumei = new Label();
            pnl2 = new Panel();
            radTaisyo3 = new RadioButton();
            radTaisyo2 = new RadioButton();
            radTaisyo1 = new RadioButton();
            txtItiranCd = new Ctl_GcColorText(components);
            txtItiranMstCd = new Ctl_GcCdBox(components);
            progBar = new ProgressBar();
            bgWorkerKousin = new System.ComponentModel.BackgroundWorker();
            cboItiranCombo = new Ctl_GcColorCombo(components);
            Ani_ProgressRev1 = new Ani_ProgressRev();
            cboJigyou = new Ctl_GcColorCombo(components);
            bgWorkerHyoji = new System.ComponentModel.BackgroundWorker();
            txtDummy = new Ctl_GcColorText(components);
            txtItiranTanPass = new Ctl_GcColorText(components);
            txtItiranBugyoBmn_i = new Ctl_GcColorText(components);
            GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(components);
            txtItiranStr = new Ctl_GcColorText(components);
            txtItiranDaijinBmn = new Ctl_GcColorText(components);
            pnlFoot.SuspendLayout();
            pnlTitle.SuspendLayout();
            pnl1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)spdMaster).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spdMaster_Sheet1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spdMaster_Sheet2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)spdMaster_Sheet3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranNm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranRm).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranYayoiBmn).BeginInit();
            pnl2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)txtItiranCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranMstCd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboItiranCombo).BeginInit();
            ((System.ComponentModel.ISupportInitialize)cboJigyou).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtDummy).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranTanPass).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranBugyoBmn_i).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranStr).BeginInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranDaijinBmn).BeginInit();
            SuspendLayout();
            // 
            // pnlFoot
            // 
            pnlFoot.TabIndex = 1;
            // 
            // btnF5
            // 
            btnF5.TabIndex = 2;
            // 
            // btnF6
            // 
            btnF6.TabIndex = 3;
            // 
            // btnF12
            // 
            btnF12.TabIndex = 9;
            // 
            // btnF7
            // 
            btnF7.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            btnF7.TabIndex = 4;
            btnF7.Text = "";
            // 
            // btnF11
            // 
            btnF11.TabIndex = 8;
            btnF11.Text = "";
            // 
            // btnF8
            // 
            btnF8.TabIndex = 5;
            btnF8.Text = "対象変更";
            // 
            // btnF10
            // 
            btnF10.TabIndex = 7;
            btnF10.Text = "エクセル";
            // 
            // btnF9
            // 
            btnF9.TabIndex = 6;
            btnF9.Text = "";
            // 
            // pnlTitle
            // 
            pnlTitle.Controls.Add(Ani_ProgressRev1);
            pnlTitle.Controls.SetChildIndex(Ani_ProgressRev1, 0);
            pnlTitle.Controls.SetChildIndex(lblFrmTitle, 0);
            lblFrmTitle.Text = "担当者登録";
            // 
            // pnl1
            // 
            pnl1.BorderStyle = BorderStyle.FixedSingle;
            pnl1.Controls.Add(txtItiranDaijinBmn);
            pnl1.Controls.Add(txtItiranBugyoBmn_i);
            pnl1.Controls.Add(txtItiranTanPass);
            pnl1.Controls.Add(txtDummy);
            pnl1.Controls.Add(cboJigyou);
            pnl1.Controls.Add(cboItiranCombo);
            pnl1.Controls.Add(txtItiranMstCd);
            pnl1.Controls.Add(txtItiranCd);
            pnl1.Controls.Add(txtItiranNm);
            pnl1.Controls.Add(txtItiranYayoiBmn);
            pnl1.Controls.Add(txtItiranStr);
            pnl1.Controls.Add(txtItiranRm);
            pnl1.Controls.Add(progBar);
            pnl1.Controls.Add(spdMaster);
            pnl1.Controls.Add(pnl2);
            pnl1.Controls.Add(lblSetumei);
            pnl1.Dock = DockStyle.Fill;
            pnl1.ImeMode = ImeMode.Hiragana;
            pnl1.Location = new System.Drawing.Point(0, 34);
            pnl1.Size = new System.Drawing.Size(792, 490);
            pnl1.TabIndex = 0;
            // 
            // spdMaster
            // 
            spdMaster.AccessibleDescription = "spdMaster, Buka, Row 0, Column 0, ";
            spdMaster.BackColor = System.Drawing.Color.LightSkyBlue;
            spdMaster.BorderStyle = BorderStyle.None;
            spdMaster.ImeMode = ImeMode.Disable;
            spdMaster.Location = new System.Drawing.Point(-1, 87);
            spdMaster.Name = "spdMaster";
            spdMaster.RightToLeft = RightToLeft.No;
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Cells;
            spdMaster.Sheets.AddRange(new FarPoint.Win.Spread.SheetView[] {
            spdMaster_Sheet1,
            spdMaster_Sheet2,
            spdMaster_Sheet3});
            spdMaster.Size = new System.Drawing.Size(891, 356);
            spdMaster.TabIndex = 10;
            spdMaster.ActiveSheetIndex = 1;
            spdMaster.SetViewportLeftColumn(0, 0, 4);
            spdMaster.SetActiveViewport(0, 0, -1);
            spdMaster.SetViewportLeftColumn(1, 0, 6);
            spdMaster.SetActiveViewport(1, 0, -1);
            spdMaster.SetViewportLeftColumn(2, 0, 6);
            spdMaster.SetActiveViewport(2, 0, -1);
            
            #region spdMaster_Sheet1
            spdMaster_Sheet1.Reset();
            spdMaster_Sheet1.SheetName = "Jigyo";
            spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spdMaster_Sheet1.ColumnCount = 515;
            spdMaster_Sheet1.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spdMaster_Sheet1.Cells.Get(0, 1).CellType = checkbox;
            spdMaster_Sheet1.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center;
            spdMaster_Sheet1.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General;
            spdMaster_Sheet1.Cells.Get(0, 2).ParseFormatString = "n";
            spdMaster_Sheet1.Cells.Get(0, 2).Value = 11;
            spdMaster_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMaster_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱ";
            spdMaster_Sheet1.Cells.Get(0, 5).Value = "XXXXXXXXXQXXXX";
            spdMaster_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱ";
            spdMaster_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ";
            spdMaster_Sheet1.Cells.Get(0, 8).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ";
            spdMaster_Sheet1.Cells.Get(0, 9).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫ";
            spdMaster_Sheet1.Cells.Get(0, 10).Value = "XXXXQXX▼";
            spdMaster_Sheet1.Cells.Get(0, 11).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMaster_Sheet1.Cells.Get(0, 12).Value = "XXXXQXX▼";
            spdMaster_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMaster_Sheet1.Cells.Get(0, 14).Value = "XXXXQXX▼";
            spdMaster_Sheet1.Cells.Get(0, 15).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMaster_Sheet1.Cells.Get(0, 16).Value = "XXXXQXX▼";
            spdMaster_Sheet1.Cells.Get(0, 17).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            datetime.Calendar = new System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized);
            datetime.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText;
            datetime.DateDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            datetime.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.TimeOnly;
            datetime.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999");
            datetime.TimeDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            spdMaster_Sheet1.Cells.Get(0, 18).CellType = datetime;
            spdMaster_Sheet1.Cells.Get(0, 18).Value = new System.DateTime(70, 7, 11, 0, 22, 0, 0);
            datetime2.Calendar = new System.Globalization.GregorianCalendar(System.Globalization.GregorianCalendarTypes.Localized);
            datetime2.CalendarSurroundingDaysColor = System.Drawing.SystemColors.GrayText;
            datetime2.DateDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            datetime2.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.TimeOnly;
            datetime2.MaximumTime = System.TimeSpan.Parse("23:59:59.9999999");
            datetime2.TimeDefault = new System.DateTime(2007, 7, 11, 0, 22, 0, 0);
            spdMaster_Sheet1.Cells.Get(0, 19).CellType = datetime2;
            spdMaster_Sheet1.Cells.Get(0, 19).Value = new System.DateTime(70, 7, 11, 0, 22, 0, 0);
            spdMaster_Sheet1.Cells.Get(0, 20).Value = "ＫＫＫＫＱ";
            spdMaster_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.ColumnFooter.DefaultStyle.Locked = false;
            spdMaster_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet1.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet1.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Locked = false;
            spdMaster_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spdMaster_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet1.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "削除";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "事業所コード";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "事業所名";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "事業所略名";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).ColumnSpan = 2;
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "倉庫";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "印字文字１";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "印字文字２";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "印字文字３";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).ColumnSpan = 2;
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "請求書印字口座１";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).ColumnSpan = 2;
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "請求書印字口座２";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).ColumnSpan = 2;
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "請求書印字口座３";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).ColumnSpan = 2;
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 16).Value = "請求書印字口座４";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 18).Value = "登録日時";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 19).Value = "更新日時";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 20).Value = "登録担当者";
            spdMaster_Sheet1.ColumnHeader.Cells.Get(0, 21).Value = "更新回数";
            spdMaster_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet1.ColumnHeader.DefaultStyle.Locked = false;
            spdMaster_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.ColumnHeader.Rows.Get(0).Height = 21F;
            spdMaster_Sheet1.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"; spdMaster_Sheet1.Columns.Get(0).Width = 37F;
            spdMaster_Sheet1.Columns.Get(1).Label = "削除"; spdMaster_Sheet1.Columns.Get(1).Width = 37F;
            spdMaster_Sheet1.Columns.Get(2).Label = "事業所コード"; spdMaster_Sheet1.Columns.Get(2).Width = 93F;
            spdMaster_Sheet1.Columns.Get(3).Label = "事業所名"; spdMaster_Sheet1.Columns.Get(3).Width = 150F;
            spdMaster_Sheet1.Columns.Get(4).Label = "事業所略名"; spdMaster_Sheet1.Columns.Get(4).Width = 86F;
            spdMaster_Sheet1.Columns.Get(5).Label = "倉庫"; spdMaster_Sheet1.Columns.Get(5).Width = 103F;
            spdMaster_Sheet1.Columns.Get(6).Width = 86F;
            spdMaster_Sheet1.Columns.Get(7).Label = "印字文字１"; spdMaster_Sheet1.Columns.Get(7).Width = 343F;
            spdMaster_Sheet1.Columns.Get(8).Label = "印字文字２"; spdMaster_Sheet1.Columns.Get(8).Locked = false; spdMaster_Sheet1.Columns.Get(8).Width = 343F;
            spdMaster_Sheet1.Columns.Get(9).Label = "印字文字３"; spdMaster_Sheet1.Columns.Get(9).Locked = false; spdMaster_Sheet1.Columns.Get(9).Width = 343F;
            spdMaster_Sheet1.Columns.Get(10).Label = "請求書印字口座１"; spdMaster_Sheet1.Columns.Get(10).Locked = false; spdMaster_Sheet1.Columns.Get(10).Width = 79F;
            spdMaster_Sheet1.Columns.Get(11).Width = 141F;
            spdMaster_Sheet1.Columns.Get(12).Label = "請求書印字口座２"; spdMaster_Sheet1.Columns.Get(12).Locked = false; spdMaster_Sheet1.Columns.Get(12).Width = 79F;
            spdMaster_Sheet1.Columns.Get(13).Width = 141F;
            spdMaster_Sheet1.Columns.Get(14).Label = "請求書印字口座３"; spdMaster_Sheet1.Columns.Get(14).Locked = false; spdMaster_Sheet1.Columns.Get(14).Width = 79F;
            spdMaster_Sheet1.Columns.Get(15).Width = 141F;
            spdMaster_Sheet1.Columns.Get(16).Label = "請求書印字口座４"; spdMaster_Sheet1.Columns.Get(16).Locked = false; spdMaster_Sheet1.Columns.Get(16).Width = 79F;
            spdMaster_Sheet1.Columns.Get(17).Width = 141F;
            spdMaster_Sheet1.Columns.Get(18).Label = "登録日時"; spdMaster_Sheet1.Columns.Get(18).Width = 140F;
            spdMaster_Sheet1.Columns.Get(19).Label = "更新日時"; spdMaster_Sheet1.Columns.Get(19).Width = 140F;
            spdMaster_Sheet1.Columns.Get(20).Label = "登録担当者"; spdMaster_Sheet1.Columns.Get(20).Width = 95F;
            spdMaster_Sheet1.Columns.Get(21).Label = "更新回数"; spdMaster_Sheet1.Columns.Get(21).Width = 70F;
            spdMaster_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White;
            spdMaster_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet1.DefaultStyle.Locked = false;
            spdMaster_Sheet1.DefaultStyle.Parent = "DataAreaDefault";
            spdMaster_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.FilterBar.DefaultStyle.Locked = false;
            spdMaster_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
            spdMaster_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet1.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet1.FilterBarHeaderStyle.Locked = false;
            spdMaster_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
            spdMaster_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet1.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.FrozenColumnCount = 4;
            spdMaster_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            spdMaster_Sheet1.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.Protect = true;
            spdMaster_Sheet1.RowHeader.Columns.Default.Resizable = false;
            spdMaster_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.RowHeader.Columns.Get(0).Width = 42F;
            spdMaster_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet1.RowHeader.DefaultStyle.Locked = false;
            spdMaster_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            spdMaster_Sheet1.SelectionForeColor = System.Drawing.Color.White;
            spdMaster_Sheet1.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet1.SheetCornerStyle.Locked = false;
            spdMaster_Sheet1.SheetCornerStyle.Parent = "HeaderDefault";
            spdMaster_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spdMaster_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            #endregion

            #region spdMaster_Sheet2
            spdMaster_Sheet2.Reset();
            spdMaster_Sheet2.SheetName = "Buka";
            spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spdMaster_Sheet2.ColumnCount = 503;
            spdMaster_Sheet2.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spdMaster_Sheet2.Cells.Get(0, 3).Value = "ＫＫＫＫＱ▼";
            spdMaster_Sheet2.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMaster_Sheet2.Cells.Get(0, 6).Value = "ＫＫＫＫＱ";
            spdMaster_Sheet2.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫ";
            spdMaster_Sheet2.Cells.Get(0, 8).ParseFormatString = "n";
            spdMaster_Sheet2.Cells.Get(0, 8).Value = 1234;
            spdMaster_Sheet2.Cells.Get(0, 9).ParseFormatString = "n";
            spdMaster_Sheet2.Cells.Get(0, 9).Value = 1234;
            spdMaster_Sheet2.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet2.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.ColumnFooter.DefaultStyle.Locked = false;
            spdMaster_Sheet2.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet2.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet2.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet2.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Locked = false;
            spdMaster_Sheet2.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spdMaster_Sheet2.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet2.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 1).Value = "削除";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 2).Value = "事業所ｺｰﾄﾞ";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 3).Value = "事業所";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 4).Value = "部課コード";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 5).Value = "部課名";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 6).Value = "部課略名";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 7).Value = "弥生部門";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 8).Value = "奉行部門";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 9).Value = "大蔵大臣部門";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 10).Value = "登録日時";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 11).Value = "更新日時";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 12).Value = "登録担当者";
            spdMaster_Sheet2.ColumnHeader.Cells.Get(0, 13).Value = "更新回数";
            spdMaster_Sheet2.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet2.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet2.ColumnHeader.DefaultStyle.Locked = false;
            spdMaster_Sheet2.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet2.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.ColumnHeader.Rows.Get(0).Height = 21F;
            spdMaster_Sheet2.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"; spdMaster_Sheet2.Columns.Get(0).Width = 37F;
            spdMaster_Sheet2.Columns.Get(1).Label = "削除"; spdMaster_Sheet2.Columns.Get(1).Width = 37F;
            spdMaster_Sheet2.Columns.Get(2).Label = "事業所ｺｰﾄﾞ"; spdMaster_Sheet2.Columns.Get(2).Width = 55F;
            spdMaster_Sheet2.Columns.Get(3).Label = "事業所"; spdMaster_Sheet2.Columns.Get(3).Width = 105F;
            spdMaster_Sheet2.Columns.Get(4).Label = "部課コード"; spdMaster_Sheet2.Columns.Get(4).Width = 88F;
            spdMaster_Sheet2.Columns.Get(5).Label = "部課名"; spdMaster_Sheet2.Columns.Get(5).Width = 152F;
            spdMaster_Sheet2.Columns.Get(6).Label = "部課略名"; spdMaster_Sheet2.Columns.Get(6).Width = 85F;
            spdMaster_Sheet2.Columns.Get(7).Label = "弥生部門"; spdMaster_Sheet2.Columns.Get(7).Width = 197F;
            spdMaster_Sheet2.Columns.Get(8).Label = "奉行部門"; spdMaster_Sheet2.Columns.Get(8).Width = 69F;
            spdMaster_Sheet2.Columns.Get(9).Label = "大蔵大臣部門"; spdMaster_Sheet2.Columns.Get(9).Width = 98F;
            spdMaster_Sheet2.Columns.Get(10).Label = "登録日時"; spdMaster_Sheet2.Columns.Get(10).Width = 140F;
            spdMaster_Sheet2.Columns.Get(11).Label = "更新日時"; spdMaster_Sheet2.Columns.Get(11).Width = 140F;
            spdMaster_Sheet2.Columns.Get(12).Label = "登録担当者"; spdMaster_Sheet2.Columns.Get(12).Width = 95F;
            spdMaster_Sheet2.Columns.Get(13).Label = "更新回数"; spdMaster_Sheet2.Columns.Get(13).Width = 70F;
            spdMaster_Sheet2.DefaultStyle.BackColor = System.Drawing.Color.White;
            spdMaster_Sheet2.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet2.DefaultStyle.Locked = false;
            spdMaster_Sheet2.DefaultStyle.Parent = "DataAreaDefault";
            spdMaster_Sheet2.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.FilterBar.DefaultStyle.Locked = false;
            spdMaster_Sheet2.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
            spdMaster_Sheet2.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet2.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet2.FilterBarHeaderStyle.Locked = false;
            spdMaster_Sheet2.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
            spdMaster_Sheet2.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet2.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.FrozenColumnCount = 6;
            spdMaster_Sheet2.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            spdMaster_Sheet2.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.Protect = true;
            spdMaster_Sheet2.RowHeader.Columns.Default.Resizable = false;
            spdMaster_Sheet2.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.RowHeader.Columns.Get(0).Width = 42F;
            spdMaster_Sheet2.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet2.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet2.RowHeader.DefaultStyle.Locked = false;
            spdMaster_Sheet2.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet2.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            spdMaster_Sheet2.SelectionForeColor = System.Drawing.Color.White;
            spdMaster_Sheet2.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet2.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet2.SheetCornerStyle.Locked = false;
            spdMaster_Sheet2.SheetCornerStyle.Parent = "HeaderDefault";
            spdMaster_Sheet2.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spdMaster_Sheet2.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet2.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet2.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            #endregion

            #region spdMaster_Sheet3
            spdMaster_Sheet3.Reset();
            spdMaster_Sheet3.SheetName = "Tanto";
            spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1;
            spdMaster_Sheet3.ColumnCount = 506;
            spdMaster_Sheet3.ActiveSkin = new FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(153, 153, 153), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(153, 221, 187), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(204, 51, 51), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault");
            spdMaster_Sheet3.Cells.Get(0, 2).Value = "1111▼";
            button.ButtonColor2 = System.Drawing.SystemColors.ButtonFace;
            spdMaster_Sheet3.Cells.Get(0, 3).CellType = button;
            spdMaster_Sheet3.Cells.Get(0, 3).Value = "ＫＫＫＫＱ";
            spdMaster_Sheet3.Cells.Get(0, 5).Value = "ＫＫＫＫＱＫＫＫＫＱ";
            spdMaster_Sheet3.Cells.Get(0, 6).Value = "ＫＫＫＫＱ";
            text.PasswordChar = '*';
            spdMaster_Sheet3.Cells.Get(0, 7).CellType = text;
            spdMaster_Sheet3.Cells.Get(0, 7).Value = "12345678";
            spdMaster_Sheet3.Cells.Get(0, 9).Value = "他事業所データ変更可";
            spdMaster_Sheet3.Cells.Get(0, 11).Value = "使用しない";
            spdMaster_Sheet3.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet3.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.ColumnFooter.DefaultStyle.Locked = false;
            spdMaster_Sheet3.ColumnFooter.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet3.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet3.ColumnFooter.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet3.ColumnFooter.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.ColumnFooterSheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Locked = false;
            spdMaster_Sheet3.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault";
            spdMaster_Sheet3.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet3.ColumnFooterSheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 0).Value = "変更ﾌﾗｸﾞ";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 1).Value = "削除";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2;
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 2).Value = "部課";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 3).Value = "部課";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 4).Value = "担当者コード";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 5).Value = "担当者名";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 6).Value = "担当者略名";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 7).Value = "パスワード";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 8).Value = "役職値";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 9).Value = "権限";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 10).Value = "使用区分値";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 11).Value = "使用区分";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 12).Value = "登録日時";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 13).Value = "更新日時";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 14).Value = "登録担当者";
            spdMaster_Sheet3.ColumnHeader.Cells.Get(0, 15).Value = "更新回数";
            spdMaster_Sheet3.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet3.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet3.ColumnHeader.DefaultStyle.Locked = false;
            spdMaster_Sheet3.ColumnHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet3.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.ColumnHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.ColumnHeader.Rows.Get(0).Height = 21F;
            spdMaster_Sheet3.ColumnHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.Columns.Get(0).Label = "変更ﾌﾗｸﾞ"; spdMaster_Sheet3.Columns.Get(0).Width = 37F;
            spdMaster_Sheet3.Columns.Get(1).Label = "削除"; spdMaster_Sheet3.Columns.Get(1).Width = 37F;
            spdMaster_Sheet3.Columns.Get(2).Label = "部課"; spdMaster_Sheet3.Columns.Get(2).Width = 57F;
            spdMaster_Sheet3.Columns.Get(3).Label = "部課"; spdMaster_Sheet3.Columns.Get(3).Width = 96F;
            spdMaster_Sheet3.Columns.Get(4).Label = "担当者コード"; spdMaster_Sheet3.Columns.Get(4).Width = 93F;
            spdMaster_Sheet3.Columns.Get(5).Label = "担当者名"; spdMaster_Sheet3.Columns.Get(5).Width = 152F;
            spdMaster_Sheet3.Columns.Get(6).Label = "担当者略名"; spdMaster_Sheet3.Columns.Get(6).Width = 93F;
            spdMaster_Sheet3.Columns.Get(7).Label = "パスワード"; spdMaster_Sheet3.Columns.Get(7).Width = 88F;
            spdMaster_Sheet3.Columns.Get(9).Label = "権限"; spdMaster_Sheet3.Columns.Get(9).Width = 164F;
            spdMaster_Sheet3.Columns.Get(11).Label = "使用区分"; spdMaster_Sheet3.Columns.Get(11).Width = 100F;
            spdMaster_Sheet3.Columns.Get(12).Label = "登録日時"; spdMaster_Sheet3.Columns.Get(12).Width = 140F;
            spdMaster_Sheet3.Columns.Get(13).Label = "更新日時"; spdMaster_Sheet3.Columns.Get(13).Width = 140F;
            spdMaster_Sheet3.Columns.Get(14).Label = "登録担当者"; spdMaster_Sheet3.Columns.Get(14).Width = 95F;
            spdMaster_Sheet3.Columns.Get(15).Label = "更新回数"; spdMaster_Sheet3.Columns.Get(15).Width = 70F;
            spdMaster_Sheet3.DefaultStyle.BackColor = System.Drawing.Color.White;
            spdMaster_Sheet3.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet3.DefaultStyle.Locked = false;
            spdMaster_Sheet3.DefaultStyle.Parent = "DataAreaDefault";
            spdMaster_Sheet3.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.FilterBar.DefaultStyle.Locked = false;
            spdMaster_Sheet3.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced";
            spdMaster_Sheet3.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet3.FilterBar.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.FilterBar.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.FilterBarHeaderHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty;
            spdMaster_Sheet3.FilterBarHeaderStyle.Locked = false;
            spdMaster_Sheet3.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced";
            spdMaster_Sheet3.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Off;
            spdMaster_Sheet3.FilterBarHeaderVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.FrozenColumnCount = 6;
            spdMaster_Sheet3.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace;
            spdMaster_Sheet3.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.Protect = true;
            spdMaster_Sheet3.RowHeader.Columns.Default.Resizable = false;
            spdMaster_Sheet3.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.RowHeader.Columns.Get(0).Width = 42F;
            spdMaster_Sheet3.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet3.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet3.RowHeader.DefaultStyle.Locked = false;
            spdMaster_Sheet3.RowHeader.DefaultStyle.Parent = "HeaderDefault";
            spdMaster_Sheet3.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.RowHeader.HorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.RowHeader.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.SelectionBackColor = System.Drawing.Color.FromArgb(204, 51, 51);
            spdMaster_Sheet3.SelectionForeColor = System.Drawing.Color.White;
            spdMaster_Sheet3.SheetCornerHorizontalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(153, 221, 187);
            spdMaster_Sheet3.SheetCornerStyle.ForeColor = System.Drawing.Color.Black;
            spdMaster_Sheet3.SheetCornerStyle.Locked = false;
            spdMaster_Sheet3.SheetCornerStyle.Parent = "HeaderDefault";
            spdMaster_Sheet3.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center;
            spdMaster_Sheet3.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.SheetCornerVerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Lowered, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.VerticalGridLine = new FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(153, 153, 153));
            spdMaster_Sheet3.VisualStyles = FarPoint.Win.VisualStyles.Auto;
            spdMaster_Sheet3.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1;
            #endregion
            
            // 
            // txtItiranNm
            // 
            txtItiranNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranNm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            txtItiranNm.BorderStyle = BorderStyle.None;
            txtItiranNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranNm.DropDown.AllowDrop = false;
            txtItiranNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranNm.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranNm.ImeMode = ImeMode.Hiragana;
            txtItiranNm.Location = new System.Drawing.Point(407, 63);
            txtItiranNm.MaxLength = 20;
            txtItiranNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranNm.Name = "txtItiranNm";
            txtItiranNm.Size = new System.Drawing.Size(75, 15);
            txtItiranNm.TabIndex = 6;
            txtItiranNm.Text = "事業所名";
            txtItiranNm.Visible = false;
            // 
            // txtItiranRm
            // 
            txtItiranRm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranRm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranRm.BorderStyle = BorderStyle.None;
            txtItiranRm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranRm.DropDown.AllowDrop = false;
            txtItiranRm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranRm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranRm.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranRm.ImeMode = ImeMode.Hiragana;
            txtItiranRm.Location = new System.Drawing.Point(489, 62);
            txtItiranRm.MaxLength = 10;
            txtItiranRm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranRm.Name = "txtItiranRm";
            txtItiranRm.Size = new System.Drawing.Size(75, 16);
            txtItiranRm.TabIndex = 9;
            txtItiranRm.Text = "事業所略名";
            txtItiranRm.Visible = false;
            // 
            // txtItiranYayoiBmn
            // 
            txtItiranYayoiBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranYayoiBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranYayoiBmn.BorderStyle = BorderStyle.None;
            txtItiranYayoiBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranYayoiBmn.DropDown.AllowDrop = false;
            txtItiranYayoiBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranYayoiBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranYayoiBmn.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranYayoiBmn.ImeMode = ImeMode.Hiragana;
            txtItiranYayoiBmn.Location = new System.Drawing.Point(310, 49);
            txtItiranYayoiBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranYayoiBmn.Name = "txtItiranYayoiBmn";
            txtItiranYayoiBmn.Size = new System.Drawing.Size(75, 16);
            txtItiranYayoiBmn.TabIndex = 3;
            txtItiranYayoiBmn.Text = "弥生部門";
            txtItiranYayoiBmn.Visible = false;
            // 
            // lblSetumei
            // 
            lblSetumei.Dock = DockStyle.Bottom;
            lblSetumei.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            lblSetumei.Location = new System.Drawing.Point(0, 464);
            lblSetumei.Name = "lblSetumei";
            lblSetumei.Size = new System.Drawing.Size(790, 24);
            lblSetumei.TabIndex = 20;
            lblSetumei.Text = "項目説明文";
            lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnl2
            // 
            pnl2.Controls.Add(radTaisyo3);
            pnl2.Controls.Add(radTaisyo2);
            pnl2.Controls.Add(radTaisyo1);
            pnl2.Dock = DockStyle.Top;
            pnl2.Location = new System.Drawing.Point(0, 0);
            pnl2.Name = "pnl2";
            pnl2.Size = new System.Drawing.Size(790, 35);
            pnl2.TabIndex = 0;
            // 
            // radTaisyo3
            // 
            radTaisyo3.Appearance = Appearance.Button;
            radTaisyo3.BackColor = System.Drawing.Color.DarkSlateBlue;
            radTaisyo3.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            radTaisyo3.ForeColor = System.Drawing.Color.White;
            radTaisyo3.Location = new System.Drawing.Point(182, 6);
            radTaisyo3.Name = "radTaisyo3";
            radTaisyo3.Size = new System.Drawing.Size(80, 25);
            radTaisyo3.TabIndex = 2;
            radTaisyo3.Tag = "2";
            radTaisyo3.Text = "担当者";
            radTaisyo3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            radTaisyo3.UseVisualStyleBackColor = false;
            // 
            // radTaisyo2
            // 
            radTaisyo2.Appearance = Appearance.Button;
            radTaisyo2.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            radTaisyo2.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            radTaisyo2.ForeColor = System.Drawing.Color.White;
            radTaisyo2.Location = new System.Drawing.Point(96, 6);
            radTaisyo2.Name = "radTaisyo2";
            radTaisyo2.Size = new System.Drawing.Size(80, 25);
            radTaisyo2.TabIndex = 1;
            radTaisyo2.Tag = "1";
            radTaisyo2.Text = "部課";
            radTaisyo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            radTaisyo2.UseVisualStyleBackColor = false;
            // 
            // radTaisyo1
            // 
            radTaisyo1.Appearance = Appearance.Button;
            radTaisyo1.BackColor = System.Drawing.Color.FromArgb(51, 153, 153);
            radTaisyo1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            radTaisyo1.ForeColor = System.Drawing.Color.White;
            radTaisyo1.Location = new System.Drawing.Point(10, 6);
            radTaisyo1.Name = "radTaisyo1";
            radTaisyo1.Size = new System.Drawing.Size(80, 25);
            radTaisyo1.TabIndex = 0;
            radTaisyo1.Tag = "0";
            radTaisyo1.Text = "事業所";
            radTaisyo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            radTaisyo1.UseVisualStyleBackColor = false;
            // 
            // txtItiranCd
            // 
            txtItiranCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtItiranCd.BorderStyle = BorderStyle.None;
            txtItiranCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranCd.DropDown.AllowDrop = false;
            txtItiranCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranCd.Format = "Aa9";
            txtItiranCd.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranCd.ImeMode = ImeMode.Off;
            txtItiranCd.Location = new System.Drawing.Point(352, 61);
            txtItiranCd.MaxLength = 2;
            txtItiranCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranCd.Name = "txtItiranCd";
            txtItiranCd.Size = new System.Drawing.Size(49, 20);
            txtItiranCd.TabIndex = 4;
            txtItiranCd.Text = "99";
            txtItiranCd.Visible = false;
            // 
            // txtItiranMstCd
            // 
            txtItiranMstCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranMstCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtItiranMstCd.BorderStyle = BorderStyle.None;
            txtItiranMstCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranMstCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranMstCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranMstCd.Format = "Aa9#";
            txtItiranMstCd.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranMstCd.ImeMode = ImeMode.Disable;
            txtItiranMstCd.Location = new System.Drawing.Point(245, 49);
            txtItiranMstCd.MaxLength = 14;
            txtItiranMstCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranMstCd.Name = "txtItiranMstCd";
            txtItiranMstCd.orgGenbaCdText = null;
            txtItiranMstCd.orgGetSoukoZaikoNotNeed = true;
            txtItiranMstCd.orgHinBnrCd1Text = null;
            txtItiranMstCd.orgHinBnrCd2Text = null;
            txtItiranMstCd.orgHinBnrCd3Text = null;
            txtItiranMstCd.orgInvalidCdClear = true;
            txtItiranMstCd.orgLabelNm1 = null;
            txtItiranMstCd.orgLabelNm2 = null;
            txtItiranMstCd.orgLabelRm = null;
            txtItiranMstCd.orgNeedHinSyokeihiFl = -1;
            txtItiranMstCd.orgNeedKeyDownSansyo = true;
            txtItiranMstCd.orgNeedTanpinFl = FKDef.genmFindTapinFl.All;
            txtItiranMstCd.orgNeedValidCheck = true;
            txtItiranMstCd.orgNeedZaikoYou = false;
            txtItiranMstCd.orgNotNeedZaikoYou = false;
            txtItiranMstCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll;
            txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk;
            txtItiranMstCd.orgTokskCdText = null;
            txtItiranMstCd.Size = new System.Drawing.Size(47, 22);
            txtItiranMstCd.TabIndex = 2;
            txtItiranMstCd.Visible = false;
            // 
            // progBar
            // 
            progBar.Location = new System.Drawing.Point(13, 489);
            progBar.Name = "progBar";
            progBar.Size = new System.Drawing.Size(186, 15);
            progBar.TabIndex = 10;
            progBar.Visible = false;
            // 
            // cboItiranCombo
            // 
            cboItiranCombo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboItiranCombo.BorderStyle = BorderStyle.None;
            cboItiranCombo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboItiranCombo.DropDown.AllowResize = false;
            cboItiranCombo.DropDownStyle = ComboBoxStyle.DropDownList;
            cboItiranCombo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboItiranCombo.ImeMode = ImeMode.Off;
            cboItiranCombo.ListHeaderPane.Visible = false;
            cboItiranCombo.Location = new System.Drawing.Point(79, 62);
            cboItiranCombo.Name = "cboItiranCombo";
            cboItiranCombo.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            GcShortcut1.SetShortcuts(cboItiranCombo, new GrapeCity.Win.Editors.ShortcutCollection(new Keys[] {Keys.Space}, new object[] {cboItiranCombo}, new string[] {"SwitchDropDown"}));
            cboItiranCombo.Size = new System.Drawing.Size(120, 20);
            cboItiranCombo.Spin.AllowSpin = false;
            cboItiranCombo.Spin.SpinOnKeys = false;
            cboItiranCombo.TabIndex = 1;
            cboItiranCombo.Visible = false;
            // 
            // Ani_ProgressRev1
            // 
            Ani_ProgressRev1.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent;
            Ani_ProgressRev1.Font = new System.Drawing.Font("ＭＳ ゴシック", 9f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            Ani_ProgressRev1.Location = new System.Drawing.Point(680, 12);
            Ani_ProgressRev1.Name = "Ani_ProgressRev1";
            Ani_ProgressRev1.Size = new System.Drawing.Size(100, 15);
            Ani_ProgressRev1.StepInterval = 100;
            Ani_ProgressRev1.TabIndex = 9;
            Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed;
            Ani_ProgressRev1.Visible = false;
            // 
            // cboJigyou
            // 
            cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            cboJigyou.BorderStyle = BorderStyle.None;
            cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            cboJigyou.DropDown.AllowResize = false;
            cboJigyou.DropDownStyle = ComboBoxStyle.DropDownList;
            cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            cboJigyou.ImeMode = ImeMode.Off;
            cboJigyou.ListHeaderPane.Visible = false;
            cboJigyou.Location = new System.Drawing.Point(56, 36);
            cboJigyou.Name = "cboJigyou";
            cboJigyou.Padding = new System.Windows.Forms.Padding(1, 0, 1, 1);
            cboJigyou.Size = new System.Drawing.Size(120, 20);
            cboJigyou.Spin.AllowSpin = false;
            cboJigyou.Spin.SpinOnKeys = false;
            cboJigyou.TabIndex = 0;
            cboJigyou.Visible = false;
            // 
            // txtDummy
            // 
            txtDummy.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtDummy.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtDummy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtDummy.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtDummy.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtDummy.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtDummy.Location = new System.Drawing.Point(598, 49);
            txtDummy.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtDummy.Name = "txtDummy";
            txtDummy.Size = new System.Drawing.Size(68, 22);
            txtDummy.TabIndex = 21;
            txtDummy.Text = "ダミー";
            txtDummy.Visible = false;
            // 
            // txtItiranTanPass
            // 
            txtItiranTanPass.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranTanPass.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranTanPass.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
            txtItiranTanPass.BorderStyle = BorderStyle.None;
            txtItiranTanPass.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranTanPass.DropDown.AllowDrop = false;
            txtItiranTanPass.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranTanPass.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranTanPass.Format = "Aa9";
            txtItiranTanPass.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranTanPass.ImeMode = ImeMode.Disable;
            txtItiranTanPass.Location = new System.Drawing.Point(489, 41);
            txtItiranTanPass.MaxLength = 20;
            txtItiranTanPass.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranTanPass.Name = "txtItiranTanPass";
            txtItiranTanPass.Size = new System.Drawing.Size(75, 15);
            txtItiranTanPass.TabIndex = 8;
            txtItiranTanPass.Visible = false;
            // 
            // txtItiranBugyoBmn_i
            // 
            txtItiranBugyoBmn_i.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranBugyoBmn_i.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranBugyoBmn_i.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            txtItiranBugyoBmn_i.BorderStyle = BorderStyle.None;
            txtItiranBugyoBmn_i.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            txtItiranBugyoBmn_i.DropDown.AllowDrop = false;
            txtItiranBugyoBmn_i.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranBugyoBmn_i.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranBugyoBmn_i.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranBugyoBmn_i.ImeMode = ImeMode.Off;
            txtItiranBugyoBmn_i.Location = new System.Drawing.Point(407, 36);
            txtItiranBugyoBmn_i.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranBugyoBmn_i.Name = "txtItiranBugyoBmn_i";
            txtItiranBugyoBmn_i.Size = new System.Drawing.Size(75, 19);
            txtItiranBugyoBmn_i.TabIndex = 7;
            txtItiranBugyoBmn_i.Text = "奉行i";
            txtItiranBugyoBmn_i.Visible = false;
            // 
            // txtItiranStr
            // 
            txtItiranStr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranStr.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranStr.BorderStyle = BorderStyle.None;
            txtItiranStr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            txtItiranStr.DropDown.AllowDrop = false;
            txtItiranStr.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranStr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranStr.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranStr.ImeMode = ImeMode.Hiragana;
            txtItiranStr.Location = new System.Drawing.Point(672, 66);
            txtItiranStr.MaxLength = 10;
            txtItiranStr.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranStr.Name = "txtItiranStr";
            txtItiranStr.Size = new System.Drawing.Size(75, 16);
            txtItiranStr.TabIndex = 9;
            txtItiranStr.Text = "印字文字";
            txtItiranStr.Visible = false;
            // 
            // txtItiranDaijinBmn
            // 
            txtItiranDaijinBmn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut;
            txtItiranDaijinBmn.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut;
            txtItiranDaijinBmn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow;
            txtItiranDaijinBmn.BorderStyle = BorderStyle.None;
            txtItiranDaijinBmn.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight;
            txtItiranDaijinBmn.DropDown.AllowDrop = false;
            txtItiranDaijinBmn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd;
            txtItiranDaijinBmn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup;
            txtItiranDaijinBmn.HighlightText = GrapeCity.Win.Editors.HighlightText.All;
            txtItiranDaijinBmn.ImeMode = ImeMode.Off;
            txtItiranDaijinBmn.Location = new System.Drawing.Point(672, 39);
            txtItiranDaijinBmn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte;
            txtItiranDaijinBmn.Name = "txtItiranDaijinBmn";
            txtItiranDaijinBmn.Size = new System.Drawing.Size(75, 19);
            txtItiranDaijinBmn.TabIndex = 22;
            txtItiranDaijinBmn.Text = "大臣";
            txtItiranDaijinBmn.Visible = false;
            // 
            // FRM_M29_001
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(7F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(792, 566);
            Name = "FRM_M29_001";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Form1";
            pnlFoot.ResumeLayout(false);
            pnlTitle.ResumeLayout(false);
            pnlTitle.PerformLayout();
            pnl1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)spdMaster).EndInit();
            ((System.ComponentModel.ISupportInitialize)spdMaster_Sheet1).EndInit();
            ((System.ComponentModel.ISupportInitialize)spdMaster_Sheet2).EndInit();
            ((System.ComponentModel.ISupportInitialize)spdMaster_Sheet3).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranNm).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranRm).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranYayoiBmn).EndInit();
            pnl2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)txtItiranCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranMstCd).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboItiranCombo).EndInit();
            ((System.ComponentModel.ISupportInitialize)cboJigyou).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtDummy).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranTanPass).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranBugyoBmn_i).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranStr).EndInit();
            ((System.ComponentModel.ISupportInitialize)txtItiranDaijinBmn).EndInit();
            ResumeLayout(false);
        }
    }
}

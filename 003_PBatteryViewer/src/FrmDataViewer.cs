/*
 * Presents one battery data set in a dockable document window with four tabs: a formatted record
 * grid, a plot with pass, warn and fail counts, a threshold grid, and a trend list with its own
 * plot. The form keeps little state of its own. It reads mController.Property for colours and
 * thresholds and hands every redraw and recount back to the controller, passing combo box indexes
 * cast straight to view enums. Grid cells are rendered in CellFormatting handlers, which read
 * hidden sibling columns of the same row (exist flag, range, judge, thresholds) and replace the
 * bound value with display text, colour and unit. Combo changes toggle column and label visibility
 * and then ask the controller to redraw and recount; SetJudgeCount writes the counts back into
 * read-only boxes, whose TextChanged handlers colour them. Context menus add data numbers to the
 * trend, remove them, or check and uncheck them, and each such change ends with a trend redraw.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using PBattery;
using WeifenLuo.WinFormsUI.Docking;
using OxyPlot;
using OxyPlot.WindowsForms;
using System.Reflection;
using OxyPlot.Series;
using PBatteryViewer.Properties;

namespace PBatteryViewer
{
    public partial class FrmDataViewer : DockContent
    {
        /// <summary>
        /// コントローラのインスタンス
        /// </summary>
        private BatteryViewerController mController;

        /// <summary>
        /// データグリッド、グラフ、閾値の表示を行うコントロール
        /// </summary>
        private TabControl tbBattery;
        /// <summary>
        /// Outer grid of the form: InitializeComponent puts the title label and tbxTitle in row 0,
        /// the unit label and tbxComment in row 1, and tbBattery in row 2 spanning both columns,
        /// with pnlBattery hosting it.
        /// </summary>
        private TableLayoutPanel tableLayoutPanel1;
        private Label lblTimeTitle;
        private Label lblUnit;
        private XComponents.WatermarkTextBox tbxTitle;
        /// <summary>
        /// Pages of tbBattery, added in the order data, graph, threshold, then tbPageTrend;
        /// tbBattery starts on index 0.
        /// </summary>
        private TabPage tbPgData;
        private TabPage tbPgGraph;
        private TabPage tbPgThreshold;
        private XComponents.WatermarkTextBox tbxComment;
        private Panel pnlBattery;
        private TableLayoutPanel tblPnlData;
        private TableLayoutPanel tblPnlGraph;
        private TableLayoutPanel tblPnlThreshold;
        private Label lblParamData;
        private Label lblParamGraph;
        private Label lblXcntGraph;
        private Label lblYsclGraph;
        private Label lblParamThresh;
        /// <summary>
        /// SelectedIndex is cast straight to EDataParameter in several handlers, so the four
        /// resource items must stay in that enum's order.
        /// </summary>
        private XComponents.ComboBoxEx cbxParameterData;
        /// <summary>
        /// The index is cast to EViewParameter for UpdateGraph, SetJudgeCount and
        /// SwitchGraphJudgeCountVisibility; three resource items are loaded into it.
        /// </summary>
        private XComponents.ComboBoxEx cbxParameterGraph;
        /// <summary>
        /// The index is cast to EViewAxisX whenever the main plot is redrawn; five resource items.
        /// </summary>
        private XComponents.ComboBoxEx cbxXaxisCountGraph;
        /// <summary>
        /// The index is cast to EViewAxisY whenever the main plot is redrawn; two resource items.
        /// </summary>
        private XComponents.ComboBoxEx cbxYaxisScaleGraph;
        /// <summary>
        /// The index is cast to EDataParameter to show or hide dgvThresh column groups; three
        /// resource items.
        /// </summary>
        private XComponents.ComboBoxEx cbxParameterThresh;
        /// <summary>
        /// Main record grid. Its display text, colours and units come from dgvData_CellFormatting
        /// rather than from the raw bound values, and its column order is reset on every
        /// DataBindingComplete.
        /// </summary>
        private DataGridView dgvData;
        /// <summary>
        /// Threshold grid bound to the same record property names as dgvData; after binding, only
        /// the number, range, threshold and unit columns stay visible.
        /// </summary>
        private DataGridView dgvThresh;
        /// <summary>
        /// Main plot. Its model must hold a LineAnnotation at Annotations[0] before the
        /// add-to-trend menu item is used, and right clicks hit-test its model.
        /// </summary>
        private OxyPlot.WindowsForms.PlotView pltvGraph;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn1;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn2;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn3;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn4;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn5;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn6;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn7;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn8;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn9;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn10;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn11;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn12;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn13;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn14;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn15;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn16;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn17;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn18;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn19;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn20;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn21;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn22;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn23;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn24;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn25;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn26;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn27;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn28;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn29;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn30;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn31;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn32;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn33;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn34;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn35;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn36;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn37;
        private XComponents.DataGridViewWatermarkColumn dataGridViewWatermarkColumn38;
        /// <summary>
        /// Header rows of the data and graph tabs hold the pass, warn and fail labels in columns 0,
        /// 2 and 4 and their count boxes in columns 1, 3 and 5.
        /// </summary>
        private TableLayoutPanel tblPnlDataHeader;
        private TableLayoutPanel tblPnlGraphHeader;
        private TableLayoutPanel tblPnlThreshHeader;
        private Label lblGraphJudgePass;
        private Label lblGraphJudgeWarn;
        private Label lblGraphJudgeFail;
        private Label lblDataJudgePass;
        private Label lblDataJudgeWarn;
        private Label lblDataJudgeFail;
        /// <summary>
        /// Read-only count boxes of the data tab. Only SetJudgeCount writes their text, and each
        /// box's TextChanged handler recolours it from that text.
        /// </summary>
        private TextBox tbxDataJudgePass;
        private TextBox tbxDataJudgeWarn;
        private TextBox tbxDataJudgeFail;
        /// <summary>
        /// Read-only count boxes of the graph tab, filled by SetJudgeCount and hidden per parameter
        /// by SwitchGraphJudgeCountVisibility.
        /// </summary>
        private TextBox tbxGraphJudgePass;
        private TextBox tbxGraphJudgeWarn;
        private TextBox tbxGraphJudgeFail;

        /// <summary>
        /// Read-only accessors so code outside the form can bind the grids and assign plot models;
        /// each returns the control created in InitializeComponent.
        /// </summary>
        public DataGridView DgvData { get { return dgvData; } }
        public DataGridView DgvThresh { get { return dgvThresh; } }
        public DataGridView DgvTrend { get { return dgvTrend; } }
        public OxyPlot.WindowsForms.PlotView PltvGraph { get { return pltvGraph; } }
        public OxyPlot.WindowsForms.PlotView PlvTrend { get { return plvTrend; } }

        /// <summary>
        /// Combo accessors for reading selections from outside. The names differ from the fields:
        /// CbxAxisCountGraphX returns cbxXaxisCountGraph, and CbxParameterTrend returns
        /// cbxTrendParameter.
        /// </summary>
        public XComponents.ComboBoxEx CbxParameterData { get { return cbxParameterData; } }
        public XComponents.ComboBoxEx CbxParameterGraph { get { return cbxParameterGraph; } }
        public XComponents.ComboBoxEx CbxAxisCountGraphX { get { return cbxXaxisCountGraph; } }
        public XComponents.ComboBoxEx CbxAxisScaleGraphY { get { return cbxYaxisScaleGraph; } }
        public XComponents.ComboBoxEx CbxParameterTrend { get { return cbxTrendParameter; } }
        public XComponents.ComboBoxEx CbxAxisXTrend { get { return cbxTrendXAxis; } }
        public XComponents.ComboBoxEx CbxAxisYTrend { get { return cbxTrendYAxis; } }

        /// <summary>
        /// LblTitle returns lblTimeTitle. TbxTitle and TbxComment return WatermarkTextBox fields
        /// through the TextBox type, so callers see only TextBox members.
        /// </summary>
        public Label LblTitle { get { return lblTimeTitle; } }
        public TextBox TbxTitle { get { return tbxTitle; } }
        public Label LblUnit { get { return lblUnit; } }
        public TextBox TbxComment { get { return tbxComment; } }

        /// <summary>
        /// Count box backgrounds used when a count above zero is shown. InitializeComponent sets
        /// the same ARGB values as the boxes' starting BackColor, so the boxes look coloured until
        /// their text first changes.
        /// </summary>
        private Color mColorGreen = Color.FromArgb(128, 255, 128);
        private Color mColorYellow = Color.FromArgb(255, 255, 128);
        private Color mColorRed = Color.FromArgb(255, 128, 128);
        /// <summary>
        /// Fourth tab. It holds spltContainerTrend, whose Panel1 has dgvTrend and whose Panel2 has
        /// plvTrend, tableLayoutPanel2 and the footer with the trend selectors.
        /// </summary>
        private TabPage tbPageTrend;
        private SplitContainer spltContainerTrend;
        private OxyPlot.WindowsForms.PlotView plvTrend;
        private TableLayoutPanel tableLayoutPanel2;
        private TableLayoutPanel tblPnlTrendFooter;
        private Label lblParamTrend;
        /// <summary>
        /// Menu for pltvGraph, opened by pltvGraph_MouseDown only when a right click hits a plot
        /// element; its items add a data number to the trend and show the plot hint.
        /// </summary>
        private ContextMenuStrip cmBatteryPlot;
        private ToolStripMenuItem tsmAddTrend_Graph;
        /// <summary>
        /// Trend list. Its columns bind Selected, D_Num, Str_Num, DataList and Color, and the
        /// Selected check box drives redraws of plvTrend through CellValueChanged.
        /// </summary>
        private DataGridView dgvTrend;
        private Label lblAxisXTrend;
        private Label lblAxisYTrend;
        /// <summary>
        /// Trend selectors. Their indexes are cast to EViewParameter, EViewTrendAxisX and
        /// EViewAxisY on every trend redraw, and they hold three, five and two resource items.
        /// </summary>
        private XComponents.ComboBoxEx cbxTrendParameter;
        private XComponents.ComboBoxEx cbxTrendXAxis;
        private XComponents.ComboBoxEx cbxTrendYAxis;
        /// <summary>
        /// Menu for dgvData; its one item adds every selected row's data number to the trend.
        /// </summary>
        private ContextMenuStrip cmBatteryData;
        private ToolStripMenuItem tsmAddTrend_Data;
        /// <summary>
        /// Menu for dgvTrend: remove the selected rows from the trend, or check or uncheck the
        /// Selected cells of the selected rows.
        /// </summary>
        private ContextMenuStrip cmTrendData;
        private ToolStripMenuItem tsmTrend_Remove_Data;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripMenuItem tsmTrend_Check_Data;
        private ToolStripMenuItem tsmTrend_Uncheck_Data;
        /// <summary>
        /// Bound to Selected. Edits are committed as soon as the cell becomes dirty, so each click
        /// redraws the trend plot.
        /// </summary>
        private DataGridViewCheckBoxColumn Col_Trend_Selected;
        /// <summary>
        /// Bound to D_Num and read-only. The remove item reads it as a boxed int, and SortCompare
        /// orders it numerically.
        /// </summary>
        private XComponents.DataGridViewWatermarkColumn Col_Trend_Num;
        private XComponents.DataGridViewWatermarkColumn Col_Trend_NumStr;
        private DataGridViewTextBoxColumn Col_Trend_DataList;
        private DataGridViewTextBoxColumn Col_Color;
        /// <summary>
        /// Owns the context menus and the tooltip created with it in InitializeComponent; Dispose
        /// releases it.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// dgvThresh columns. They bind the same property names as the Col_D_ columns, and
        /// dgvThresh_CellFormatting reads Col_T_Exist, Col_T_Judge and both range columns of each
        /// row to format the others.
        /// </summary>
        private XComponents.DataGridViewWatermarkColumn Col_T_Exist;
        private XComponents.DataGridViewWatermarkColumn Col_T_Date;
        private XComponents.DataGridViewWatermarkColumn Col_T_Time;
        private XComponents.DataGridViewWatermarkColumn Col_T_DataNum;
        private XComponents.DataGridViewWatermarkColumn Col_T_RangeR;
        private XComponents.DataGridViewWatermarkColumn Col_T_WarningR;
        private XComponents.DataGridViewWatermarkColumn Col_T_WRUnit;
        private XComponents.DataGridViewWatermarkColumn Col_T_FailR;
        private XComponents.DataGridViewWatermarkColumn Col_T_FRUnit;
        private XComponents.DataGridViewWatermarkColumn Col_T_RangeV;
        private XComponents.DataGridViewWatermarkColumn Col_T_WarningV;
        private XComponents.DataGridViewWatermarkColumn Col_T_WVUnit;
        private XComponents.DataGridViewWatermarkColumn Col_T_R;
        private XComponents.DataGridViewWatermarkColumn Col_T_V;
        private XComponents.DataGridViewWatermarkColumn Col_T_T;
        private XComponents.DataGridViewWatermarkColumn Col_T_TUnit;
        private XComponents.DataGridViewWatermarkColumn Col_T_Judge;
        private XComponents.DataGridViewWatermarkColumn Col_T_Comment;
        private XComponents.DataGridViewWatermarkColumn Col_T_Freq;
        /// <summary>
        /// One tooltip shared by the hint items of both plots.
        /// </summary>
        private ToolTip toolTipGraph;
        /// <summary>
        /// Menu for plvTrend, shown on every right click, with a single hint item.
        /// </summary>
        private ContextMenuStrip cmTrendPlot;
        private ToolStripMenuItem tsmShowGraphHint;
        private ToolStripMenuItem tsmShowTrendGraphHint;
        /// <summary>
        /// dgvData columns bound by property name. Col_D_RUnit and Col_D_VUnit have no
        /// DataPropertyName, so their text is produced only by dgvData_CellFormatting.
        /// </summary>
        private XComponents.DataGridViewWatermarkColumn Col_D_Exist;
        private XComponents.DataGridViewWatermarkColumn Col_D_DataNum;
        private XComponents.DataGridViewWatermarkColumn Col_D_Date;
        private XComponents.DataGridViewWatermarkColumn Col_D_Time;
        private XComponents.DataGridViewWatermarkColumn Col_D_RangeR;
        private XComponents.DataGridViewWatermarkColumn Col_D_R;
        private XComponents.DataGridViewWatermarkColumn Col_D_RUnit;
        private XComponents.DataGridViewWatermarkColumn Col_D_RangeV;
        private XComponents.DataGridViewWatermarkColumn Col_D_V;
        private XComponents.DataGridViewWatermarkColumn Col_D_VUnit;
        private XComponents.DataGridViewWatermarkColumn Col_D_T;
        private XComponents.DataGridViewWatermarkColumn Col_D_TUnit;
        private XComponents.DataGridViewWatermarkColumn Col_D_Judge;
        private XComponents.DataGridViewWatermarkColumn Col_D_Comment;
        private XComponents.DataGridViewWatermarkColumn Col_D_WarningR;
        private XComponents.DataGridViewWatermarkColumn Col_D_FailR;
        private XComponents.DataGridViewWatermarkColumn Col_D_WarningV;
        private XComponents.DataGridViewWatermarkColumn Col_D_Freq;

        /// <summary>
        /// Builds the controls, stores the controller and selects the first item in every combo
        /// box, which already raises their SelectedIndexChanged handlers.
        /// </summary>
        public FrmDataViewer(BatteryViewerController controller)
        {
            // Must run first, because it creates every field used below.
            InitializeComponent();
            // Assigned before the SelectedIndex calls. Moving an index from -1 to 0 raises
            // SelectedIndexChanged, and the data, graph and trend handlers all dereference
            // mController.
            mController = controller;

            // 初期選択
            cbxParameterData.SelectedIndex = 0;
            // The graph handlers return at once while mController.Property is null, so these
            // assignments redraw only when a property is already present.
            cbxParameterGraph.SelectedIndex = 0;
            cbxXaxisCountGraph.SelectedIndex = 0;
            cbxYaxisScaleGraph.SelectedIndex = 0;
            cbxParameterThresh.SelectedIndex = 0;

            // The trend handlers make no Property check, so each of these three assignments calls
            // mController.UpdateGraphTrend during construction.
            cbxTrendParameter.SelectedIndex = 0;
            cbxTrendXAxis.SelectedIndex = 0;
            cbxTrendYAxis.SelectedIndex = 0;

            // Only the three grids get double buffering; the plot views are left as they are.
            EnableDoubleBuffering(dgvData);
            EnableDoubleBuffering(dgvThresh);
            EnableDoubleBuffering(dgvTrend);
        }

        /// <summary>
        /// Writes the pass, warn and fail counts into both tab headers, choosing per tab which
        /// totals of judge_count fit the current selection. Example: with PassR 5, WarnR 2, FailR
        /// 1, PassV 6 and WarnV 1, a graph selection of _V shows 6, 1, 0, and a data selection of
        /// _R shows 5, 2, 1. Each text assignment raises that box's TextChanged handler, which
        /// recolours it.
        /// </summary>
        public void SetJudgeCount(BatteryJudgeCount judge_count)
        {
            // Selections are read at call time, so a later combo change needs another call. The
            // graph switch has no default, so an index outside its six cases leaves the graph
            // boxes unchanged.
            EViewParameter graph_param = (EViewParameter)cbxParameterGraph.SelectedIndex;
            EDataParameter data_param = (EDataParameter)cbxParameterData.SelectedIndex;

                // グラフ
            switch (graph_param)
            {
                // R判定のみ表示。記録抽出でカウントしたR判定の値を表示
                case EViewParameter._R:
                    tbxGraphJudgePass.Text = judge_count.PassR.ToString();
                    tbxGraphJudgeWarn.Text = judge_count.WarnR.ToString();
                    tbxGraphJudgeFail.Text = judge_count.FailR.ToString();
                    break;
                    // V判定のみ表示。記録抽出でカウントしたV判定の値を表示
                case EViewParameter._V:
                    tbxGraphJudgePass.Text = judge_count.PassV.ToString();
                    tbxGraphJudgeWarn.Text = judge_count.WarnV.ToString();
                    // The V case always writes "0" to the fail box, and
                    // SwitchGraphJudgeCountVisibility hides that box for _V.
                    tbxGraphJudgeFail.Text = "0";
                    break;
                    // T判定はなし
                case EViewParameter._T:
                    // T selections show zero for every count.
                    tbxGraphJudgePass.Text = "0";
                    tbxGraphJudgeWarn.Text = "0";
                    tbxGraphJudgeFail.Text = "0";
                    break;
                // Only the combined R and V selection uses the overall Pass, Warn and Fail totals.
                case EViewParameter._R_V:
                    // R判定とV判定すべて
                    tbxGraphJudgePass.Text = judge_count.Pass.ToString();
                    tbxGraphJudgeWarn.Text = judge_count.Warn.ToString();
                    tbxGraphJudgeFail.Text = judge_count.Fail.ToString();
                    break;
                // Mixed selections that include T count only their R or V part, since T adds no
                // counts.
                case EViewParameter._R_T:
                    tbxGraphJudgePass.Text = judge_count.PassR.ToString();
                    tbxGraphJudgeWarn.Text = judge_count.WarnR.ToString();
                    tbxGraphJudgeFail.Text = judge_count.FailR.ToString();
                    break;
                case EViewParameter._V_T:
                    tbxGraphJudgePass.Text = judge_count.PassV.ToString();
                    tbxGraphJudgeWarn.Text = judge_count.WarnV.ToString();
                    tbxGraphJudgeFail.Text = "0";
                    break;
            }

            // The data tab follows the same pattern, with _All and any unlisted index using the
            // overall totals.
            switch (data_param)
            {
                // 全てのパラメタ
                case EDataParameter._All:
                    tbxDataJudgePass.Text = judge_count.Pass.ToString();
                    tbxDataJudgeWarn.Text = judge_count.Warn.ToString();
                    tbxDataJudgeFail.Text = judge_count.Fail.ToString();
                    break;
                    // R表示のときはR判定のみカウント
                case EDataParameter._R:
                    tbxDataJudgePass.Text = judge_count.PassR.ToString();
                    tbxDataJudgeWarn.Text = judge_count.WarnR.ToString();
                    tbxDataJudgeFail.Text = judge_count.FailR.ToString();
                    break;
                    // V表示のときはV判定のみカウント
                case EDataParameter._V:
                    tbxDataJudgePass.Text = judge_count.PassV.ToString();
                    tbxDataJudgeWarn.Text = judge_count.WarnV.ToString();
                    tbxDataJudgeFail.Text = "0";
                    break;
                    // 温度のときは判定カウントしない
                case EDataParameter._T:
                    tbxDataJudgePass.Text = "0";
                    tbxDataJudgeWarn.Text = "0";
                    tbxDataJudgeFail.Text = "0";
                    break;
                default:
                    // すべてのパラメータ
                    tbxDataJudgePass.Text = judge_count.Pass.ToString();
                    tbxDataJudgeWarn.Text = judge_count.Warn.ToString();
                    tbxDataJudgeFail.Text = judge_count.Fail.ToString();
                    break;
            }
        }

        #region "データグリッドイベント"
        /// <summary>
        /// Formats one visible dgvData cell per call from the hidden cells of the same row: the
        /// exist flag, ranges, judge string and thresholds. Each branch replaces e.Value with
        /// display text and sets FormattingApplied, so the grid shows that text instead of the
        /// bound value. Columns not listed are left to the grid's own formatting. R, V and their
        /// unit cells share one colouring rule, so a unit cell always takes the background of its
        /// value cell.
        /// </summary>
        private void dgvData_CellFormatting(object sender, System.Windows.Forms.DataGridViewCellFormattingEventArgs e)
        {
            int r_idx = e.RowIndex;
            int c_idx = e.ColumnIndex;

            // Negative indexes belong to header cells, which have no row data to format.
            if (r_idx < 0) return;
            if (c_idx < 0) return;

            bool b_exist = false;
            // Sibling cells are found by column name. A cell that is not a
            // DataGridViewWatermarkCell comes back null and is treated as empty below.
            var cell_exist = dgvData.Rows[r_idx].Cells["Col_D_Exist"] as XComponents.DataGridViewWatermarkCell;
            var cell_range_r = dgvData.Rows[r_idx].Cells["Col_D_RangeR"] as XComponents.DataGridViewWatermarkCell;
            var cell_range_v = dgvData.Rows[r_idx].Cells["Col_D_RangeV"] as XComponents.DataGridViewWatermarkCell;
            var cell_judge = dgvData.Rows[r_idx].Cells["Col_D_Judge"] as XComponents.DataGridViewWatermarkCell;
            var cell_r = dgvData.Rows[r_idx].Cells["Col_D_R"] as XComponents.DataGridViewWatermarkCell;
            var cell_v = dgvData.Rows[r_idx].Cells["Col_D_V"] as XComponents.DataGridViewWatermarkCell;

            //閾値セル
            var cell_r_fail = dgvData.Rows[r_idx].Cells["Col_D_FailR"] as XComponents.DataGridViewWatermarkCell;
            // Threshold cells come from the hidden Col_D_WarningR, Col_D_FailR and Col_D_WarningV
            // columns; no V fail column is read.
            var cell_r_warn = dgvData.Rows[r_idx].Cells["Col_D_WarningR"] as XComponents.DataGridViewWatermarkCell;
            var cell_v_warn = dgvData.Rows[r_idx].Cells["Col_D_WarningV"] as XComponents.DataGridViewWatermarkCell;

            // Without an exist cell the row cannot be judged, so no cell of it is formatted.
            if (cell_exist == null) return;
            // b_exist stays false when the value is null or its text is not a Boolean string such
            // as "True", and false makes every branch show the untested state.
            if (cell_exist.Value != null)
            {
                Boolean.TryParse(cell_exist.Value.ToString(), out b_exist);
            }

            // R value: GetCellPropertyR returns the text and both colours in one call.
            if (dgvData.Columns[c_idx].Name == "Col_D_R")
            {
                string format_r_str = "";
                // Each nested conditional turns a missing cell or a null value into "", so the
                // helpers never receive null strings.
                var str_range_r = cell_range_r == null ? "" : cell_range_r.Value == null ? "" : cell_range_r.Value.ToString();
                var str_judge = cell_judge == null ? "" : cell_judge.Value == null ? "" : cell_judge.Value.ToString();
                var str_r = cell_r == null ? "" : cell_r.Value == null ? "" : cell_r.Value.ToString();
                var str_r_warn = cell_r_warn == null ? "" : cell_r_warn.Value == null ? "" : cell_r_warn.Value.ToString();
                var str_r_fail = cell_r_fail == null ? "" : cell_r_fail.Value == null ? "" : cell_r_fail.Value.ToString();
                Color back_color_r = System.Drawing.SystemColors.Window;
                Color fore_color_r = System.Drawing.SystemColors.ControlText;
                GetCellPropertyR(b_exist, str_judge, str_range_r, str_r, str_r_warn, str_r_fail, out back_color_r, out fore_color_r, out format_r_str);
                e.Value = format_r_str;
                e.CellStyle.BackColor = back_color_r;
                e.CellStyle.ForeColor = fore_color_r;
                // Marks the text as final, so the grid displays it without applying its own
                // formatting.
                e.FormattingApplied = true;

            }
            else if (dgvData.Columns[c_idx].Name == "Col_D_V")
            {
                // V value: handled like R but with only a warning threshold, which is passed on to
                // GetCellPropertyV.
                string format_v_str = "";
                var str_range_v = cell_range_v == null ? "" : cell_range_v.Value == null ? "" : cell_range_v.Value.ToString();
                var str_judge = cell_judge == null ? "" : cell_judge.Value == null ? "" : cell_judge.Value.ToString();
                var str_v = cell_v == null ? "" : cell_v.Value == null ? "" : cell_v.Value.ToString();
                var str_v_warn = cell_v_warn == null ? "" : cell_v_warn.Value == null ? "" : cell_v_warn.Value.ToString();
                Color back_color_v = System.Drawing.SystemColors.Window;
                Color fore_color_v = System.Drawing.SystemColors.ControlText;
                GetCellPropertyV(b_exist, str_judge, str_range_v, str_v, str_v_warn, out back_color_v, out fore_color_v, out format_v_str);
                e.Value = format_v_str;
                e.CellStyle.BackColor = back_color_v;
                e.CellStyle.ForeColor = fore_color_v;
                e.FormattingApplied = true;
            }
            else if (dgvData.Columns[c_idx].Name == "Col_D_T")
            {
                // T value: only the text colour changes; there is no threshold colouring for T.
                string format_t_str = "";

                if (b_exist)
                {
                    e.CellStyle.ForeColor = System.Drawing.SystemColors.ControlText;

                    //無入力対策
                    if (e.Value == null)
                    {
                        // A null bound value shows empty text and returns before FormattingApplied
                        // is set.
                        e.Value = format_t_str;
                        return;
                    }

                    string t_str = e.Value.ToString();
                    // GetDispValueT turns the raw bound text into display text; when it fails, the
                    // cell is blanked.
                    if (!BatteryConst.GetDispValueT(t_str, out format_t_str))
                    {
                        format_t_str = "";

                    }
                    else
                    {
                        // Success with empty text is shown in grey as Txt_NoSensor, which keeps it
                        // apart from a parse failure, which stays blank.
                        if (String.IsNullOrEmpty(format_t_str))
                        {
                            format_t_str = Resources.Txt_NoSensor;
                            e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                        }
                    }
                }
                else
                {
                    // Rows without data show Txt_NotTested in grey.
                    e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                    format_t_str = Resources.Txt_NotTested;
                }

                e.Value = format_t_str;
                e.FormattingApplied = true;
            }
            else if (dgvData.Columns[c_idx].Name == "Col_D_RUnit")
            {
                // R unit: this column is unbound, so its text exists only here. The background is
                // computed with the same arguments as the R cell, so both cells match.
                string str_unit_r = "";
                var str_range_r = cell_range_r == null ? "" : cell_range_r.Value == null ? "" : cell_range_r.Value.ToString();
                var str_judge = cell_judge == null ? "" : cell_judge.Value == null ? "" : cell_judge.Value.ToString();
                var str_r = cell_r == null ? "" : cell_r.Value == null ? "" : cell_r.Value.ToString();
                var str_r_warn = cell_r_warn == null ? "" : cell_r_warn.Value == null ? "" : cell_r_warn.Value.ToString();
                var str_r_fail = cell_r_fail == null ? "" : cell_r_fail.Value == null ? "" : cell_r_fail.Value.ToString();
                Color back_color = System.Drawing.SystemColors.Window;
                Color fore_color_r = System.Drawing.SystemColors.ControlText;
                // 抵抗値用のセルの列だけ取得退避しておき、
                // 背景色はそちらを参照して実施
                GetCellPropertyColorR(b_exist, str_judge, str_range_r, str_r, str_r_warn, str_r_fail, out back_color, out fore_color_r);
                // The unit comes from the R range only when the row has data; a range that does
                // not parse leaves the unit empty.
                if (b_exist)
                {
                    // 抵抗値がある場合は単位を取得
                    EBRangeR range_r;
                    if (BatteryConst.GetRangeR(cell_range_r.Value.ToString(), out range_r))
                    {
                        str_unit_r = BatteryConst.GetUnitR(range_r);
                    }
                }

                e.Value = str_unit_r;
                e.CellStyle.BackColor = back_color;
                e.FormattingApplied = true;
            }
            else if (dgvData.Columns[c_idx].Name == "Col_D_VUnit")
            {
                string str_unit_v = "";
                var str_range_v = cell_range_v == null ? "" : cell_range_v.Value == null ? "" : cell_range_v.Value.ToString();
                var str_judge = cell_judge == null ? "" : cell_judge.Value == null ? "" : cell_judge.Value.ToString();
                var str_v = cell_v == null ? "" : cell_v.Value == null ? "" : cell_v.Value.ToString();
                var str_v_warn = cell_v_warn == null ? "" : cell_v_warn.Value == null ? "" : cell_v_warn.Value.ToString();
                Color back_color_v = System.Drawing.SystemColors.Window;
                Color fore_color_v = System.Drawing.SystemColors.ControlText;
                if (b_exist)
                {
                    // 電圧値がある場合は単位を取得
                    EBRangeV range_v;
                    if (BatteryConst.GetRangeV(cell_range_v.Value.ToString(), out range_v))
                    {
                        str_unit_v = BatteryConst.GetUnitV(range_v);
                    }
                }
                //電圧値のみ対象
                GetCellPropertyColorV(b_exist, str_judge, str_range_v, str_v, str_v_warn, out back_color_v, out fore_color_v);
                e.Value = str_unit_v;

                e.CellStyle.BackColor = back_color_v;
                e.FormattingApplied = true;

            }
            else if(dgvData.Columns[c_idx].Name == "Col_D_TUnit")
            {
                // T unit: bound to tempunit. GetUnitT parses the raw value into EBUnitT, and the
                // other GetUnitT overload maps that to display text. Rows without data show
                // nothing.
                string unit_t = "";
                if (b_exist)
                {
                    EBUnitT unit;
                    if (BatteryConst.GetUnitT(e.Value.ToString(), out unit))
                    {
                        unit_t = BatteryConst.GetUnitT(unit);
                    }
                }
                e.Value = unit_t;
                e.FormattingApplied = true;
            }
            else if(dgvData.Columns[c_idx].Name == "Col_D_Judge")
            {
                // Judge column: warning and failing judges get a background from the property's R
                // colours, and a colour string that does not parse falls back to the BatteryConst
                // default.
                string str_judge = cell_judge == null ? "" : cell_judge.Value == null ? "" : cell_judge.Value.ToString();
                Color back_color = System.Drawing.SystemColors.Window;
                Color default_color_warn;
                Color default_color_fail;
                BatteryColorHelper.GetColor(BatteryConst.GetDefaultColor(EBParameter.Warn), out default_color_warn);
                BatteryColorHelper.GetColor(BatteryConst.GetDefaultColor(EBParameter.Fail), out default_color_fail);
                
                // Both R colour strings must be present. With no property, or with either string
                // empty, every judge keeps the Window background, and the defaults are not used.
                if (mController.Property != null)
                {
                    if (!String.IsNullOrEmpty(mController.Property.ColorWarnR) && !String.IsNullOrEmpty(mController.Property.ColorFailR))
                    {
                        string color_warn = mController.Property.ColorWarnR;
                        string color_fail = mController.Property.ColorFailR;
                        Color colorwarn;
                        Color colorfail;
                        // 色
                        if (str_judge == BatteryConst.GetJudgeString(EBJudge.Warn))
                        {
                            // Only exact matches of the Warn and Fail judge strings are coloured;
                            // any other text keeps the Window background.
                            if (!BatteryColorHelper.GetColor(color_warn, out colorwarn))
                            {
                                back_color = default_color_warn;
                            }
                            else
                            {
                                back_color = colorwarn;
                            }
                        }
                        else if (str_judge == BatteryConst.GetJudgeString(EBJudge.Fail))
                        {
                            if (!BatteryColorHelper.GetColor(color_fail, out colorfail))
                            {
                                back_color = default_color_fail;
                            }
                            else
                            {
                                back_color = colorfail;
                            }
                        }
                    }
                }

                // 背景色、テキスト表示
                e.CellStyle.BackColor = back_color;
                // The judge text itself is shown unchanged.
                e.Value = str_judge;
                e.FormattingApplied = true;
            }
        }

        
        /// <summary>
        /// 指定されたセルの書式を取得する
        /// </summary>
        private void GetCellPropertyR(bool b_exist, string str_judge, string str_range_r, string str_r, string str_r_warn, string str_r_fail, out Color back_color_r, out Color fore_color_r, out string str_format_r)
        {
            // Splits the work into GetCellPropertyValueR for the text and GetCellPropertyColorR
            // for the colours. The initial values only satisfy the out rule, since both helpers
            // overwrite them, and the range returned by the value helper is not used here.
            back_color_r = System.Drawing.SystemColors.Window;
            fore_color_r = System.Drawing.SystemColors.ControlText;
            str_format_r = "";

            EBRangeR range_r = (EBRangeR)0;

            // 値を取得。ここで取得するが色は別で取る
            str_format_r = GetCellPropertyValueR(b_exist, str_r, str_range_r, out range_r);
            GetCellPropertyColorR(b_exist, str_judge, str_range_r, str_r, str_r_warn, str_r_fail, out back_color_r, out fore_color_r);
        }

        /// <summary>
        /// 指定されたセルの値を取得する
        ///  →色付けを分けたため、現在は値のみ取得する
        /// </summary>
        /// <param name="b_exist"></param>
        /// <param name="str_r"></param>
        /// <param name="str_range_r"></param>
        /// <param name="range_r"></param>
        /// <returns></returns>
        private string GetCellPropertyValueR(bool b_exist, string str_r, string str_range_r, out EBRangeR range_r)
        {
            // Builds the display text for an R value using its range; rows without data get
            // Txt_NotTested. The range is parsed before the exist check and is returned through
            // range_r either way.
            string str_format_r = "";
            range_r = (EBRangeR)0;

            // 抵抗値用のセルの列だけ取得退避しておき、
            BatteryConst.GetRangeR(str_range_r, out range_r);
            if (b_exist)
            {
                // 判定がある場合は値を取得
                string str_unit_r;
                // The unit output is dropped because the separate unit column shows it.
                BatteryConst.GetDispValueR(str_r, range_r, out str_format_r, out str_unit_r);
            }
            else
            {
                // 判定がない場合は未測定
                str_format_r = Resources.Txt_NotTested;
            }

            return str_format_r;
        }

        /// <summary>
        /// セルの色を計算して返す
        /// </summary>
        /// <param name="b_exist"></param>
        /// <param name="str_judge"></param>
        /// <param name="str_r"></param>
        /// <param name="str_range_r"></param>
        /// <param name="back_color_r"></param>
        /// <param name="fore_color_r"></param>
        private void GetCellPropertyColorR(bool b_exist, string str_judge, string str_range_r, string str_r, string str_r_warn, string str_r_fail, out Color back_color_r, out Color fore_color_r)
        {
            // Chooses the R cell background from the measured value against the row's thresholds.
            // The colour changes only when the row has data, its judge parses and is not None, and
            // the property holds both R colours and they parse. Every early return keeps the
            // Window background. The text colour stays ControlText unless the row has no data.
            back_color_r = System.Drawing.SystemColors.Window;
            fore_color_r = System.Drawing.SystemColors.ControlText;
            EBRangeR range_r = (EBRangeR)0;

            // NG判定の場合は色を変更
            if (b_exist)
            {
                EBJudge judge;

                // The range is needed to turn str_r into a number that can be compared with the
                // thresholds.
                BatteryConst.GetRangeR(str_range_r, out range_r);
                if (BatteryConst.GetJudge(str_judge, out judge))
                {
                    // 無
                    if (judge != EBJudge.None)
                    {
                        // The Over error string takes the fail colour without any numeric
                        // comparison, since it carries no number.
                        if (str_r == BatteryConst.GetErrStringR(EErrorR.Over, 0))
                        {
                            if (mController.Property == null) return;
                            string color = mController.Property.ColorFailR;
                            BatteryColorHelper.GetColor(color, out back_color_r);
                        }
                        else
                        {
                            // The value and both thresholds are converted to doubles; NaN marks
                            // one that could not be read.
                            double d_r = BatteryConst.GetDoubleValueR(str_r, range_r, true);
                            double d_r_fail = BatteryConst.GetDoubleValueThR(str_r_fail, true, true);
                            double d_r_warn = BatteryConst.GetDoubleValueThR(str_r_warn, true, true);

                            // These checks come after the conversions, so a missing property or
                            // colour string still returns the Window background.
                            if (mController.Property == null) return;
                            if (String.IsNullOrEmpty(mController.Property.ColorFailR)) return;
                            if (String.IsNullOrEmpty(mController.Property.ColorWarnR)) return;

                            string color_fail = mController.Property.ColorFailR;
                            string color_warn = mController.Property.ColorWarnR;
                            Color c_fail = SystemColors.Window;
                            Color c_warn = SystemColors.Window;
                            if (!BatteryColorHelper.GetColor(color_fail, out c_fail)) return;
                            if (!BatteryColorHelper.GetColor(color_warn, out c_warn)) return;

                            // 数値、判定のどちらも取得できていたら計算する
                            if ((!(Double.IsNaN(d_r))) && (!(Double.IsNaN(d_r_fail))) && (!(Double.IsNaN(d_r_warn))))
                            {
                                //数値にて判定
                                if (d_r > d_r_fail)
                                {
                                    // Comparisons are strict and check fail first. With fail 10
                                    // and warning 8, a value of 12 gets the fail colour, 9 gets
                                    // the warning colour, and 8 or less stays Window. Any NaN
                                    // skips this block and keeps Window.
                                    back_color_r = c_fail;
                                }
                                else if (d_r > d_r_warn)
                                {
                                    back_color_r = c_warn;
                                }
                                else
                                {
                                    back_color_r = SystemColors.Window;
                                }
                            }
                            
                        }
                    }
                }
            }
            else
            {
                // Rows without data get grey text, matching the Txt_NotTested text.
                fore_color_r = System.Drawing.SystemColors.GrayText;
                back_color_r = System.Drawing.SystemColors.Window;
            }
        }

        /// <summary>
        /// 指定された電圧セルのフォーマットを取得する
        /// </summary>
        /// <param name="str_judge"></param>
        /// <param name="str_range_v"></param>
        private void GetCellPropertyV(bool b_exist, string str_judge, string str_range_v, string str_v, string str_v_warn, out Color back_color_v, out Color fore_color_v, out string str_format_v)
        {
            // V counterpart of GetCellPropertyR: the text comes from GetCellPropertyValueV and the
            // colours from GetCellPropertyColorV.
            back_color_v = System.Drawing.SystemColors.Window;
            fore_color_v = System.Drawing.SystemColors.ControlText;
            str_format_v = "";
            EBRangeV range_v = (EBRangeV)0;
            str_format_v = GetCellPropertyValueV(b_exist, str_v, str_range_v, out range_v);

            GetCellPropertyColorV(b_exist, str_judge, str_range_v, str_v, str_v_warn, out back_color_v, out fore_color_v);
        }
        /// <summary>
        /// 指定されたセルの値を取得する
        ///  →色付けを分けたため、現在は値のみ取得する
        /// </summary>
        /// <param name="b_exist"></param>
        /// <param name="str_v"></param>
        /// <param name="str_range_v"></param>
        /// <param name="range_v"></param>
        /// <returns></returns>
        private string GetCellPropertyValueV(bool b_exist, string str_v, string str_range_v, out EBRangeV range_v)
        {
            // Builds the V display text from its range; rows without data get Txt_NotTested.
            string str_format_v = "";
            range_v = (EBRangeV)0;

            BatteryConst.GetRangeV(str_range_v, out range_v);
            if (b_exist)
            {
                string str_unit_v;
                BatteryConst.GetDispValueV(str_v, range_v, out str_format_v, out str_unit_v);
            }
            else
            {
                str_format_v = Resources.Txt_NotTested;
            }

            return str_format_v;
        }
        /// <summary>
        /// セルの色を計算して返す
        /// </summary>
        /// <param name="b_exist"></param>
        /// <param name="str_judge"></param>
        /// <param name="str_v"></param>
        /// <param name="str_range_v"></param>
        /// <param name="back_color_v"></param>
        /// <param name="fore_color_v"></param>
        private void GetCellPropertyColorV(bool b_exist, string str_judge, string str_range_v, string str_v, string str_v_warn, out Color back_color_v, out Color fore_color_v)
        {
            // Chooses the V cell background. V has only a warning colour, which applies when the
            // value falls below the warning threshold.
            back_color_v = System.Drawing.SystemColors.Window;
            fore_color_v = System.Drawing.SystemColors.ControlText;
            EBRangeV range_v = (EBRangeV)0;

            // NG判定の場合は色を変更
            if (b_exist)
            {
                EBJudge judge;

                BatteryConst.GetRangeV(str_range_v, out range_v);
                if (BatteryConst.GetJudge(str_judge, out judge))
                {
                    // 無
                    if (judge != EBJudge.None)
                    {
                        //Length Over
                        if (str_v == BatteryConst.GetErrStringV(EErrorV.Low, 0) ||
                            str_v == BatteryConst.GetErrStringV(EErrorV.High, 0))
                        {
                            // The Low and High error strings carry no number, so they keep the
                            // Window background.
                            back_color_v = System.Drawing.SystemColors.Window;
                        }
                        else
                        {
                            double d_v = BatteryConst.GetDoubleValueV(str_v, range_v, true);
                            double d_v_warn = BatteryConst.GetDoubleValueThV(str_v_warn, true,true);

                            // Only the V warning colour is needed; a missing colour string, or one
                            // that does not parse, returns with Window.
                            if (mController.Property == null) return;
                            if (String.IsNullOrEmpty(mController.Property.ColorWarnV)) return;

                            string color_warn = mController.Property.ColorWarnV;
                            Color c_warn = SystemColors.Window;
                            if (!BatteryColorHelper.GetColor(color_warn, out c_warn)) return;

                            // 数値、判定のどちらも取得できていたら計算する
                            if ((!(Double.IsNaN(d_v))) && (!(Double.IsNaN(d_v_warn))))
                            {
                                //数値にて判定
                                if (d_v < d_v_warn)
                                {
                                    // Lower values warn. With a warning threshold of 3.0, a value
                                    // of 2.9 gets the warning colour and 3.0 stays Window; NaN on
                                    // either side keeps Window.
                                    back_color_v = c_warn;
                                }
                                else
                                {
                                    back_color_v = SystemColors.Window;
                                }
                            }
                        }
                            
                    }
                }
            }
            else
            {
                // Rows without data get grey text.
                fore_color_v = System.Drawing.SystemColors.GrayText;
                back_color_v = System.Drawing.SystemColors.Window;
            }
        }

        #endregion

        #region "閾値データグリッド"
        private void dgvThresh_CellFormatting(object sender, System.Windows.Forms.DataGridViewCellFormattingEventArgs e)
        {
            // Formats the threshold columns of dgvThresh. Rows without data show Txt_NotTested,
            // and rows whose judge is None or unreadable show Txt_NoThresh. Rows with a judge show
            // the threshold formatted with the row's range, and the unit columns take their unit
            // from the same range.
            int r_idx = e.RowIndex;
            int c_idx = e.ColumnIndex;


            //出力データのないとき
            //未測定
            //データのあるとき
            //閾値判定がないとき
            //非表示
            //閾値判定があるとき
            //測定値を表示
            if (r_idx < 0) return;
            // Header cells have no row data.
            if (c_idx < 0) return;
            var cell_exist = dgvThresh.Rows[r_idx].Cells["Col_T_Exist"] as XComponents.DataGridViewWatermarkCell;
            var cell_judge = dgvThresh.Rows[r_idx].Cells["Col_T_Judge"] as XComponents.DataGridViewWatermarkCell;
            var cell_range_r = dgvThresh.Rows[r_idx].Cells["Col_T_RangeR"] as XComponents.DataGridViewWatermarkCell;
            var cell_range_v = dgvThresh.Rows[r_idx].Cells["Col_T_RangeV"] as XComponents.DataGridViewWatermarkCell;

            // Both the exist and the judge cell are needed; without either, the row is left to
            // default formatting.
            if (cell_exist == null) return;
            if (cell_judge == null) return;

            if (cell_exist.Value == null)
            {
                // A null exist value is written back as false, and a null judge as the None judge
                // string, so the parses below always see text. This changes the row's cell values,
                // not just the display.
                cell_exist.Value = false;
            }
            if (cell_judge.Value == null)
            {
                cell_judge.Value = BatteryConst.GetJudgeString(EBJudge.None);
            }
            bool exist;
            // An exist value that is not a Boolean string leaves every column unformatted.
            if (Boolean.TryParse(cell_exist.Value.ToString(), out exist))
            {
                //R判定警告値カラム
                if (dgvThresh.Columns[c_idx].Name == "Col_T_WarningR")
                {
                    // R warning threshold: formatted like an R value, using the row's R range.
                    string format = "";
                    string unit = "";
                    if (exist)
                    {
                        e.CellStyle.ForeColor = System.Drawing.SystemColors.ControlText;

                        //無入力対策
                        if (e.Value == null)
                        {
                            // A null threshold shows empty text and returns early.
                            e.Value = format;
                            return;
                        }
                        EBRangeR range_r;
                        EBJudge judge;
                        if (BatteryConst.GetJudge(cell_judge.Value.ToString(), out judge))
                        {
                            if (judge != EBJudge.None)
                            {
                                // If the range does not parse, format stays empty.
                                if (BatteryConst.GetRangeR(cell_range_r.Value.ToString(), out range_r))
                                {
                                    string th = e.Value.ToString();
                                    // A threshold that GetDispValueR cannot format is blanked.
                                    if (!BatteryConst.GetDispValueR(th, range_r, out format, out unit))
                                    {
                                        format = "";
                                    }
                                }
                            }
                            else
                            {
                                // Judge None means the row has no thresholds, so it is shown in
                                // grey as Txt_NoThresh; an unreadable judge is shown the same way.
                                format = Resources.Txt_NoThresh;
                                e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                            }
                        }
                        else
                        {
                            format = Resources.Txt_NoThresh;
                            e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                        }
                    }
                    else
                    {
                        // Rows without data show Txt_NotTested in grey.
                        format = Resources.Txt_NotTested;
                        e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                    }
                    e.Value = format;
                    e.FormattingApplied = true;
                }
                else if (dgvThresh.Columns[c_idx].Name == "Col_T_FailR")
                {
                    // R fail threshold: same steps as the warning column.
                    string format = "";
                    string unit = "";
                    if (exist)
                    {
                        e.CellStyle.ForeColor = System.Drawing.SystemColors.ControlText;

                        //無入力対策
                        if (e.Value == null)
                        {
                            e.Value = format;
                            return;
                        }
                        EBRangeR range_r;
                        EBJudge judge;
                        if (BatteryConst.GetJudge(cell_judge.Value.ToString(), out judge))
                        {
                            if (judge != EBJudge.None)
                            {
                                if (BatteryConst.GetRangeR(cell_range_r.Value.ToString(), out range_r))
                                {
                                    string th = e.Value.ToString();
                                    if (!BatteryConst.GetDispValueR(th, range_r, out format, out unit))
                                    {
                                        format = "";
                                    }
                                }
                            }
                            else
                            {
                                format = Resources.Txt_NoThresh;
                                e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                            }
                        }
                        else
                        {
                            format = Resources.Txt_NoThresh;
                            e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                        }
                    }
                    else
                    {
                        format = Resources.Txt_NotTested;
                        e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                    }
                    e.Value = format;
                    e.FormattingApplied = true;
                }
                else if (dgvThresh.Columns[c_idx].Name == "Col_T_WarningV")
                {
                    // V warning threshold: same steps, using the V range and GetDispValueV.
                    string format = "";
                    string unit = "";
                    if (exist)
                    {
                        e.CellStyle.ForeColor = System.Drawing.SystemColors.ControlText;

                        //無入力対策
                        if (e.Value == null)
                        {
                            e.Value = format;
                            return;
                        }
                        EBRangeV range_v;
                        EBJudge judge;
                        if (BatteryConst.GetJudge(cell_judge.Value.ToString(), out judge))
                        {
                            if (judge != EBJudge.None)
                            {
                                if (BatteryConst.GetRangeV(cell_range_v.Value.ToString(), out range_v))
                                {
                                    string th = e.Value.ToString();
                                    if (!BatteryConst.GetDispValueV(th, range_v, out format, out unit))
                                    {
                                        format = "";
                                    }
                                }
                            }
                            else
                            {
                                format = Resources.Txt_NoThresh;
                                e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                            }
                        }
                        else
                        {
                            format = Resources.Txt_NoThresh;
                            e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                        }
                    }
                    else
                    {
                        format = Resources.Txt_NotTested;
                        e.CellStyle.ForeColor = System.Drawing.SystemColors.GrayText;
                    }
                    e.Value = format;
                    e.FormattingApplied = true;
                }
                else if (dgvThresh.Columns[c_idx].Name == "Col_T_WRUnit" || dgvThresh.Columns[e.ColumnIndex].Name == "Col_T_FRUnit")
                {
                    // Both R threshold unit columns take the unit of the R range; rows without
                    // data, or with an unreadable range, show nothing.
                    string unit = "";
                    if (exist)
                    {
                        EBRangeR range_r;
                        if (BatteryConst.GetRangeR(cell_range_r.Value.ToString(), out range_r))
                        {
                            unit = BatteryConst.GetUnitR(range_r);
                        }
                    }
                    e.Value = unit;
                    e.FormattingApplied = true;
                }
                else if (dgvThresh.Columns[c_idx].Name == "Col_T_WVUnit")
                {
                    // The V threshold unit comes from the V range under the same rule.
                    string unit = "";
                    if (exist)
                    {
                        EBRangeV range_v;
                        if (BatteryConst.GetRangeV(cell_range_v.Value.ToString(), out range_v))
                        {
                            unit = BatteryConst.GetUnitV(range_v);
                        }
                    }
                    e.Value = unit;
                    e.FormattingApplied = true;
                }
            }
        }
        #endregion

        /// <summary>
        /// Runs after each bind of dgvData. It hides the exist column, fixes the display order of
        /// the visible columns, and sets visibility according to whether a property is loaded.
        /// </summary>
        private void dgvData_DataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
        {
            // CellFormatting reads the exist flag, but the flag is never shown.
            dgvData.Columns["Col_D_Exist"].Visible = false;
            // DisplayIndex values 0 to 12 put number, date and time first and judge and comment
            // last, whatever the order of the bound columns.
            dgvData.Columns["Col_D_DataNum"].DisplayIndex = 0;
            dgvData.Columns["Col_D_Date"].DisplayIndex = 1;
            dgvData.Columns["Col_D_Time"].DisplayIndex = 2;
            dgvData.Columns["Col_D_RangeR"].DisplayIndex = 3;
            dgvData.Columns["Col_D_R"].DisplayIndex = 4;
            dgvData.Columns["Col_D_RUnit"].DisplayIndex = 5;
            dgvData.Columns["Col_D_RangeV"].DisplayIndex = 6;
            dgvData.Columns["Col_D_V"].DisplayIndex = 7;
            dgvData.Columns["Col_D_VUnit"].DisplayIndex = 8;
            dgvData.Columns["Col_D_T"].DisplayIndex = 9;
            dgvData.Columns["Col_D_TUnit"].DisplayIndex = 10;
            dgvData.Columns["Col_D_Judge"].DisplayIndex = 11;
            dgvData.Columns["Col_D_Comment"].DisplayIndex = 12;
            var property = mController.Property;
            if (mController.Property == null)
            {
                // 未選択の場合、閾値関連の列は非表示
                dgvData.Columns["Col_D_DataNum"].Visible = true;
                // The base columns are shown here regardless of cbxParameterData, whose filter is
                // not reapplied in this case.
                dgvData.Columns["Col_D_Date"].Visible = true;
                dgvData.Columns["Col_D_Time"].Visible = true;
                dgvData.Columns["Col_D_RangeR"].Visible = true;
                dgvData.Columns["Col_D_R"].Visible = true;
                dgvData.Columns["Col_D_RUnit"].Visible = true;
                dgvData.Columns["Col_D_RangeV"].Visible = true;
                dgvData.Columns["Col_D_V"].Visible = true;
                dgvData.Columns["Col_D_VUnit"].Visible = true;
                dgvData.Columns["Col_D_T"].Visible = true;
                dgvData.Columns["Col_D_TUnit"].Visible = true;
                dgvData.Columns["Col_D_Judge"].Visible = true;
                dgvData.Columns["Col_D_Comment"].Visible = true;
                dgvData.Columns["Col_D_WarningR"].Visible = false;
                dgvData.Columns["Col_D_FailR"].Visible = false;
                dgvData.Columns["Col_D_WarningV"].Visible = false;
                dgvData.Columns["Col_D_Freq"].Visible = false;
            }
            else
            {
                //読み込み完了時もともに更新
                EViewParameter graph_parameter = (EViewParameter)cbxParameterGraph.SelectedIndex;
                EViewAxisX graph_axisx = (EViewAxisX)cbxXaxisCountGraph.SelectedIndex;
                // With a property loaded, the handlers are called directly with null arguments,
                // which neither reads, to reapply the data column filter and redraw the plot and
                // counts. Threshold column visibility is left as it was.
                cbxParameterData_SelectedIndexChanged(null, null);
                cbxParameterGraph_SelectedIndexChanged(null, null);
            }
        }

        /// <summary>
        /// Runs after each bind of dgvThresh. It shows the number, ranges, thresholds and units in
        /// a fixed order and hides the exist and measurement columns. cbxParameterThresh is not
        /// consulted, so every threshold group shows after a rebind.
        /// </summary>
        private void dgvThresh_DataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
        {
            dgvThresh.Columns["Col_T_Exist"].Visible = false;
            dgvThresh.Columns["Col_T_DataNum"].DisplayIndex = 0;
            dgvThresh.Columns["Col_T_DataNum"].Visible = true;
            dgvThresh.Columns["Col_T_RangeR"].DisplayIndex = 1;
            dgvThresh.Columns["Col_T_RangeR"].Visible = true;
            dgvThresh.Columns["Col_T_WarningR"].DisplayIndex = 2;
            dgvThresh.Columns["Col_T_WarningR"].Visible = true;
            dgvThresh.Columns["Col_T_WRUnit"].DisplayIndex = 3;
            dgvThresh.Columns["Col_T_WRUnit"].Visible = true;
            dgvThresh.Columns["Col_T_FailR"].DisplayIndex = 4;
            dgvThresh.Columns["Col_T_FailR"].Visible = true;
            dgvThresh.Columns["Col_T_FRUnit"].DisplayIndex = 5; 
            dgvThresh.Columns["Col_T_FRUnit"].Visible = true;
            dgvThresh.Columns["Col_T_RangeV"].DisplayIndex = 6;
            dgvThresh.Columns["Col_T_RangeV"].Visible = true;
            dgvThresh.Columns["Col_T_WarningV"].DisplayIndex = 7;
            dgvThresh.Columns["Col_T_WarningV"].Visible = true;
            dgvThresh.Columns["Col_T_WVUnit"].DisplayIndex = 8;
            dgvThresh.Columns["Col_T_WVUnit"].Visible = true;
            // Date, time, measured values, judge, comment and freq stay bound but hidden;
            // CellFormatting still reads Col_T_Judge.
            dgvThresh.Columns["Col_T_Date"].Visible = false;
            dgvThresh.Columns["Col_T_Time"].Visible = false;
            dgvThresh.Columns["Col_T_R"].Visible = false;
            dgvThresh.Columns["Col_T_V"].Visible = false;
            dgvThresh.Columns["Col_T_T"].Visible = false;
            dgvThresh.Columns["Col_T_TUnit"].Visible = false;
            dgvThresh.Columns["Col_T_Judge"].Visible = false;
            dgvThresh.Columns["Col_T_Comment"].Visible = false;
            dgvThresh.Columns["Col_T_Freq"].Visible = false;

        }
        /// <summary>
        /// Shows only the dgvData column groups for the chosen parameter. When a property is
        /// loaded, it then matches the count labels and asks the controller to recount. Without a
        /// property it returns after the columns, so the labels and counts stay as they were.
        /// Unlisted indexes act like _All.
        /// </summary>
        private void cbxParameterData_SelectedIndexChanged(object sender, EventArgs e)
        {
            switch((EDataParameter)cbxParameterData.SelectedIndex)
            {
                case EDataParameter._All:
                    dgvData.Columns["Col_D_RangeR"].Visible = true;
                    dgvData.Columns["Col_D_R"].Visible = true;
                    dgvData.Columns["Col_D_RUnit"].Visible = true;
                    dgvData.Columns["Col_D_RangeV"].Visible = true;
                    dgvData.Columns["Col_D_V"].Visible = true;
                    dgvData.Columns["Col_D_VUnit"].Visible = true;
                    dgvData.Columns["Col_D_T"].Visible = true;
                    dgvData.Columns["Col_D_TUnit"].Visible = true;
                    // The null check comes after the column changes, so the grid is still filtered
                    // when no data is selected.
                    if(mController.Property == null)
                    {
                        return;
                    }
                    SwitchDataJudgeCountVisibility(EDataParameter._All);
                    
                    mController.UpdateJudgeCount(mController.Property);

                    break;
                case EDataParameter._R:
                    dgvData.Columns["Col_D_RangeR"].Visible = true;
                    dgvData.Columns["Col_D_R"].Visible = true;
                    dgvData.Columns["Col_D_RUnit"].Visible = true;
                    dgvData.Columns["Col_D_RangeV"].Visible = false;
                    dgvData.Columns["Col_D_V"].Visible = false;
                    dgvData.Columns["Col_D_VUnit"].Visible = false;
                    dgvData.Columns["Col_D_T"].Visible = false;
                    dgvData.Columns["Col_D_TUnit"].Visible = false;
                    if(mController.Property == null)
                    {
                        return;
                    }
                    SwitchDataJudgeCountVisibility(EDataParameter._R);
                    
                    mController.UpdateJudgeCount(mController.Property);

                    break;
                case EDataParameter._V:
                    dgvData.Columns["Col_D_RangeR"].Visible = false;
                    dgvData.Columns["Col_D_R"].Visible = false;
                    dgvData.Columns["Col_D_RUnit"].Visible = false;
                    dgvData.Columns["Col_D_RangeV"].Visible = true;
                    dgvData.Columns["Col_D_V"].Visible = true;
                    dgvData.Columns["Col_D_VUnit"].Visible = true;
                    dgvData.Columns["Col_D_T"].Visible = false;
                    dgvData.Columns["Col_D_TUnit"].Visible = false;
                    if (mController.Property == null)
                    {
                        return;
                    }
                    SwitchDataJudgeCountVisibility(EDataParameter._V);
                    mController.UpdateJudgeCount(mController.Property);
                    break;
                case EDataParameter._T:
                    dgvData.Columns["Col_D_RangeR"].Visible = false;
                    dgvData.Columns["Col_D_R"].Visible = false;
                    dgvData.Columns["Col_D_RUnit"].Visible = false;
                    dgvData.Columns["Col_D_RangeV"].Visible = false;
                    dgvData.Columns["Col_D_V"].Visible = false;
                    dgvData.Columns["Col_D_VUnit"].Visible = false;
                    dgvData.Columns["Col_D_T"].Visible = true;
                    dgvData.Columns["Col_D_TUnit"].Visible = true;
                    if (mController.Property == null)
                    {
                        return;
                    }
                    SwitchDataJudgeCountVisibility(EDataParameter._T);
                    mController.UpdateJudgeCount(mController.Property);
                    break;
                default:
                    dgvData.Columns["Col_D_RangeR"].Visible = true;
                    dgvData.Columns["Col_D_R"].Visible = true;
                    dgvData.Columns["Col_D_RUnit"].Visible = true;
                    dgvData.Columns["Col_D_RangeV"].Visible = true;
                    dgvData.Columns["Col_D_V"].Visible = true;
                    dgvData.Columns["Col_D_VUnit"].Visible = true;
                    dgvData.Columns["Col_D_T"].Visible = true;
                    dgvData.Columns["Col_D_TUnit"].Visible = true;
                    if (mController.Property == null)
                    {
                        return;
                    }
                    // Unlisted indexes also fall back to the _All label layout.
                    SwitchDataJudgeCountVisibility(EDataParameter._All);
                    mController.UpdateJudgeCount(mController.Property);
                    break;
            }
        }

        /// <summary>
        /// Shows or hides dgvThresh column groups by parameter. It has no _T case, so T and
        /// unlisted indexes show every group. No controller call is made.
        /// </summary>
        private void cbxParameterThresh_SelectedIndexChanged(object sender, EventArgs e)
        {
            switch((EDataParameter)cbxParameterThresh.SelectedIndex)
            {
                case EDataParameter._All:
                    dgvThresh.Columns["Col_T_RangeR"].Visible = true;
                    dgvThresh.Columns["Col_T_FailR"].Visible = true;
                    dgvThresh.Columns["Col_T_FRUnit"].Visible = true;
                    dgvThresh.Columns["Col_T_WarningR"].Visible = true;
                    dgvThresh.Columns["Col_T_WRUnit"].Visible = true;
                    dgvThresh.Columns["Col_T_RangeV"].Visible = true;
                    dgvThresh.Columns["Col_T_WarningV"].Visible = true;
                    dgvThresh.Columns["Col_T_WVUnit"].Visible = true;
                    break;
                case EDataParameter._R:
                    dgvThresh.Columns["Col_T_RangeR"].Visible = true;
                    dgvThresh.Columns["Col_T_FailR"].Visible = true;
                    dgvThresh.Columns["Col_T_FRUnit"].Visible = true;
                    dgvThresh.Columns["Col_T_WarningR"].Visible = true;
                    dgvThresh.Columns["Col_T_WRUnit"].Visible = true;
                    dgvThresh.Columns["Col_T_RangeV"].Visible = false;
                    dgvThresh.Columns["Col_T_WarningV"].Visible = false;
                    dgvThresh.Columns["Col_T_WVUnit"].Visible = false;
                    break;
                case EDataParameter._V:
                    dgvThresh.Columns["Col_T_RangeR"].Visible = false;
                    dgvThresh.Columns["Col_T_FailR"].Visible = false;
                    dgvThresh.Columns["Col_T_FRUnit"].Visible = false;
                    dgvThresh.Columns["Col_T_WarningR"].Visible = false;
                    dgvThresh.Columns["Col_T_WRUnit"].Visible = false;
                    dgvThresh.Columns["Col_T_RangeV"].Visible = true;
                    dgvThresh.Columns["Col_T_WarningV"].Visible = true;
                    dgvThresh.Columns["Col_T_WVUnit"].Visible = true;
                    break;
                default:
                    dgvThresh.Columns["Col_T_RangeR"].Visible = true;
                    dgvThresh.Columns["Col_T_FailR"].Visible = true;
                    dgvThresh.Columns["Col_T_FRUnit"].Visible = true;
                    dgvThresh.Columns["Col_T_WarningR"].Visible = true;
                    dgvThresh.Columns["Col_T_WRUnit"].Visible = true;
                    dgvThresh.Columns["Col_T_RangeV"].Visible = true;
                    dgvThresh.Columns["Col_T_WarningV"].Visible = true;
                    dgvThresh.Columns["Col_T_WVUnit"].Visible = true;
                    break;
            }
        }

        /// <summary>
        /// Redraws the main plot with all three graph selectors and the loaded property, matches
        /// the count labels to the new parameter and refreshes the counts. Nothing happens while no
        /// property is loaded.
        /// </summary>
        private void cbxParameterGraph_SelectedIndexChanged(object sender, EventArgs e)
        {
            var property = mController.Property;
            if (property == null)
                return;
            
            mController.UpdateGraph((EViewParameter)cbxParameterGraph.SelectedIndex,
                (EViewAxisX)cbxXaxisCountGraph.SelectedIndex,
                (EViewAxisY)cbxYaxisScaleGraph.SelectedIndex, property);
            // Visibility is switched after UpdateGraph and before the recount.
            SwitchGraphJudgeCountVisibility((EViewParameter)cbxParameterGraph.SelectedIndex);

            //判定カウント更新
            mController.UpdateJudgeCount(mController.Property);
        }

        /// <summary>
        /// Axis changes only redraw; the counts depend on the parameter alone, so they are not
        /// refreshed.
        /// </summary>
        private void cbxXaxisCountGraph_SelectedIndexChanged(object sender, EventArgs e)
        {
            var property = mController.Property;
            if (property == null)
                return;
            mController.UpdateGraph((EViewParameter)cbxParameterGraph.SelectedIndex,
                (EViewAxisX)cbxXaxisCountGraph.SelectedIndex,
                (EViewAxisY)cbxYaxisScaleGraph.SelectedIndex, property);
        }

        /// <summary>
        /// Same as the X axis handler, for the Y scale selector.
        /// </summary>
        private void cbxYaxisScaleGraph_SelectedIndexChanged(object sender, EventArgs e)
        {
            var property = mController.Property;
            if (property == null)
                return;
            mController.UpdateGraph((EViewParameter)cbxParameterGraph.SelectedIndex,
                (EViewAxisX)cbxXaxisCountGraph.SelectedIndex,
                (EViewAxisY)cbxYaxisScaleGraph.SelectedIndex, property);
        }

        /// <summary>
        /// Opens the plot menu at the cursor only when a right click lands within a tolerance of 1
        /// of some plot element, so clicks on empty plot area show nothing.
        /// </summary>
        private void pltvGraph_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                // pltvGraph.Model must be set. The mouse position is converted to an OxyPlot
                // screen point for the hit test.
                var elements = pltvGraph.Model.HitTest(new OxyPlot.HitTestArguments(e.Location.ToScreenPoint(), 1));
                HitTestResult result = elements.FirstOrDefault();
                if (result != null)
                {
                    cmBatteryPlot.Show(Cursor.Position);
                }
            }
        }
        /// <summary>
        /// The trend plot menu opens on any right click, with no hit test.
        /// </summary>
        private void plvTrend_MouseDown(object sender, MouseEventArgs e)
        {
            if(e.Button == MouseButtons.Right)
            {
                cmTrendPlot.Show(Cursor.Position);
            }
        }

        /// <summary>
        /// Adds every selected dgvData row's data number to the trend, then rebuilds the trend grid
        /// once and redraws the trend plot with the trend selectors.
        /// </summary>
        private void tsmAddTrend_Data_Click(object sender, EventArgs e)
        {
            var datas = dgvData.SelectedRows;
            if (datas == null)
                return;
            foreach(DataGridViewRow r in datas)
            {
                // Col_D_DataNum values must be boxed ints for this cast; rows are added one at a
                // time through AddTrend.
                int num = (int)r.Cells["Col_D_DataNum"].Value;

                mController.AddTrend(num);
            }
            mController.UpdateDgvTrend();

            //グラフの更新
            mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex, (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex, (EViewAxisY)cbxTrendYAxis.SelectedIndex);

        }
        /// <summary>
        /// Adds the data number of the point under the main plot's line annotation to the trend.
        /// The annotation's X and Y are transformed to a screen point and hit-tested with a
        /// tolerance of 1. The first result with an Item is used, so where several points overlap,
        /// only one is added. Nothing happens when that Item is not a BDataPlot.
        /// </summary>
        private void tsmAddTrend_Graph_Click(object sender, EventArgs e)
        {
            //アノテーションの位置にあるデータを追加
            //複数データの場合は1つ目だけ
            var line = pltvGraph.Model.Annotations[0] as OxyPlot.Annotations.LineAnnotation;
            // Annotations[0] is read as a LineAnnotation, and its data coordinates give the screen
            // point to test.
            ScreenPoint p = line.Transform(new OxyPlot.DataPoint(line.X, line.Y));
            var elements = pltvGraph.Model.HitTest(new OxyPlot.HitTestArguments(p, 1));
            HitTestResult result = GetFirstValidResult(elements);
            if(result != null)
            {
                BDataPlot bp = result.Item as BDataPlot;
                if(bp!= null)
                {
                    int num = bp.D_Num;

                    mController.AddTrend(num);
                    // The grid update and the redraw run only when a point was added.
                    mController.UpdateDgvTrend();

                    //グラフの更新
                    mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex, (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex, (EViewAxisY)cbxTrendYAxis.SelectedIndex);
                }
            }
        }
        /// <summary>
        /// Shows Txt_ToolTipGraph over the main plot for 10000 ms, since ToolTip.Show takes
        /// milliseconds, provided both controls exist.
        /// </summary>
        private void tsmGraphPlotHint_Click(object sender, EventArgs e)
        {
            if (toolTipGraph == null)
                return;
            if(pltvGraph == null)
            {
                return;
            }
            toolTipGraph.Show(Resources.Txt_ToolTipGraph, pltvGraph, 10000);
        }
        /// <summary>
        /// Same hint over the trend plot, reusing toolTipGraph.
        /// </summary>
        private void tsmTrendPlotHint_Click(object sender, EventArgs e)
        {
            if (toolTipGraph == null)
                return;
            if (plvTrend == null)
            {
                return;
            }
            toolTipGraph.Show(Resources.Txt_ToolTipGraph, plvTrend, 10000);
        }

        /// <summary>
        /// 全データ表示タブの、判定カウントラベル表示切替
        /// </summary>
        /// <param name="data_parameter"></param>
        private void SwitchDataJudgeCountVisibility(EDataParameter data_parameter)
        {
            // Data tab labels per parameter: all three counts for _All, _R and unlisted values,
            // pass and warn only for _V, and none for _T, matching the zeros that SetJudgeCount
            // writes.
            switch (data_parameter)
            {
                case EDataParameter._All:
                    lblDataJudgeFail.Visible = true;
                    tbxDataJudgeFail.Visible = true;
                    lblDataJudgeWarn.Visible = true;
                    tbxDataJudgeWarn.Visible = true;
                    lblDataJudgePass.Visible = true;
                    tbxDataJudgePass.Visible = true;
                    break;
                case EDataParameter._R:
                    lblDataJudgeFail.Visible = true;
                    tbxDataJudgeFail.Visible = true;
                    lblDataJudgeWarn.Visible = true;
                    tbxDataJudgeWarn.Visible = true;
                    lblDataJudgePass.Visible = true;
                    tbxDataJudgePass.Visible = true;
                    break;
                case EDataParameter._V:
                    lblDataJudgeFail.Visible = false;
                    tbxDataJudgeFail.Visible = false;
                    lblDataJudgeWarn.Visible = true;
                    tbxDataJudgeWarn.Visible = true;
                    lblDataJudgePass.Visible = true;
                    tbxDataJudgePass.Visible = true;
                    break;
                case EDataParameter._T:
                    lblDataJudgeFail.Visible = false;
                    tbxDataJudgeFail.Visible = false;
                    lblDataJudgeWarn.Visible = false;
                    tbxDataJudgeWarn.Visible = false;
                    lblDataJudgePass.Visible = false;
                    tbxDataJudgePass.Visible = false;
                    break;
                default:
                    lblDataJudgeFail.Visible = true;
                    tbxDataJudgeFail.Visible = true;
                    lblDataJudgeWarn.Visible = true;
                    tbxDataJudgeWarn.Visible = true;
                    lblDataJudgePass.Visible = true;
                    tbxDataJudgePass.Visible = true;
                    break;
            }
        }
        /// <summary>
        /// グラフ表示タブの、判定カウントラベル表示切替
        /// </summary>
        /// <param name="view_parameter"></param>
        private void SwitchGraphJudgeCountVisibility(EViewParameter view_parameter)
        {
            // Graph tab labels per parameter: pass and warn for _V, none for _T, and all three for
            // _R and every other value, _R_V, _R_T and _V_T included.
            switch (view_parameter)
            {
                case EViewParameter._R:
                    lblGraphJudgeFail.Visible = true;
                    tbxGraphJudgeFail.Visible = true;
                    lblGraphJudgeWarn.Visible = true;
                    tbxGraphJudgeWarn.Visible = true;
                    lblGraphJudgePass.Visible = true;
                    tbxGraphJudgePass.Visible = true;
                    break;
                case EViewParameter._V:
                    lblGraphJudgeFail.Visible = false;
                    tbxGraphJudgeFail.Visible = false;
                    lblGraphJudgeWarn.Visible = true;
                    tbxGraphJudgeWarn.Visible = true;
                    lblGraphJudgePass.Visible = true;
                    tbxGraphJudgePass.Visible = true;
                    break;
                case EViewParameter._T:
                    lblGraphJudgeFail.Visible = false;
                    tbxGraphJudgeFail.Visible = false;
                    lblGraphJudgeWarn.Visible = false;
                    tbxGraphJudgeWarn.Visible = false;
                    lblGraphJudgePass.Visible = false;
                    tbxGraphJudgePass.Visible = false;
                    break;
                default:
                    lblGraphJudgeFail.Visible = true;
                    tbxGraphJudgeFail.Visible = true;
                    lblGraphJudgeWarn.Visible = true;
                    tbxGraphJudgeWarn.Visible = true;
                    lblGraphJudgePass.Visible = true;
                    tbxGraphJudgePass.Visible = true;
                    break;
            }
        }

        /// <summary>
        /// Returns the first hit-test result that carries an Item, skipping null results and
        /// results without one; returns null when none qualifies or the sequence is empty.
        /// </summary>
        private OxyPlot.HitTestResult GetFirstValidResult(IEnumerable<OxyPlot.HitTestResult> results)
        {
            HitTestResult valid_reuslt = null;
            foreach(var result in results)
            {
                if(result != null)
                {
                    if(result.Item != null)
                    {
                        valid_reuslt = result;
                        break;
                    }
                }
            }
            return valid_reuslt;
        }
        private void dgvTrend_SelectionChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// データグリッドビューのチェック状態を即時に反映する
        /// </summary>
        private void dgvTrend_CurrentCellDirtyStateChanged(object sender, EventArgs e)
        {
            // A check box edit normally stays uncommitted until the cell loses focus. Committing
            // on the dirty event raises CellValueChanged at once, so ticking a box redraws the
            // trend plot immediately. Only the Selected column is committed this way.
            var dgv = sender as DataGridView;
            if (dgv == null)
                return;
            if (dgv.Columns[dgv.CurrentCell.ColumnIndex].Name == "Col_Trend_Selected")
            {
                dgvTrend.CommitEdit(DataGridViewDataErrorContexts.Commit);
            }
        }
        /// <summary>
        /// Redraws the trend plot when a Selected check box changes, whether by click or through
        /// the check and uncheck menu items, then repaints the grid.
        /// </summary>
        private void dgvTrend_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            var dgv = sender as DataGridView;
            if (dgv == null)
                return;
            // データ列以外のときはスキップ
            if (dgv.Columns[e.ColumnIndex].Name != "Col_Trend_Selected")
                return;
            mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex,
                (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex,
                (EViewAxisY)cbxTrendYAxis.SelectedIndex);
            dgv.Refresh();
        }

        /// <summary>
        /// ダブルバッファリングを有効にする
        /// </summary>
        /// <param name="control"></param>
        public static void EnableDoubleBuffering(Control control)
        {
            // DoubleBuffered is a protected property of Control, so it is set through reflection
            // with the NonPublic and SetProperty binding flags. This works for any Control passed
            // in.
            control.GetType().InvokeMember(
                "DoubleBuffered",
                BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.SetProperty,
                null,
                control,
                new object[] { true }
            );
        }
        /// <summary>
        /// 推移表示パラメータ変更
        /// </summary>
        private void cbxTrendParameter_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Each trend selector change redraws the trend plot with all three selectors; no
            // Property check is made here.
            mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex,
                (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex,
                (EViewAxisY)cbxTrendYAxis.SelectedIndex);
        }
        /// <summary>
        /// 推移表示横軸変更
        /// </summary>
        private void cbxTrendXAxis_SelectedIndexChanged(object sender, EventArgs e)
        {
            mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex,
                (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex,
                (EViewAxisY)cbxTrendYAxis.SelectedIndex);
        }
        /// <summary>
        /// 推移表示縦軸変更
        /// </summary>
        private void cbxTrendYAxis_SelectedIndexChanged(object sender, EventArgs e)
        {
            mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex,
                (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex,
                (EViewAxisY)cbxTrendYAxis.SelectedIndex);
        }

        /// <summary>
        /// Redraws the trend with a caller-chosen parameter instead of cbxTrendParameter's
        /// selection, keeping the axis selectors; the combo box itself is not changed.
        /// </summary>
        public void UpdateGraphTrend(EViewParameter _view_parameter)
        {
            mController.UpdateGraphTrend(_view_parameter,
                (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex,
                (EViewAxisY)cbxTrendYAxis.SelectedIndex);
        }

        /// <summary>
        /// Removes the data numbers of the selected trend rows from Property.Trend, refreshing the
        /// trend grid after each removal, then redraws the trend plot once.
        /// </summary>
        private void tsmTrend_Remove_Data_Click(object sender, EventArgs e)
        {
            var rows = dgvTrend.SelectedRows;
            if (rows == null)
                return;
            // Numbers are collected before any removal, so the grid refreshes below do not run
            // while SelectedRows is being enumerated. When Property or its Trend is null, nothing
            // is collected, so the removal loop never touches them.
            List<int> nums = new List<int>();
            foreach (DataGridViewRow r in rows)
            {
                if (mController.Property == null)
                    continue;
                if (mController.Property.Trend == null)
                    continue;
                // Col_Trend_Num values must be boxed ints for this cast.
                int num = (int)r.Cells["Col_Trend_Num"].Value;
                nums.Add(num);
            }

            foreach (int num in nums)
            {
                mController.Property.Trend.Remove(num);
                mController.UpdateDgvTrend();
            }

            //グラフの更新
            mController.UpdateGraphTrend((EViewParameter)cbxTrendParameter.SelectedIndex, (EViewTrendAxisX)cbxTrendXAxis.SelectedIndex, (EViewAxisY)cbxTrendYAxis.SelectedIndex);
        }

        /// <summary>
        /// Ticks the Selected cell of each selected trend row. Each change raises CellValueChanged,
        /// which redraws the trend plot, so ticking N rows means N redraws.
        /// </summary>
        private void tsmTrend_Check_Data_Click(object sender, EventArgs e)
        {
            var rows = dgvTrend.SelectedRows;
            if (rows == null)
                return;
            foreach (DataGridViewRow r in rows)
            {
                var cell = r.Cells["Col_Trend_Selected"] as DataGridViewCheckBoxCell;
                if (cell == null)
                    continue;
                cell.Value = true;
            }
        }

        /// <summary>
        /// Clears the Selected cell of each selected trend row, redrawing once per change as above.
        /// </summary>
        private void tsmTrend_Uncheck_Data_Click(object sender, EventArgs e)
        {
            var rows = dgvTrend.SelectedRows;
            if (rows == null)
                return;
            foreach (DataGridViewRow r in rows)
            {
                var cell = r.Cells["Col_Trend_Selected"] as DataGridViewCheckBoxCell;
                if (cell == null)
                    continue;
                cell.Value = false;
            }
        }

        /// <summary>
        /// Compares the D_Num column as integers, so 10 sorts after 9 instead of by text; other
        /// columns keep the default comparison.
        /// </summary>
        private void dgvTrend_SortCompare(object sender, DataGridViewSortCompareEventArgs e)
        {
            if(e.Column.DataPropertyName == "D_Num")
            {
                // Both cell values must be boxed ints, and the sign of the difference gives the
                // order: 3 and 12 give -9, so 3 comes first.
                e.SortResult = (int)e.CellValue1 - (int)e.CellValue2;
                e.Handled = true;
            }
        }

        /// <summary>
        /// Colours the data pass count box with mColorGreen when its text is an integer above zero,
        /// and with the Control system colour for empty, zero, negative or non-numeric text; for
        /// example, "4" turns it green.
        /// </summary>
        private void tbxDataJudgePass_TextChanged(object sender, EventArgs e)
        {
            var tbx = sender as TextBox;
            if (tbx == null)
                return;
            if (String.IsNullOrEmpty(tbx.Text))
            {
                tbx.BackColor = System.Drawing.SystemColors.Control;
            }
            else
            {
                int val = 0;
                if (Int32.TryParse(tbx.Text, out val))
                {
                    tbx.BackColor = val > 0 ? mColorGreen : System.Drawing.SystemColors.Control;
                }
                else
                {
                    tbx.BackColor = System.Drawing.SystemColors.Control;
                }
            }
        }

        /// <summary>
        /// Same rule for the data warn count, using mColorYellow.
        /// </summary>
        private void tbxDataJudgeWarn_TextChanged(object sender, EventArgs e)
        {
            var tbx = sender as TextBox;
            if (tbx == null)
                return;
            if (String.IsNullOrEmpty(tbx.Text))
            {
                tbx.BackColor = System.Drawing.SystemColors.Control;
            }
            else
            {
                int val = 0;
                if (Int32.TryParse(tbx.Text, out val))
                {
                    tbx.BackColor = val > 0 ? mColorYellow : System.Drawing.SystemColors.Control;
                }
                else
                {
                    tbx.BackColor = System.Drawing.SystemColors.Control;
                }
            }
        }

        /// <summary>
        /// Same rule for the data fail count, using mColorRed.
        /// </summary>
        private void tbxDataJudgeFail_TextChanged(object sender, EventArgs e)
        {
            var tbx = sender as TextBox;
            if (tbx == null)
                return;
            if (String.IsNullOrEmpty(tbx.Text))
            {
                tbx.BackColor = System.Drawing.SystemColors.Control;
            }
            else
            {
                int val = 0;
                if (Int32.TryParse(tbx.Text, out val))
                {
                    tbx.BackColor = val > 0 ? mColorRed : System.Drawing.SystemColors.Control;
                }
                else
                {
                    tbx.BackColor = System.Drawing.SystemColors.Control;
                }
            }
        }

        /// <summary>
        /// Graph tab pass count, same rule as the data tab, using mColorGreen.
        /// </summary>
        private void tbxGraphJudgePass_TextChanged(object sender, EventArgs e)
        {
            var tbx = sender as TextBox;
            if (tbx == null)
                return;
            if (String.IsNullOrEmpty(tbx.Text))
            {
                tbx.BackColor = System.Drawing.SystemColors.Control;
            }
            else
            {
                int val = 0;
                if (Int32.TryParse(tbx.Text, out val))
                {
                    tbx.BackColor = val > 0 ? mColorGreen : System.Drawing.SystemColors.Control;
                }
                else
                {
                    tbx.BackColor = System.Drawing.SystemColors.Control;
                }
            }
        }

        /// <summary>
        /// Graph tab warn count, using mColorYellow.
        /// </summary>
        private void tbxGraphJudgeWarn_TextChanged(object sender, EventArgs e)
        {
            var tbx = sender as TextBox;
            if (tbx == null)
                return;
            if (String.IsNullOrEmpty(tbx.Text))
            {
                tbx.BackColor = System.Drawing.SystemColors.Control;
            }
            else
            {
                int val = 0;
                if (Int32.TryParse(tbx.Text, out val))
                {
                    tbx.BackColor = val > 0 ? mColorYellow : System.Drawing.SystemColors.Control;
                }
                else
                {
                    tbx.BackColor = System.Drawing.SystemColors.Control;
                }
            }
        }

        /// <summary>
        /// Graph tab fail count, using mColorRed. For _V selections the box holds "0", so it keeps
        /// the Control colour while hidden.
        /// </summary>
        private void tbxGraphJudgeFail_TextChanged(object sender, EventArgs e)
        {
            var tbx = sender as TextBox;
            if (tbx == null)
                return;
            if (String.IsNullOrEmpty(tbx.Text))
            {
                tbx.BackColor = System.Drawing.SystemColors.Control;
            }
            else
            {
                int val = 0;
                if (Int32.TryParse(tbx.Text, out val))
                {
                    tbx.BackColor = val > 0 ? mColorRed : System.Drawing.SystemColors.Control;
                }
                else
                {
                    tbx.BackColor = System.Drawing.SystemColors.Control;
                }
            }
        }
        /// <summary>
        /// Releases the components container, and with it the context menus and tooltip it owns,
        /// before the base class disposes the controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public enum EExpandTrend
        {
            EHeader_R,
            EContent_R,
            EHeader_V,
            EContent_V,
            EHeader_T,
            EContent_T,
            ECountAll,
        }

        /// <summary>
        /// Creates every control, sets up grid columns, bindings and layout, and wires the event
        /// handlers above. Texts, sizes and combo items are loaded through
        /// ComponentResourceManager, so the combo item order lives in the resources and must match
        /// the enum casts made in the handlers. Layout is suspended while controls are added and
        /// resumed at the end, with ISupportInitialize BeginInit and EndInit around the grids and
        /// the split container.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmDataViewer));
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle3 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle4 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle5 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle6 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle7 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle8 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle9 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle10 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle11 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle12 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle13 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle14 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle15 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle16 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle17 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle18 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle19 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle20 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle21 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle22 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle23 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle24 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle25 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle26 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle27 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle28 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle29 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle30 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle31 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle32 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle33 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle34 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle35 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle36 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle37 = new DataGridViewCellStyle();
            this.spltContainerTrend = new System.Windows.Forms.SplitContainer();
            this.dgvTrend = new System.Windows.Forms.DataGridView();
            this.Col_Trend_Selected = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.Col_Trend_Num = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_Trend_NumStr = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_Trend_DataList = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Col_Color = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cmTrendData = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmTrend_Remove_Data = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tsmTrend_Check_Data = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmTrend_Uncheck_Data = new System.Windows.Forms.ToolStripMenuItem();
            this.plvTrend = new OxyPlot.WindowsForms.PlotView();
            this.tableLayoutPanel2 = new System.Windows.Forms.TableLayoutPanel();
            this.tblPnlTrendFooter = new System.Windows.Forms.TableLayoutPanel();
            this.lblParamTrend = new System.Windows.Forms.Label();
            this.cbxTrendParameter = new PBatteryViewer.XComponents.ComboBoxEx();
            this.lblAxisXTrend = new System.Windows.Forms.Label();
            this.cbxTrendXAxis = new PBatteryViewer.XComponents.ComboBoxEx();
            this.cbxTrendYAxis = new PBatteryViewer.XComponents.ComboBoxEx();
            this.lblAxisYTrend = new System.Windows.Forms.Label();
            this.tbBattery = new System.Windows.Forms.TabControl();
            this.tbPgData = new System.Windows.Forms.TabPage();
            this.dgvData = new System.Windows.Forms.DataGridView();
            this.Col_D_Exist = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_DataNum = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_Date = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_Time = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_RangeR = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_R = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_RUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_RangeV = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_V = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_VUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_T = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_TUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_Judge = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_Comment = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_WarningR = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_FailR = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_WarningV = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_D_Freq = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.cmBatteryData = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmAddTrend_Data = new System.Windows.Forms.ToolStripMenuItem();
            this.tblPnlDataHeader = new System.Windows.Forms.TableLayoutPanel();
            this.lblDataJudgePass = new System.Windows.Forms.Label();
            this.lblDataJudgeWarn = new System.Windows.Forms.Label();
            this.lblDataJudgeFail = new System.Windows.Forms.Label();
            this.tbxDataJudgePass = new System.Windows.Forms.TextBox();
            this.tbxDataJudgeWarn = new System.Windows.Forms.TextBox();
            this.tbxDataJudgeFail = new System.Windows.Forms.TextBox();
            this.tblPnlData = new System.Windows.Forms.TableLayoutPanel();
            this.lblParamData = new System.Windows.Forms.Label();
            this.cbxParameterData = new PBatteryViewer.XComponents.ComboBoxEx();
            this.tbPgGraph = new System.Windows.Forms.TabPage();
            this.pltvGraph = new OxyPlot.WindowsForms.PlotView();
            this.tblPnlGraphHeader = new System.Windows.Forms.TableLayoutPanel();
            this.lblGraphJudgePass = new System.Windows.Forms.Label();
            this.lblGraphJudgeWarn = new System.Windows.Forms.Label();
            this.lblGraphJudgeFail = new System.Windows.Forms.Label();
            this.tbxGraphJudgePass = new System.Windows.Forms.TextBox();
            this.tbxGraphJudgeWarn = new System.Windows.Forms.TextBox();
            this.tbxGraphJudgeFail = new System.Windows.Forms.TextBox();
            this.tblPnlGraph = new System.Windows.Forms.TableLayoutPanel();
            this.lblParamGraph = new System.Windows.Forms.Label();
            this.lblXcntGraph = new System.Windows.Forms.Label();
            this.lblYsclGraph = new System.Windows.Forms.Label();
            this.cbxParameterGraph = new PBatteryViewer.XComponents.ComboBoxEx();
            this.cbxXaxisCountGraph = new PBatteryViewer.XComponents.ComboBoxEx();
            this.cbxYaxisScaleGraph = new PBatteryViewer.XComponents.ComboBoxEx();
            this.tbPgThreshold = new System.Windows.Forms.TabPage();
            this.dgvThresh = new System.Windows.Forms.DataGridView();
            this.Col_T_Exist = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_Date = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_Time = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_DataNum = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_RangeR = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_WarningR = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_WRUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_FailR = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_FRUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_RangeV = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_WarningV = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_WVUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_R = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_V = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_T = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_TUnit = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_Judge = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_Comment = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.Col_T_Freq = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.tblPnlThreshHeader = new System.Windows.Forms.TableLayoutPanel();
            this.tblPnlThreshold = new System.Windows.Forms.TableLayoutPanel();
            this.lblParamThresh = new System.Windows.Forms.Label();
            this.cbxParameterThresh = new PBatteryViewer.XComponents.ComboBoxEx();
            this.tbPageTrend = new System.Windows.Forms.TabPage();
            this.cmBatteryPlot = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmAddTrend_Graph = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmShowGraphHint = new System.Windows.Forms.ToolStripMenuItem();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.lblTimeTitle = new System.Windows.Forms.Label();
            this.lblUnit = new System.Windows.Forms.Label();
            this.tbxTitle = new PBatteryViewer.XComponents.WatermarkTextBox();
            this.tbxComment = new PBatteryViewer.XComponents.WatermarkTextBox();
            this.pnlBattery = new System.Windows.Forms.Panel();
            this.dataGridViewWatermarkColumn1 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn2 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn3 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn4 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn5 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn6 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn7 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn8 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn9 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn10 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn11 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn12 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn13 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn14 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn15 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn16 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn17 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn18 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn19 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn20 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn21 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn22 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn23 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn24 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn25 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn26 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn27 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn28 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn29 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn30 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn31 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn32 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn33 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn34 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn35 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn36 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn37 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.dataGridViewWatermarkColumn38 = new PBatteryViewer.XComponents.DataGridViewWatermarkColumn();
            this.toolTipGraph = new System.Windows.Forms.ToolTip(this.components);
            this.cmTrendPlot = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmShowTrendGraphHint = new System.Windows.Forms.ToolStripMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.spltContainerTrend)).BeginInit();
            this.spltContainerTrend.Panel1.SuspendLayout();
            this.spltContainerTrend.Panel2.SuspendLayout();
            this.spltContainerTrend.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvTrend)).BeginInit();
            this.cmTrendData.SuspendLayout();
            this.tblPnlTrendFooter.SuspendLayout();
            this.tbBattery.SuspendLayout();
            this.tbPgData.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvData)).BeginInit();
            this.cmBatteryData.SuspendLayout();
            this.tblPnlDataHeader.SuspendLayout();
            this.tblPnlData.SuspendLayout();
            this.tbPgGraph.SuspendLayout();
            this.tblPnlGraphHeader.SuspendLayout();
            this.tblPnlGraph.SuspendLayout();
            this.tbPgThreshold.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvThresh)).BeginInit();
            this.tblPnlThreshold.SuspendLayout();
            this.tbPageTrend.SuspendLayout();
            this.cmBatteryPlot.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.pnlBattery.SuspendLayout();
            this.cmTrendPlot.SuspendLayout();
            this.SuspendLayout();
            // 
            // spltContainerTrend
            // 
            resources.ApplyResources(this.spltContainerTrend, "spltContainerTrend");
            this.spltContainerTrend.Name = "spltContainerTrend";
            // 
            // spltContainerTrend.Panel1
            // 
            this.spltContainerTrend.Panel1.Controls.Add(this.dgvTrend);
            // 
            // spltContainerTrend.Panel2
            // 
            this.spltContainerTrend.Panel2.Controls.Add(this.plvTrend);
            this.spltContainerTrend.Panel2.Controls.Add(this.tableLayoutPanel2);
            this.spltContainerTrend.Panel2.Controls.Add(this.tblPnlTrendFooter);
            // 
            // dgvTrend
            // 
            this.dgvTrend.AllowUserToAddRows = false;
            this.dgvTrend.AllowUserToDeleteRows = false;
            this.dgvTrend.AllowUserToResizeRows = false;
            this.dgvTrend.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvTrend.BackgroundColor = System.Drawing.SystemColors.Control;
            this.dgvTrend.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvTrend.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Col_Trend_Selected,
            this.Col_Trend_Num,
            this.Col_Trend_NumStr,
            this.Col_Trend_DataList,
            this.Col_Color});
            this.dgvTrend.ContextMenuStrip = this.cmTrendData;
            resources.ApplyResources(this.dgvTrend, "dgvTrend");
            this.dgvTrend.Name = "dgvTrend";
            this.dgvTrend.RowHeadersVisible = false;
            this.dgvTrend.RowTemplate.Height = 21;
            this.dgvTrend.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvTrend.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvTrend_CellValueChanged);
            this.dgvTrend.CurrentCellDirtyStateChanged += new System.EventHandler(this.dgvTrend_CurrentCellDirtyStateChanged);
            this.dgvTrend.SelectionChanged += new System.EventHandler(this.dgvTrend_SelectionChanged);
            this.dgvTrend.SortCompare += new System.Windows.Forms.DataGridViewSortCompareEventHandler(this.dgvTrend_SortCompare);
            // 
            // Col_Trend_Selected
            // 
            this.Col_Trend_Selected.DataPropertyName = "Selected";
            this.Col_Trend_Selected.FillWeight = 30.45685F;
            resources.ApplyResources(this.Col_Trend_Selected, "Col_Trend_Selected");
            this.Col_Trend_Selected.Name = "Col_Trend_Selected";
            // 
            // Col_Trend_Num
            // 
            this.Col_Trend_Num.DataPropertyName = "D_Num";
            resources.ApplyResources(this.Col_Trend_Num, "Col_Trend_Num");
            this.Col_Trend_Num.Name = "Col_Trend_Num";
            this.Col_Trend_Num.ReadOnly = true;
            // 
            // Col_Trend_NumStr
            // 
            this.Col_Trend_NumStr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_Trend_NumStr.DataPropertyName = "Str_Num";
            resources.ApplyResources(this.Col_Trend_NumStr, "Col_Trend_NumStr");
            this.Col_Trend_NumStr.Name = "Col_Trend_NumStr";
            this.Col_Trend_NumStr.ReadOnly = true;
            // 
            // Col_Trend_DataList
            // 
            this.Col_Trend_DataList.DataPropertyName = "DataList";
            resources.ApplyResources(this.Col_Trend_DataList, "Col_Trend_DataList");
            this.Col_Trend_DataList.Name = "Col_Trend_DataList";
            this.Col_Trend_DataList.ReadOnly = true;
            // 
            // Col_Color
            // 
            this.Col_Color.DataPropertyName = "Color";
            resources.ApplyResources(this.Col_Color, "Col_Color");
            this.Col_Color.Name = "Col_Color";
            // 
            // cmTrendData
            // 
            resources.ApplyResources(this.cmTrendData, "cmTrendData");
            this.cmTrendData.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmTrend_Remove_Data,
            this.toolStripSeparator1,
            this.tsmTrend_Check_Data,
            this.tsmTrend_Uncheck_Data});
            this.cmTrendData.Name = "cmTrendData";
            // 
            // tsmTrend_Remove_Data
            // 
            this.tsmTrend_Remove_Data.Name = "tsmTrend_Remove_Data";
            resources.ApplyResources(this.tsmTrend_Remove_Data, "tsmTrend_Remove_Data");
            this.tsmTrend_Remove_Data.Click += new System.EventHandler(this.tsmTrend_Remove_Data_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            resources.ApplyResources(this.toolStripSeparator1, "toolStripSeparator1");
            // 
            // tsmTrend_Check_Data
            // 
            this.tsmTrend_Check_Data.Name = "tsmTrend_Check_Data";
            resources.ApplyResources(this.tsmTrend_Check_Data, "tsmTrend_Check_Data");
            this.tsmTrend_Check_Data.Click += new System.EventHandler(this.tsmTrend_Check_Data_Click);
            // 
            // tsmTrend_Uncheck_Data
            // 
            this.tsmTrend_Uncheck_Data.Name = "tsmTrend_Uncheck_Data";
            resources.ApplyResources(this.tsmTrend_Uncheck_Data, "tsmTrend_Uncheck_Data");
            this.tsmTrend_Uncheck_Data.Click += new System.EventHandler(this.tsmTrend_Uncheck_Data_Click);
            // 
            // plvTrend
            // 
            resources.ApplyResources(this.plvTrend, "plvTrend");
            this.plvTrend.Name = "plvTrend";
            this.plvTrend.PanCursor = System.Windows.Forms.Cursors.Hand;
            this.plvTrend.ZoomHorizontalCursor = System.Windows.Forms.Cursors.SizeWE;
            this.plvTrend.ZoomRectangleCursor = System.Windows.Forms.Cursors.SizeNWSE;
            this.plvTrend.ZoomVerticalCursor = System.Windows.Forms.Cursors.SizeNS;
            this.plvTrend.MouseDown += new System.Windows.Forms.MouseEventHandler(this.plvTrend_MouseDown);
            // 
            // tableLayoutPanel2
            // 
            resources.ApplyResources(this.tableLayoutPanel2, "tableLayoutPanel2");
            this.tableLayoutPanel2.Name = "tableLayoutPanel2";
            // 
            // tblPnlTrendFooter
            // 
            resources.ApplyResources(this.tblPnlTrendFooter, "tblPnlTrendFooter");
            this.tblPnlTrendFooter.Controls.Add(this.lblParamTrend, 0, 0);
            this.tblPnlTrendFooter.Controls.Add(this.cbxTrendParameter, 1, 0);
            this.tblPnlTrendFooter.Controls.Add(this.lblAxisXTrend, 2, 0);
            this.tblPnlTrendFooter.Controls.Add(this.cbxTrendXAxis, 3, 0);
            this.tblPnlTrendFooter.Controls.Add(this.cbxTrendYAxis, 5, 0);
            this.tblPnlTrendFooter.Controls.Add(this.lblAxisYTrend, 4, 0);
            this.tblPnlTrendFooter.Name = "tblPnlTrendFooter";
            // 
            // lblParamTrend
            // 
            resources.ApplyResources(this.lblParamTrend, "lblParamTrend");
            this.lblParamTrend.Name = "lblParamTrend";
            // 
            // cbxTrendParameter
            // 
            resources.ApplyResources(this.cbxTrendParameter, "cbxTrendParameter");
            this.cbxTrendParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxTrendParameter.FormattingEnabled = true;
            this.cbxTrendParameter.Items.AddRange(new object[] {
            resources.GetString("cbxTrendParameter.Items"),
            resources.GetString("cbxTrendParameter.Items1"),
            resources.GetString("cbxTrendParameter.Items2")});
            this.cbxTrendParameter.Name = "cbxTrendParameter";
            this.cbxTrendParameter.SelectedIndexChanged += new System.EventHandler(this.cbxTrendParameter_SelectedIndexChanged);
            // 
            // lblAxisXTrend
            // 
            resources.ApplyResources(this.lblAxisXTrend, "lblAxisXTrend");
            this.lblAxisXTrend.Name = "lblAxisXTrend";
            // 
            // cbxTrendXAxis
            // 
            resources.ApplyResources(this.cbxTrendXAxis, "cbxTrendXAxis");
            this.cbxTrendXAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxTrendXAxis.FormattingEnabled = true;
            this.cbxTrendXAxis.Items.AddRange(new object[] {
            resources.GetString("cbxTrendXAxis.Items"),
            resources.GetString("cbxTrendXAxis.Items1"),
            resources.GetString("cbxTrendXAxis.Items2"),
            resources.GetString("cbxTrendXAxis.Items3"),
            resources.GetString("cbxTrendXAxis.Items4")});
            this.cbxTrendXAxis.Name = "cbxTrendXAxis";
            this.cbxTrendXAxis.SelectedIndexChanged += new System.EventHandler(this.cbxTrendXAxis_SelectedIndexChanged);
            // 
            // cbxTrendYAxis
            // 
            resources.ApplyResources(this.cbxTrendYAxis, "cbxTrendYAxis");
            this.cbxTrendYAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxTrendYAxis.FormattingEnabled = true;
            this.cbxTrendYAxis.Items.AddRange(new object[] {
            resources.GetString("cbxTrendYAxis.Items"),
            resources.GetString("cbxTrendYAxis.Items1")});
            this.cbxTrendYAxis.Name = "cbxTrendYAxis";
            this.cbxTrendYAxis.SelectedIndexChanged += new System.EventHandler(this.cbxTrendYAxis_SelectedIndexChanged);
            // 
            // lblAxisYTrend
            // 
            resources.ApplyResources(this.lblAxisYTrend, "lblAxisYTrend");
            this.lblAxisYTrend.Name = "lblAxisYTrend";
            // 
            // tbBattery
            // 
            this.tableLayoutPanel1.SetColumnSpan(this.tbBattery, 2);
            this.tbBattery.Controls.Add(this.tbPgData);
            this.tbBattery.Controls.Add(this.tbPgGraph);
            this.tbBattery.Controls.Add(this.tbPgThreshold);
            this.tbBattery.Controls.Add(this.tbPageTrend);
            resources.ApplyResources(this.tbBattery, "tbBattery");
            this.tbBattery.Name = "tbBattery";
            this.tbBattery.SelectedIndex = 0;
            // 
            // tbPgData
            // 
            this.tbPgData.Controls.Add(this.dgvData);
            this.tbPgData.Controls.Add(this.tblPnlDataHeader);
            this.tbPgData.Controls.Add(this.tblPnlData);
            resources.ApplyResources(this.tbPgData, "tbPgData");
            this.tbPgData.Name = "tbPgData";
            this.tbPgData.UseVisualStyleBackColor = true;
            // 
            // dgvData
            // 
            this.dgvData.AllowUserToAddRows = false;
            this.dgvData.AllowUserToDeleteRows = false;
            this.dgvData.AllowUserToResizeRows = false;
            this.dgvData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvData.BackgroundColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Segoe UI", 9F);
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvData.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvData.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Col_D_Exist,
            this.Col_D_DataNum,
            this.Col_D_Date,
            this.Col_D_Time,
            this.Col_D_RangeR,
            this.Col_D_R,
            this.Col_D_RUnit,
            this.Col_D_RangeV,
            this.Col_D_V,
            this.Col_D_VUnit,
            this.Col_D_T,
            this.Col_D_TUnit,
            this.Col_D_Judge,
            this.Col_D_Comment,
            this.Col_D_WarningR,
            this.Col_D_FailR,
            this.Col_D_WarningV,
            this.Col_D_Freq});
            this.dgvData.ContextMenuStrip = this.cmBatteryData;
            resources.ApplyResources(this.dgvData, "dgvData");
            this.dgvData.Name = "dgvData";
            this.dgvData.RowHeadersVisible = false;
            this.dgvData.RowTemplate.Height = 21;
            this.dgvData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvData.CellFormatting += new System.Windows.Forms.DataGridViewCellFormattingEventHandler(this.dgvData_CellFormatting);
            this.dgvData.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.dgvData_DataBindingComplete);
            // 
            // Col_D_Exist
            // 
            this.Col_D_Exist.DataPropertyName = "exist";
            resources.ApplyResources(this.Col_D_Exist, "Col_D_Exist");
            this.Col_D_Exist.Name = "Col_D_Exist";
            this.Col_D_Exist.ReadOnly = true;
            this.Col_D_Exist.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_D_Exist.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_DataNum
            // 
            this.Col_D_DataNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.Col_D_DataNum.DataPropertyName = "d_num";
            resources.ApplyResources(this.Col_D_DataNum, "Col_D_DataNum");
            this.Col_D_DataNum.Name = "Col_D_DataNum";
            this.Col_D_DataNum.ReadOnly = true;
            this.Col_D_DataNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_Date
            // 
            this.Col_D_Date.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_Date.DataPropertyName = "date";
            this.Col_D_Date.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_Date, "Col_D_Date");
            this.Col_D_Date.Name = "Col_D_Date";
            this.Col_D_Date.ReadOnly = true;
            this.Col_D_Date.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_Time
            // 
            this.Col_D_Time.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_Time.DataPropertyName = "time";
            this.Col_D_Time.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_Time, "Col_D_Time");
            this.Col_D_Time.Name = "Col_D_Time";
            this.Col_D_Time.ReadOnly = true;
            this.Col_D_Time.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_RangeR
            // 
            this.Col_D_RangeR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_RangeR.DataPropertyName = "rrange";
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.Col_D_RangeR.DefaultCellStyle = dataGridViewCellStyle2;
            this.Col_D_RangeR.FillWeight = 50F;
            resources.ApplyResources(this.Col_D_RangeR, "Col_D_RangeR");
            this.Col_D_RangeR.Name = "Col_D_RangeR";
            this.Col_D_RangeR.ReadOnly = true;
            this.Col_D_RangeR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_R
            // 
            this.Col_D_R.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_R.DataPropertyName = "resistance";
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.Col_D_R.DefaultCellStyle = dataGridViewCellStyle3;
            this.Col_D_R.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_R, "Col_D_R");
            this.Col_D_R.Name = "Col_D_R";
            this.Col_D_R.ReadOnly = true;
            this.Col_D_R.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_RUnit
            // 
            this.Col_D_RUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle4.ForeColor = System.Drawing.Color.Gray;
            this.Col_D_RUnit.DefaultCellStyle = dataGridViewCellStyle4;
            this.Col_D_RUnit.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_RUnit, "Col_D_RUnit");
            this.Col_D_RUnit.Name = "Col_D_RUnit";
            this.Col_D_RUnit.ReadOnly = true;
            this.Col_D_RUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_RangeV
            // 
            this.Col_D_RangeV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_RangeV.DataPropertyName = "vrange";
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.Col_D_RangeV.DefaultCellStyle = dataGridViewCellStyle5;
            this.Col_D_RangeV.FillWeight = 50F;
            resources.ApplyResources(this.Col_D_RangeV, "Col_D_RangeV");
            this.Col_D_RangeV.Name = "Col_D_RangeV";
            this.Col_D_RangeV.ReadOnly = true;
            this.Col_D_RangeV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_V
            // 
            this.Col_D_V.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_V.DataPropertyName = "voltage";
            dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.Col_D_V.DefaultCellStyle = dataGridViewCellStyle6;
            this.Col_D_V.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_V, "Col_D_V");
            this.Col_D_V.Name = "Col_D_V";
            this.Col_D_V.ReadOnly = true;
            this.Col_D_V.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_VUnit
            // 
            this.Col_D_VUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle7.ForeColor = System.Drawing.Color.Gray;
            this.Col_D_VUnit.DefaultCellStyle = dataGridViewCellStyle7;
            this.Col_D_VUnit.FillWeight = 195.4205F;
            resources.ApplyResources(this.Col_D_VUnit, "Col_D_VUnit");
            this.Col_D_VUnit.Name = "Col_D_VUnit";
            this.Col_D_VUnit.ReadOnly = true;
            this.Col_D_VUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_T
            // 
            this.Col_D_T.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_T.DataPropertyName = "temperature";
            dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.Col_D_T.DefaultCellStyle = dataGridViewCellStyle8;
            this.Col_D_T.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_T, "Col_D_T");
            this.Col_D_T.Name = "Col_D_T";
            this.Col_D_T.ReadOnly = true;
            this.Col_D_T.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_D_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_TUnit
            // 
            this.Col_D_TUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.Col_D_TUnit.DataPropertyName = "tempunit";
            dataGridViewCellStyle9.ForeColor = System.Drawing.Color.Gray;
            this.Col_D_TUnit.DefaultCellStyle = dataGridViewCellStyle9;
            this.Col_D_TUnit.FillWeight = 129.4118F;
            resources.ApplyResources(this.Col_D_TUnit, "Col_D_TUnit");
            this.Col_D_TUnit.Name = "Col_D_TUnit";
            this.Col_D_TUnit.ReadOnly = true;
            this.Col_D_TUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_Judge
            // 
            this.Col_D_Judge.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.Col_D_Judge.DataPropertyName = "c_judge";
            this.Col_D_Judge.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_Judge, "Col_D_Judge");
            this.Col_D_Judge.Name = "Col_D_Judge";
            this.Col_D_Judge.ReadOnly = true;
            this.Col_D_Judge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_Comment
            // 
            this.Col_D_Comment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_Comment.DataPropertyName = "comment";
            this.Col_D_Comment.FillWeight = 86.12975F;
            resources.ApplyResources(this.Col_D_Comment, "Col_D_Comment");
            this.Col_D_Comment.Name = "Col_D_Comment";
            this.Col_D_Comment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_WarningR
            // 
            this.Col_D_WarningR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_WarningR.DataPropertyName = "c_resistance_w";
            resources.ApplyResources(this.Col_D_WarningR, "Col_D_WarningR");
            this.Col_D_WarningR.Name = "Col_D_WarningR";
            this.Col_D_WarningR.ReadOnly = true;
            this.Col_D_WarningR.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_D_WarningR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_FailR
            // 
            this.Col_D_FailR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_FailR.DataPropertyName = "c_resistance_f";
            resources.ApplyResources(this.Col_D_FailR, "Col_D_FailR");
            this.Col_D_FailR.Name = "Col_D_FailR";
            this.Col_D_FailR.ReadOnly = true;
            this.Col_D_FailR.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_D_FailR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_WarningV
            // 
            this.Col_D_WarningV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_D_WarningV.DataPropertyName = "c_voltage_w";
            resources.ApplyResources(this.Col_D_WarningV, "Col_D_WarningV");
            this.Col_D_WarningV.Name = "Col_D_WarningV";
            this.Col_D_WarningV.ReadOnly = true;
            this.Col_D_WarningV.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_D_WarningV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_D_Freq
            // 
            this.Col_D_Freq.DataPropertyName = "freqshift";
            resources.ApplyResources(this.Col_D_Freq, "Col_D_Freq");
            this.Col_D_Freq.Name = "Col_D_Freq";
            this.Col_D_Freq.ReadOnly = true;
            this.Col_D_Freq.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_D_Freq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cmBatteryData
            // 
            resources.ApplyResources(this.cmBatteryData, "cmBatteryData");
            this.cmBatteryData.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmAddTrend_Data});
            this.cmBatteryData.Name = "cmBatteryData";
            // 
            // tsmAddTrend_Data
            // 
            this.tsmAddTrend_Data.Name = "tsmAddTrend_Data";
            resources.ApplyResources(this.tsmAddTrend_Data, "tsmAddTrend_Data");
            this.tsmAddTrend_Data.Click += new System.EventHandler(this.tsmAddTrend_Data_Click);
            // 
            // tblPnlDataHeader
            // 
            resources.ApplyResources(this.tblPnlDataHeader, "tblPnlDataHeader");
            this.tblPnlDataHeader.Controls.Add(this.lblDataJudgePass, 0, 0);
            this.tblPnlDataHeader.Controls.Add(this.lblDataJudgeWarn, 2, 0);
            this.tblPnlDataHeader.Controls.Add(this.lblDataJudgeFail, 4, 0);
            this.tblPnlDataHeader.Controls.Add(this.tbxDataJudgePass, 1, 0);
            this.tblPnlDataHeader.Controls.Add(this.tbxDataJudgeWarn, 3, 0);
            this.tblPnlDataHeader.Controls.Add(this.tbxDataJudgeFail, 5, 0);
            this.tblPnlDataHeader.Name = "tblPnlDataHeader";
            // 
            // lblDataJudgePass
            // 
            resources.ApplyResources(this.lblDataJudgePass, "lblDataJudgePass");
            this.lblDataJudgePass.Name = "lblDataJudgePass";
            // 
            // lblDataJudgeWarn
            // 
            resources.ApplyResources(this.lblDataJudgeWarn, "lblDataJudgeWarn");
            this.lblDataJudgeWarn.Name = "lblDataJudgeWarn";
            // 
            // lblDataJudgeFail
            // 
            resources.ApplyResources(this.lblDataJudgeFail, "lblDataJudgeFail");
            this.lblDataJudgeFail.Name = "lblDataJudgeFail";
            // 
            // tbxDataJudgePass
            // 
            this.tbxDataJudgePass.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            resources.ApplyResources(this.tbxDataJudgePass, "tbxDataJudgePass");
            this.tbxDataJudgePass.Name = "tbxDataJudgePass";
            this.tbxDataJudgePass.ReadOnly = true;
            this.tbxDataJudgePass.TextChanged += new System.EventHandler(this.tbxDataJudgePass_TextChanged);
            // 
            // tbxDataJudgeWarn
            // 
            this.tbxDataJudgeWarn.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            resources.ApplyResources(this.tbxDataJudgeWarn, "tbxDataJudgeWarn");
            this.tbxDataJudgeWarn.Name = "tbxDataJudgeWarn";
            this.tbxDataJudgeWarn.ReadOnly = true;
            this.tbxDataJudgeWarn.TextChanged += new System.EventHandler(this.tbxDataJudgeWarn_TextChanged);
            // 
            // tbxDataJudgeFail
            // 
            this.tbxDataJudgeFail.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
            resources.ApplyResources(this.tbxDataJudgeFail, "tbxDataJudgeFail");
            this.tbxDataJudgeFail.Name = "tbxDataJudgeFail";
            this.tbxDataJudgeFail.ReadOnly = true;
            this.tbxDataJudgeFail.TextChanged += new System.EventHandler(this.tbxDataJudgeFail_TextChanged);
            // 
            // tblPnlData
            // 
            resources.ApplyResources(this.tblPnlData, "tblPnlData");
            this.tblPnlData.Controls.Add(this.lblParamData, 0, 0);
            this.tblPnlData.Controls.Add(this.cbxParameterData, 1, 0);
            this.tblPnlData.Name = "tblPnlData";
            // 
            // lblParamData
            // 
            resources.ApplyResources(this.lblParamData, "lblParamData");
            this.lblParamData.Name = "lblParamData";
            // 
            // cbxParameterData
            // 
            resources.ApplyResources(this.cbxParameterData, "cbxParameterData");
            this.cbxParameterData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxParameterData.FormattingEnabled = true;
            this.cbxParameterData.Items.AddRange(new object[] {
            resources.GetString("cbxParameterData.Items"),
            resources.GetString("cbxParameterData.Items1"),
            resources.GetString("cbxParameterData.Items2"),
            resources.GetString("cbxParameterData.Items3")});
            this.cbxParameterData.Name = "cbxParameterData";
            this.cbxParameterData.SelectedIndexChanged += new System.EventHandler(this.cbxParameterData_SelectedIndexChanged);
            // 
            // tbPgGraph
            // 
            this.tbPgGraph.Controls.Add(this.pltvGraph);
            this.tbPgGraph.Controls.Add(this.tblPnlGraphHeader);
            this.tbPgGraph.Controls.Add(this.tblPnlGraph);
            resources.ApplyResources(this.tbPgGraph, "tbPgGraph");
            this.tbPgGraph.Name = "tbPgGraph";
            this.tbPgGraph.UseVisualStyleBackColor = true;
            // 
            // pltvGraph
            // 
            resources.ApplyResources(this.pltvGraph, "pltvGraph");
            this.pltvGraph.Name = "pltvGraph";
            this.pltvGraph.PanCursor = System.Windows.Forms.Cursors.Hand;
            this.pltvGraph.ZoomHorizontalCursor = System.Windows.Forms.Cursors.SizeWE;
            this.pltvGraph.ZoomRectangleCursor = System.Windows.Forms.Cursors.SizeNWSE;
            this.pltvGraph.ZoomVerticalCursor = System.Windows.Forms.Cursors.SizeNS;
            this.pltvGraph.MouseDown += new System.Windows.Forms.MouseEventHandler(this.pltvGraph_MouseDown);
            // 
            // tblPnlGraphHeader
            // 
            resources.ApplyResources(this.tblPnlGraphHeader, "tblPnlGraphHeader");
            this.tblPnlGraphHeader.Controls.Add(this.lblGraphJudgePass, 0, 0);
            this.tblPnlGraphHeader.Controls.Add(this.lblGraphJudgeWarn, 2, 0);
            this.tblPnlGraphHeader.Controls.Add(this.lblGraphJudgeFail, 4, 0);
            this.tblPnlGraphHeader.Controls.Add(this.tbxGraphJudgePass, 1, 0);
            this.tblPnlGraphHeader.Controls.Add(this.tbxGraphJudgeWarn, 3, 0);
            this.tblPnlGraphHeader.Controls.Add(this.tbxGraphJudgeFail, 5, 0);
            this.tblPnlGraphHeader.Name = "tblPnlGraphHeader";
            // 
            // lblGraphJudgePass
            // 
            resources.ApplyResources(this.lblGraphJudgePass, "lblGraphJudgePass");
            this.lblGraphJudgePass.Name = "lblGraphJudgePass";
            // 
            // lblGraphJudgeWarn
            // 
            resources.ApplyResources(this.lblGraphJudgeWarn, "lblGraphJudgeWarn");
            this.lblGraphJudgeWarn.Name = "lblGraphJudgeWarn";
            // 
            // lblGraphJudgeFail
            // 
            resources.ApplyResources(this.lblGraphJudgeFail, "lblGraphJudgeFail");
            this.lblGraphJudgeFail.Name = "lblGraphJudgeFail";
            // 
            // tbxGraphJudgePass
            // 
            this.tbxGraphJudgePass.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(128)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            resources.ApplyResources(this.tbxGraphJudgePass, "tbxGraphJudgePass");
            this.tbxGraphJudgePass.Name = "tbxGraphJudgePass";
            this.tbxGraphJudgePass.ReadOnly = true;
            this.tbxGraphJudgePass.TextChanged += new System.EventHandler(this.tbxGraphJudgePass_TextChanged);
            // 
            // tbxGraphJudgeWarn
            // 
            this.tbxGraphJudgeWarn.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(128)))));
            resources.ApplyResources(this.tbxGraphJudgeWarn, "tbxGraphJudgeWarn");
            this.tbxGraphJudgeWarn.Name = "tbxGraphJudgeWarn";
            this.tbxGraphJudgeWarn.ReadOnly = true;
            this.tbxGraphJudgeWarn.TextChanged += new System.EventHandler(this.tbxGraphJudgeWarn_TextChanged);
            // 
            // tbxGraphJudgeFail
            // 
            this.tbxGraphJudgeFail.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(128)))), ((int)(((byte)(128)))));
            resources.ApplyResources(this.tbxGraphJudgeFail, "tbxGraphJudgeFail");
            this.tbxGraphJudgeFail.Name = "tbxGraphJudgeFail";
            this.tbxGraphJudgeFail.ReadOnly = true;
            this.tbxGraphJudgeFail.TextChanged += new System.EventHandler(this.tbxGraphJudgeFail_TextChanged);
            // 
            // tblPnlGraph
            // 
            resources.ApplyResources(this.tblPnlGraph, "tblPnlGraph");
            this.tblPnlGraph.Controls.Add(this.lblParamGraph, 0, 0);
            this.tblPnlGraph.Controls.Add(this.lblXcntGraph, 2, 0);
            this.tblPnlGraph.Controls.Add(this.lblYsclGraph, 4, 0);
            this.tblPnlGraph.Controls.Add(this.cbxParameterGraph, 1, 0);
            this.tblPnlGraph.Controls.Add(this.cbxXaxisCountGraph, 3, 0);
            this.tblPnlGraph.Controls.Add(this.cbxYaxisScaleGraph, 5, 0);
            this.tblPnlGraph.Name = "tblPnlGraph";
            // 
            // lblParamGraph
            // 
            resources.ApplyResources(this.lblParamGraph, "lblParamGraph");
            this.lblParamGraph.Name = "lblParamGraph";
            // 
            // lblXcntGraph
            // 
            resources.ApplyResources(this.lblXcntGraph, "lblXcntGraph");
            this.lblXcntGraph.Name = "lblXcntGraph";
            // 
            // lblYsclGraph
            // 
            resources.ApplyResources(this.lblYsclGraph, "lblYsclGraph");
            this.lblYsclGraph.Name = "lblYsclGraph";
            // 
            // cbxParameterGraph
            // 
            resources.ApplyResources(this.cbxParameterGraph, "cbxParameterGraph");
            this.cbxParameterGraph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxParameterGraph.FormattingEnabled = true;
            this.cbxParameterGraph.Items.AddRange(new object[] {
            resources.GetString("cbxParameterGraph.Items"),
            resources.GetString("cbxParameterGraph.Items1"),
            resources.GetString("cbxParameterGraph.Items2")});
            this.cbxParameterGraph.Name = "cbxParameterGraph";
            this.cbxParameterGraph.SelectedIndexChanged += new System.EventHandler(this.cbxParameterGraph_SelectedIndexChanged);
            // 
            // cbxXaxisCountGraph
            // 
            resources.ApplyResources(this.cbxXaxisCountGraph, "cbxXaxisCountGraph");
            this.cbxXaxisCountGraph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxXaxisCountGraph.FormattingEnabled = true;
            this.cbxXaxisCountGraph.Items.AddRange(new object[] {
            resources.GetString("cbxXaxisCountGraph.Items"),
            resources.GetString("cbxXaxisCountGraph.Items1"),
            resources.GetString("cbxXaxisCountGraph.Items2"),
            resources.GetString("cbxXaxisCountGraph.Items3"),
            resources.GetString("cbxXaxisCountGraph.Items4")});
            this.cbxXaxisCountGraph.Name = "cbxXaxisCountGraph";
            this.cbxXaxisCountGraph.SelectedIndexChanged += new System.EventHandler(this.cbxXaxisCountGraph_SelectedIndexChanged);
            // 
            // cbxYaxisScaleGraph
            // 
            resources.ApplyResources(this.cbxYaxisScaleGraph, "cbxYaxisScaleGraph");
            this.cbxYaxisScaleGraph.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxYaxisScaleGraph.FormattingEnabled = true;
            this.cbxYaxisScaleGraph.Items.AddRange(new object[] {
            resources.GetString("cbxYaxisScaleGraph.Items"),
            resources.GetString("cbxYaxisScaleGraph.Items1")});
            this.cbxYaxisScaleGraph.Name = "cbxYaxisScaleGraph";
            this.cbxYaxisScaleGraph.SelectedIndexChanged += new System.EventHandler(this.cbxYaxisScaleGraph_SelectedIndexChanged);
            // 
            // tbPgThreshold
            // 
            this.tbPgThreshold.Controls.Add(this.dgvThresh);
            this.tbPgThreshold.Controls.Add(this.tblPnlThreshHeader);
            this.tbPgThreshold.Controls.Add(this.tblPnlThreshold);
            resources.ApplyResources(this.tbPgThreshold, "tbPgThreshold");
            this.tbPgThreshold.Name = "tbPgThreshold";
            this.tbPgThreshold.UseVisualStyleBackColor = true;
            // 
            // dgvThresh
            // 
            this.dgvThresh.AllowUserToAddRows = false;
            this.dgvThresh.AllowUserToDeleteRows = false;
            this.dgvThresh.AllowUserToResizeRows = false;
            this.dgvThresh.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvThresh.BackgroundColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            dataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle13.Font = new System.Drawing.Font("Segoe UI", 9F);
            dataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvThresh.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle13;
            this.dgvThresh.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvThresh.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Col_T_Exist,
            this.Col_T_Date,
            this.Col_T_Time,
            this.Col_T_DataNum,
            this.Col_T_RangeR,
            this.Col_T_WarningR,
            this.Col_T_WRUnit,
            this.Col_T_FailR,
            this.Col_T_FRUnit,
            this.Col_T_RangeV,
            this.Col_T_WarningV,
            this.Col_T_WVUnit,
            this.Col_T_R,
            this.Col_T_V,
            this.Col_T_T,
            this.Col_T_TUnit,
            this.Col_T_Judge,
            this.Col_T_Comment,
            this.Col_T_Freq});
            resources.ApplyResources(this.dgvThresh, "dgvThresh");
            this.dgvThresh.Name = "dgvThresh";
            this.dgvThresh.RowHeadersVisible = false;
            this.dgvThresh.RowTemplate.Height = 21;
            this.dgvThresh.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvThresh.CellFormatting += new System.Windows.Forms.DataGridViewCellFormattingEventHandler(this.dgvThresh_CellFormatting);
            this.dgvThresh.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.dgvThresh_DataBindingComplete);
            // 
            // Col_T_Exist
            // 
            this.Col_T_Exist.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells;
            this.Col_T_Exist.DataPropertyName = "exist";
            resources.ApplyResources(this.Col_T_Exist, "Col_T_Exist");
            this.Col_T_Exist.Name = "Col_T_Exist";
            this.Col_T_Exist.ReadOnly = true;
            this.Col_T_Exist.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_Exist.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_Date
            // 
            this.Col_T_Date.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_Date.DataPropertyName = "date";
            resources.ApplyResources(this.Col_T_Date, "Col_T_Date");
            this.Col_T_Date.Name = "Col_T_Date";
            this.Col_T_Date.ReadOnly = true;
            this.Col_T_Date.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_Date.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_Time
            // 
            this.Col_T_Time.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_Time.DataPropertyName = "time";
            resources.ApplyResources(this.Col_T_Time, "Col_T_Time");
            this.Col_T_Time.Name = "Col_T_Time";
            this.Col_T_Time.ReadOnly = true;
            this.Col_T_Time.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_DataNum
            // 
            this.Col_T_DataNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells;
            this.Col_T_DataNum.DataPropertyName = "d_num";
            resources.ApplyResources(this.Col_T_DataNum, "Col_T_DataNum");
            this.Col_T_DataNum.Name = "Col_T_DataNum";
            this.Col_T_DataNum.ReadOnly = true;
            this.Col_T_DataNum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_RangeR
            // 
            this.Col_T_RangeR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_RangeR.DataPropertyName = "rrange";
            dataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.Col_T_RangeR.DefaultCellStyle = dataGridViewCellStyle15;
            this.Col_T_RangeR.FillWeight = 50F;
            resources.ApplyResources(this.Col_T_RangeR, "Col_T_RangeR");
            this.Col_T_RangeR.Name = "Col_T_RangeR";
            this.Col_T_RangeR.ReadOnly = true;
            this.Col_T_RangeR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_WarningR
            // 
            this.Col_T_WarningR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_WarningR.DataPropertyName = "c_resistance_w";
            dataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.Col_T_WarningR.DefaultCellStyle = dataGridViewCellStyle16;
            resources.ApplyResources(this.Col_T_WarningR, "Col_T_WarningR");
            this.Col_T_WarningR.Name = "Col_T_WarningR";
            this.Col_T_WarningR.ReadOnly = true;
            this.Col_T_WarningR.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_WarningR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_WRUnit
            // 
            this.Col_T_WRUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle17.ForeColor = System.Drawing.Color.Gray;
            this.Col_T_WRUnit.DefaultCellStyle = dataGridViewCellStyle17;
            resources.ApplyResources(this.Col_T_WRUnit, "Col_T_WRUnit");
            this.Col_T_WRUnit.Name = "Col_T_WRUnit";
            this.Col_T_WRUnit.ReadOnly = true;
            this.Col_T_WRUnit.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_WRUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_FailR
            // 
            this.Col_T_FailR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_FailR.DataPropertyName = "c_resistance_f";
            dataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.Col_T_FailR.DefaultCellStyle = dataGridViewCellStyle18;
            resources.ApplyResources(this.Col_T_FailR, "Col_T_FailR");
            this.Col_T_FailR.Name = "Col_T_FailR";
            this.Col_T_FailR.ReadOnly = true;
            this.Col_T_FailR.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_FailR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_FRUnit
            // 
            this.Col_T_FRUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle19.ForeColor = System.Drawing.Color.Gray;
            this.Col_T_FRUnit.DefaultCellStyle = dataGridViewCellStyle19;
            resources.ApplyResources(this.Col_T_FRUnit, "Col_T_FRUnit");
            this.Col_T_FRUnit.Name = "Col_T_FRUnit";
            this.Col_T_FRUnit.ReadOnly = true;
            this.Col_T_FRUnit.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_FRUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_RangeV
            // 
            this.Col_T_RangeV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_RangeV.DataPropertyName = "vrange";
            dataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter;
            this.Col_T_RangeV.DefaultCellStyle = dataGridViewCellStyle20;
            this.Col_T_RangeV.FillWeight = 50F;
            resources.ApplyResources(this.Col_T_RangeV, "Col_T_RangeV");
            this.Col_T_RangeV.Name = "Col_T_RangeV";
            this.Col_T_RangeV.ReadOnly = true;
            this.Col_T_RangeV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_WarningV
            // 
            this.Col_T_WarningV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_WarningV.DataPropertyName = "c_voltage_w";
            dataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.Col_T_WarningV.DefaultCellStyle = dataGridViewCellStyle21;
            resources.ApplyResources(this.Col_T_WarningV, "Col_T_WarningV");
            this.Col_T_WarningV.Name = "Col_T_WarningV";
            this.Col_T_WarningV.ReadOnly = true;
            this.Col_T_WarningV.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_WarningV.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_WVUnit
            // 
            this.Col_T_WVUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            dataGridViewCellStyle22.ForeColor = System.Drawing.Color.Gray;
            this.Col_T_WVUnit.DefaultCellStyle = dataGridViewCellStyle22;
            resources.ApplyResources(this.Col_T_WVUnit, "Col_T_WVUnit");
            this.Col_T_WVUnit.Name = "Col_T_WVUnit";
            this.Col_T_WVUnit.ReadOnly = true;
            this.Col_T_WVUnit.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_WVUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_R
            // 
            this.Col_T_R.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_R.DataPropertyName = "resistance";
            resources.ApplyResources(this.Col_T_R, "Col_T_R");
            this.Col_T_R.Name = "Col_T_R";
            this.Col_T_R.ReadOnly = true;
            this.Col_T_R.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_V
            // 
            this.Col_T_V.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_V.DataPropertyName = "voltage";
            resources.ApplyResources(this.Col_T_V, "Col_T_V");
            this.Col_T_V.Name = "Col_T_V";
            this.Col_T_V.ReadOnly = true;
            this.Col_T_V.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_T
            // 
            this.Col_T_T.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_T.DataPropertyName = "temperature";
            resources.ApplyResources(this.Col_T_T, "Col_T_T");
            this.Col_T_T.Name = "Col_T_T";
            this.Col_T_T.ReadOnly = true;
            this.Col_T_T.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_TUnit
            // 
            this.Col_T_TUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.Col_T_TUnit.DataPropertyName = "tempunit";
            dataGridViewCellStyle23.ForeColor = System.Drawing.Color.Gray;
            this.Col_T_TUnit.DefaultCellStyle = dataGridViewCellStyle23;
            resources.ApplyResources(this.Col_T_TUnit, "Col_T_TUnit");
            this.Col_T_TUnit.Name = "Col_T_TUnit";
            this.Col_T_TUnit.ReadOnly = true;
            this.Col_T_TUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_Judge
            // 
            this.Col_T_Judge.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_Judge.DataPropertyName = "c_judge";
            resources.ApplyResources(this.Col_T_Judge, "Col_T_Judge");
            this.Col_T_Judge.Name = "Col_T_Judge";
            this.Col_T_Judge.ReadOnly = true;
            this.Col_T_Judge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_Comment
            // 
            this.Col_T_Comment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Col_T_Comment.DataPropertyName = "comment";
            resources.ApplyResources(this.Col_T_Comment, "Col_T_Comment");
            this.Col_T_Comment.Name = "Col_T_Comment";
            this.Col_T_Comment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // Col_T_Freq
            // 
            this.Col_T_Freq.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells;
            this.Col_T_Freq.DataPropertyName = "freqshift";
            resources.ApplyResources(this.Col_T_Freq, "Col_T_Freq");
            this.Col_T_Freq.Name = "Col_T_Freq";
            this.Col_T_Freq.ReadOnly = true;
            this.Col_T_Freq.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.Col_T_Freq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // tblPnlThreshHeader
            // 
            resources.ApplyResources(this.tblPnlThreshHeader, "tblPnlThreshHeader");
            this.tblPnlThreshHeader.Name = "tblPnlThreshHeader";
            // 
            // tblPnlThreshold
            // 
            resources.ApplyResources(this.tblPnlThreshold, "tblPnlThreshold");
            this.tblPnlThreshold.Controls.Add(this.lblParamThresh, 0, 0);
            this.tblPnlThreshold.Controls.Add(this.cbxParameterThresh, 1, 0);
            this.tblPnlThreshold.Name = "tblPnlThreshold";
            // 
            // lblParamThresh
            // 
            resources.ApplyResources(this.lblParamThresh, "lblParamThresh");
            this.lblParamThresh.Name = "lblParamThresh";
            // 
            // cbxParameterThresh
            // 
            resources.ApplyResources(this.cbxParameterThresh, "cbxParameterThresh");
            this.cbxParameterThresh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbxParameterThresh.FormattingEnabled = true;
            this.cbxParameterThresh.Items.AddRange(new object[] {
            resources.GetString("cbxParameterThresh.Items"),
            resources.GetString("cbxParameterThresh.Items1"),
            resources.GetString("cbxParameterThresh.Items2")});
            this.cbxParameterThresh.Name = "cbxParameterThresh";
            this.cbxParameterThresh.SelectedIndexChanged += new System.EventHandler(this.cbxParameterThresh_SelectedIndexChanged);
            // 
            // tbPageTrend
            // 
            this.tbPageTrend.Controls.Add(this.spltContainerTrend);
            resources.ApplyResources(this.tbPageTrend, "tbPageTrend");
            this.tbPageTrend.Name = "tbPageTrend";
            this.tbPageTrend.UseVisualStyleBackColor = true;
            // 
            // cmBatteryPlot
            // 
            resources.ApplyResources(this.cmBatteryPlot, "cmBatteryPlot");
            this.cmBatteryPlot.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmAddTrend_Graph,
            this.tsmShowGraphHint});
            this.cmBatteryPlot.Name = "cmBatteryPlot";
            // 
            // tsmAddTrend_Graph
            // 
            this.tsmAddTrend_Graph.Name = "tsmAddTrend_Graph";
            resources.ApplyResources(this.tsmAddTrend_Graph, "tsmAddTrend_Graph");
            this.tsmAddTrend_Graph.Click += new System.EventHandler(this.tsmAddTrend_Graph_Click);
            // 
            // tsmShowGraphHint
            // 
            this.tsmShowGraphHint.Name = "tsmShowGraphHint";
            resources.ApplyResources(this.tsmShowGraphHint, "tsmShowGraphHint");
            this.tsmShowGraphHint.Click += new System.EventHandler(this.tsmGraphPlotHint_Click);
            // 
            // tableLayoutPanel1
            // 
            resources.ApplyResources(this.tableLayoutPanel1, "tableLayoutPanel1");
            this.tableLayoutPanel1.Controls.Add(this.tbBattery, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.lblTimeTitle, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.lblUnit, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.tbxTitle, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.tbxComment, 1, 1);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            // 
            // lblTimeTitle
            // 
            resources.ApplyResources(this.lblTimeTitle, "lblTimeTitle");
            this.lblTimeTitle.Name = "lblTimeTitle";
            // 
            // lblUnit
            // 
            resources.ApplyResources(this.lblUnit, "lblUnit");
            this.lblUnit.Name = "lblUnit";
            // 
            // tbxTitle
            // 
            resources.ApplyResources(this.tbxTitle, "tbxTitle");
            this.tbxTitle.Name = "tbxTitle";
            this.tbxTitle.ReadOnly = true;
            // 
            // tbxComment
            // 
            resources.ApplyResources(this.tbxComment, "tbxComment");
            this.tbxComment.Name = "tbxComment";
            this.tbxComment.ReadOnly = true;
            // 
            // pnlBattery
            // 
            this.pnlBattery.Controls.Add(this.tableLayoutPanel1);
            resources.ApplyResources(this.pnlBattery, "pnlBattery");
            this.pnlBattery.Name = "pnlBattery";
            // 
            // dataGridViewWatermarkColumn1
            // 
            this.dataGridViewWatermarkColumn1.DataPropertyName = "d_num";
            resources.ApplyResources(this.dataGridViewWatermarkColumn1, "dataGridViewWatermarkColumn1");
            this.dataGridViewWatermarkColumn1.Name = "dataGridViewWatermarkColumn1";
            this.dataGridViewWatermarkColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn2
            // 
            this.dataGridViewWatermarkColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn2.DataPropertyName = "rrange";
            this.dataGridViewWatermarkColumn2.FillWeight = 50F;
            resources.ApplyResources(this.dataGridViewWatermarkColumn2, "dataGridViewWatermarkColumn2");
            this.dataGridViewWatermarkColumn2.Name = "dataGridViewWatermarkColumn2";
            this.dataGridViewWatermarkColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn3
            // 
            this.dataGridViewWatermarkColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn3.DataPropertyName = "resistance";
            resources.ApplyResources(this.dataGridViewWatermarkColumn3, "dataGridViewWatermarkColumn3");
            this.dataGridViewWatermarkColumn3.Name = "dataGridViewWatermarkColumn3";
            this.dataGridViewWatermarkColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn4
            // 
            dataGridViewCellStyle24.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn4.DefaultCellStyle = dataGridViewCellStyle24;
            resources.ApplyResources(this.dataGridViewWatermarkColumn4, "dataGridViewWatermarkColumn4");
            this.dataGridViewWatermarkColumn4.Name = "dataGridViewWatermarkColumn4";
            this.dataGridViewWatermarkColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn5
            // 
            this.dataGridViewWatermarkColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn5.DataPropertyName = "vrange";
            this.dataGridViewWatermarkColumn5.FillWeight = 50F;
            resources.ApplyResources(this.dataGridViewWatermarkColumn5, "dataGridViewWatermarkColumn5");
            this.dataGridViewWatermarkColumn5.Name = "dataGridViewWatermarkColumn5";
            this.dataGridViewWatermarkColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn6
            // 
            this.dataGridViewWatermarkColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn6.DataPropertyName = "voltage";
            resources.ApplyResources(this.dataGridViewWatermarkColumn6, "dataGridViewWatermarkColumn6");
            this.dataGridViewWatermarkColumn6.Name = "dataGridViewWatermarkColumn6";
            this.dataGridViewWatermarkColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn7
            // 
            dataGridViewCellStyle25.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn7.DefaultCellStyle = dataGridViewCellStyle25;
            resources.ApplyResources(this.dataGridViewWatermarkColumn7, "dataGridViewWatermarkColumn7");
            this.dataGridViewWatermarkColumn7.Name = "dataGridViewWatermarkColumn7";
            this.dataGridViewWatermarkColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn8
            // 
            this.dataGridViewWatermarkColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn8.DataPropertyName = "temperature";
            resources.ApplyResources(this.dataGridViewWatermarkColumn8, "dataGridViewWatermarkColumn8");
            this.dataGridViewWatermarkColumn8.Name = "dataGridViewWatermarkColumn8";
            this.dataGridViewWatermarkColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn9
            // 
            this.dataGridViewWatermarkColumn9.DataPropertyName = "tempunit";
            dataGridViewCellStyle26.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn9.DefaultCellStyle = dataGridViewCellStyle26;
            resources.ApplyResources(this.dataGridViewWatermarkColumn9, "dataGridViewWatermarkColumn9");
            this.dataGridViewWatermarkColumn9.Name = "dataGridViewWatermarkColumn9";
            this.dataGridViewWatermarkColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn10
            // 
            this.dataGridViewWatermarkColumn10.DataPropertyName = "c_judge";
            resources.ApplyResources(this.dataGridViewWatermarkColumn10, "dataGridViewWatermarkColumn10");
            this.dataGridViewWatermarkColumn10.Name = "dataGridViewWatermarkColumn10";
            this.dataGridViewWatermarkColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn11
            // 
            this.dataGridViewWatermarkColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn11.DataPropertyName = "comment";
            resources.ApplyResources(this.dataGridViewWatermarkColumn11, "dataGridViewWatermarkColumn11");
            this.dataGridViewWatermarkColumn11.Name = "dataGridViewWatermarkColumn11";
            this.dataGridViewWatermarkColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn12
            // 
            this.dataGridViewWatermarkColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn12.DataPropertyName = "c_resistance_w";
            resources.ApplyResources(this.dataGridViewWatermarkColumn12, "dataGridViewWatermarkColumn12");
            this.dataGridViewWatermarkColumn12.Name = "dataGridViewWatermarkColumn12";
            this.dataGridViewWatermarkColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn13
            // 
            dataGridViewCellStyle27.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn13.DefaultCellStyle = dataGridViewCellStyle27;
            resources.ApplyResources(this.dataGridViewWatermarkColumn13, "dataGridViewWatermarkColumn13");
            this.dataGridViewWatermarkColumn13.Name = "dataGridViewWatermarkColumn13";
            this.dataGridViewWatermarkColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn14
            // 
            this.dataGridViewWatermarkColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn14.DataPropertyName = "c_resistance_f";
            resources.ApplyResources(this.dataGridViewWatermarkColumn14, "dataGridViewWatermarkColumn14");
            this.dataGridViewWatermarkColumn14.Name = "dataGridViewWatermarkColumn14";
            this.dataGridViewWatermarkColumn14.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn15
            // 
            dataGridViewCellStyle28.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn15.DefaultCellStyle = dataGridViewCellStyle28;
            resources.ApplyResources(this.dataGridViewWatermarkColumn15, "dataGridViewWatermarkColumn15");
            this.dataGridViewWatermarkColumn15.Name = "dataGridViewWatermarkColumn15";
            this.dataGridViewWatermarkColumn15.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn16
            // 
            this.dataGridViewWatermarkColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn16.DataPropertyName = "c_voltage_w";
            resources.ApplyResources(this.dataGridViewWatermarkColumn16, "dataGridViewWatermarkColumn16");
            this.dataGridViewWatermarkColumn16.Name = "dataGridViewWatermarkColumn16";
            this.dataGridViewWatermarkColumn16.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn17
            // 
            dataGridViewCellStyle29.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn17.DefaultCellStyle = dataGridViewCellStyle29;
            resources.ApplyResources(this.dataGridViewWatermarkColumn17, "dataGridViewWatermarkColumn17");
            this.dataGridViewWatermarkColumn17.Name = "dataGridViewWatermarkColumn17";
            this.dataGridViewWatermarkColumn17.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn18
            // 
            this.dataGridViewWatermarkColumn18.DataPropertyName = "freqshift";
            resources.ApplyResources(this.dataGridViewWatermarkColumn18, "dataGridViewWatermarkColumn18");
            this.dataGridViewWatermarkColumn18.Name = "dataGridViewWatermarkColumn18";
            this.dataGridViewWatermarkColumn18.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn19
            // 
            dataGridViewCellStyle30.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn19.DefaultCellStyle = dataGridViewCellStyle30;
            resources.ApplyResources(this.dataGridViewWatermarkColumn19, "dataGridViewWatermarkColumn19");
            this.dataGridViewWatermarkColumn19.Name = "dataGridViewWatermarkColumn19";
            this.dataGridViewWatermarkColumn19.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn20
            // 
            this.dataGridViewWatermarkColumn20.DataPropertyName = "d_num";
            resources.ApplyResources(this.dataGridViewWatermarkColumn20, "dataGridViewWatermarkColumn20");
            this.dataGridViewWatermarkColumn20.Name = "dataGridViewWatermarkColumn20";
            this.dataGridViewWatermarkColumn20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn21
            // 
            this.dataGridViewWatermarkColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn21.DataPropertyName = "rrange";
            this.dataGridViewWatermarkColumn21.FillWeight = 50F;
            resources.ApplyResources(this.dataGridViewWatermarkColumn21, "dataGridViewWatermarkColumn21");
            this.dataGridViewWatermarkColumn21.Name = "dataGridViewWatermarkColumn21";
            this.dataGridViewWatermarkColumn21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn22
            // 
            this.dataGridViewWatermarkColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn22.DataPropertyName = "c_resistance_w";
            resources.ApplyResources(this.dataGridViewWatermarkColumn22, "dataGridViewWatermarkColumn22");
            this.dataGridViewWatermarkColumn22.Name = "dataGridViewWatermarkColumn22";
            this.dataGridViewWatermarkColumn22.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn23
            // 
            dataGridViewCellStyle31.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn23.DefaultCellStyle = dataGridViewCellStyle31;
            resources.ApplyResources(this.dataGridViewWatermarkColumn23, "dataGridViewWatermarkColumn23");
            this.dataGridViewWatermarkColumn23.Name = "dataGridViewWatermarkColumn23";
            this.dataGridViewWatermarkColumn23.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn24
            // 
            this.dataGridViewWatermarkColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn24.DataPropertyName = "c_resistance_f";
            resources.ApplyResources(this.dataGridViewWatermarkColumn24, "dataGridViewWatermarkColumn24");
            this.dataGridViewWatermarkColumn24.Name = "dataGridViewWatermarkColumn24";
            this.dataGridViewWatermarkColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn25
            // 
            dataGridViewCellStyle32.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn25.DefaultCellStyle = dataGridViewCellStyle32;
            resources.ApplyResources(this.dataGridViewWatermarkColumn25, "dataGridViewWatermarkColumn25");
            this.dataGridViewWatermarkColumn25.Name = "dataGridViewWatermarkColumn25";
            this.dataGridViewWatermarkColumn25.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn25.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn26
            // 
            this.dataGridViewWatermarkColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn26.DataPropertyName = "vrange";
            this.dataGridViewWatermarkColumn26.FillWeight = 50F;
            resources.ApplyResources(this.dataGridViewWatermarkColumn26, "dataGridViewWatermarkColumn26");
            this.dataGridViewWatermarkColumn26.Name = "dataGridViewWatermarkColumn26";
            this.dataGridViewWatermarkColumn26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn27
            // 
            this.dataGridViewWatermarkColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn27.DataPropertyName = "c_voltage_w";
            resources.ApplyResources(this.dataGridViewWatermarkColumn27, "dataGridViewWatermarkColumn27");
            this.dataGridViewWatermarkColumn27.Name = "dataGridViewWatermarkColumn27";
            this.dataGridViewWatermarkColumn27.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn28
            // 
            dataGridViewCellStyle33.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn28.DefaultCellStyle = dataGridViewCellStyle33;
            resources.ApplyResources(this.dataGridViewWatermarkColumn28, "dataGridViewWatermarkColumn28");
            this.dataGridViewWatermarkColumn28.Name = "dataGridViewWatermarkColumn28";
            this.dataGridViewWatermarkColumn28.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn28.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn29
            // 
            this.dataGridViewWatermarkColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn29.DataPropertyName = "resistance";
            resources.ApplyResources(this.dataGridViewWatermarkColumn29, "dataGridViewWatermarkColumn29");
            this.dataGridViewWatermarkColumn29.Name = "dataGridViewWatermarkColumn29";
            this.dataGridViewWatermarkColumn29.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn30
            // 
            dataGridViewCellStyle34.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn30.DefaultCellStyle = dataGridViewCellStyle34;
            resources.ApplyResources(this.dataGridViewWatermarkColumn30, "dataGridViewWatermarkColumn30");
            this.dataGridViewWatermarkColumn30.Name = "dataGridViewWatermarkColumn30";
            this.dataGridViewWatermarkColumn30.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn31
            // 
            this.dataGridViewWatermarkColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn31.DataPropertyName = "voltage";
            resources.ApplyResources(this.dataGridViewWatermarkColumn31, "dataGridViewWatermarkColumn31");
            this.dataGridViewWatermarkColumn31.Name = "dataGridViewWatermarkColumn31";
            this.dataGridViewWatermarkColumn31.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn32
            // 
            dataGridViewCellStyle35.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn32.DefaultCellStyle = dataGridViewCellStyle35;
            resources.ApplyResources(this.dataGridViewWatermarkColumn32, "dataGridViewWatermarkColumn32");
            this.dataGridViewWatermarkColumn32.Name = "dataGridViewWatermarkColumn32";
            this.dataGridViewWatermarkColumn32.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn33
            // 
            this.dataGridViewWatermarkColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn33.DataPropertyName = "temperature";
            resources.ApplyResources(this.dataGridViewWatermarkColumn33, "dataGridViewWatermarkColumn33");
            this.dataGridViewWatermarkColumn33.Name = "dataGridViewWatermarkColumn33";
            this.dataGridViewWatermarkColumn33.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn33.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn34
            // 
            this.dataGridViewWatermarkColumn34.DataPropertyName = "tempunit";
            dataGridViewCellStyle36.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn34.DefaultCellStyle = dataGridViewCellStyle36;
            resources.ApplyResources(this.dataGridViewWatermarkColumn34, "dataGridViewWatermarkColumn34");
            this.dataGridViewWatermarkColumn34.Name = "dataGridViewWatermarkColumn34";
            this.dataGridViewWatermarkColumn34.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn35
            // 
            this.dataGridViewWatermarkColumn35.DataPropertyName = "c_judge";
            resources.ApplyResources(this.dataGridViewWatermarkColumn35, "dataGridViewWatermarkColumn35");
            this.dataGridViewWatermarkColumn35.Name = "dataGridViewWatermarkColumn35";
            this.dataGridViewWatermarkColumn35.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn36
            // 
            this.dataGridViewWatermarkColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewWatermarkColumn36.DataPropertyName = "comment";
            resources.ApplyResources(this.dataGridViewWatermarkColumn36, "dataGridViewWatermarkColumn36");
            this.dataGridViewWatermarkColumn36.Name = "dataGridViewWatermarkColumn36";
            this.dataGridViewWatermarkColumn36.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn37
            // 
            this.dataGridViewWatermarkColumn37.DataPropertyName = "freqshift";
            resources.ApplyResources(this.dataGridViewWatermarkColumn37, "dataGridViewWatermarkColumn37");
            this.dataGridViewWatermarkColumn37.Name = "dataGridViewWatermarkColumn37";
            this.dataGridViewWatermarkColumn37.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn37.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dataGridViewWatermarkColumn38
            // 
            dataGridViewCellStyle37.ForeColor = System.Drawing.Color.Gray;
            this.dataGridViewWatermarkColumn38.DefaultCellStyle = dataGridViewCellStyle37;
            resources.ApplyResources(this.dataGridViewWatermarkColumn38, "dataGridViewWatermarkColumn38");
            this.dataGridViewWatermarkColumn38.Name = "dataGridViewWatermarkColumn38";
            this.dataGridViewWatermarkColumn38.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dataGridViewWatermarkColumn38.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // cmTrendPlot
            // 
            resources.ApplyResources(this.cmTrendPlot, "cmTrendPlot");
            this.cmTrendPlot.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmShowTrendGraphHint});
            this.cmTrendPlot.Name = "cmTrendPlot";
            // 
            // tsmShowTrendGraphHint
            // 
            this.tsmShowTrendGraphHint.Name = "tsmShowTrendGraphHint";
            resources.ApplyResources(this.tsmShowTrendGraphHint, "tsmShowTrendGraphHint");
            this.tsmShowTrendGraphHint.Click += new System.EventHandler(this.tsmTrendPlotHint_Click);
            // 
            // FrmDataViewer
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.pnlBattery);
            this.DockAreas = WeifenLuo.WinFormsUI.Docking.DockAreas.Document;
            this.Name = "FrmDataViewer";
            this.ShowIcon = false;
            this.spltContainerTrend.Panel1.ResumeLayout(false);
            this.spltContainerTrend.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.spltContainerTrend)).EndInit();
            this.spltContainerTrend.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvTrend)).EndInit();
            this.cmTrendData.ResumeLayout(false);
            this.tblPnlTrendFooter.ResumeLayout(false);
            this.tblPnlTrendFooter.PerformLayout();
            this.tbBattery.ResumeLayout(false);
            this.tbPgData.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvData)).EndInit();
            this.cmBatteryData.ResumeLayout(false);
            this.tblPnlDataHeader.ResumeLayout(false);
            this.tblPnlDataHeader.PerformLayout();
            this.tblPnlData.ResumeLayout(false);
            this.tblPnlData.PerformLayout();
            this.tbPgGraph.ResumeLayout(false);
            this.tblPnlGraphHeader.ResumeLayout(false);
            this.tblPnlGraphHeader.PerformLayout();
            this.tblPnlGraph.ResumeLayout(false);
            this.tblPnlGraph.PerformLayout();
            this.tbPgThreshold.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvThresh)).EndInit();
            this.tblPnlThreshold.ResumeLayout(false);
            this.tblPnlThreshold.PerformLayout();
            this.tbPageTrend.ResumeLayout(false);
            this.cmBatteryPlot.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.pnlBattery.ResumeLayout(false);
            this.cmTrendPlot.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }

}

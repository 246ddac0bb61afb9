/*
 * Reads a common header file, keeps each battery content it lists in the model under one key, and
 * pushes the chosen data to the view's list, data viewer, graphs and information panel. Initiate
 * must run first, because every other method reads the view and model it stores. BindDataView
 * builds Property for one key, and the graph and judge-count updates use that Property. One trend
 * collection is shared by every Property made here and by AddTrend, and only ClearData empties it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using GENNECTXHelper;
using PBattery;
using PluginContract.Helper;

namespace PBatteryViewer
{
    /// <summary>
    /// バッテリビューワのコントローラ: 共通ヘッダファイルのバッテリデータを読み込み、一覧・データ・グラフ・情報を更新する
    /// </summary>
    public class BatteryViewerController : IController
    {
        private FrmBatteryViewer mView;
        private BatteryViewerModel mModel;
        private readonly BatteryTrendCollection mTrends = new BatteryTrendCollection();

        /// <summary>選択中データの表示用情報</summary>
        public BatteryProperty Property { get; private set; }

        public string SelectedKey
        {
            get { return mModel.SelectedKey; }
            set { mModel.SelectedKey = value; }
        }

        public void Initiate(IView view, IModel model)
        {
            // The as casts leave the fields null when given any other view or model type.
            mView = view as FrmBatteryViewer;
            mModel = model as BatteryViewerModel;
        }

        /// <summary>
        /// 共通ヘッダファイルを読み、バッテリデータ ("battery") を読み込んで一覧に表示する
        /// </summary>
        public bool LoadHeaderFile(string header_file)
        {
            List<CommonHeader> headers;
            // An unreadable header file shows an error and returns false before anything in the
            // model changes.
            if (!CommonHeaderUtility.GetHeader(header_file, out headers))
            {
                MessageHelper.ShowMsgError(string.Format("{0}: {1}", header_file, "header file not read"));
                return false;
            }
            foreach (CommonHeader header in headers.Where(h => h.Type == BatteryIOHelper.CONTENT_TYPE_BATTERY))
            {
                string folder;
                List<string> files;
                // Headers whose data files cannot be listed, or whose first file cannot be read as
                // battery content, are skipped without a message.
                if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.GetDataGroup(header.Type), header.Folder, out folder, out files)) { continue; }
                string message = "";
                Battery battery;
                if (!BatteryIOHelper.GetBatteryContent(files[0], ref message, out battery)) { continue; }
                // The key is the UUID, or the folder when the UUID is empty, and it is written
                // back into the header. A header with UUID "" and folder "B01" is stored under
                // "B01" and then carries "B01" as its UUID.
                string key = string.IsNullOrEmpty(header.Uuid) ? header.Folder : header.Uuid;
                header.Uuid = key;
                // Indexer assignment lets a repeated key replace the earlier entry. Entries from
                // earlier loads stay, since nothing here clears the dictionaries.
                mModel.DicCommonHeader[key] = header;
                mModel.DicBatteries[key] = battery;
                mModel.DicContentPath[key] = files[0];
                mModel.DicIsContentEdit[key] = false;
            }
            string first = mModel.DicCommonHeader.Keys.FirstOrDefault();
            UpdateDgv(first);
            // True when the model holds any battery, including ones loaded before this call.
            return mModel.DicBatteries.Count > 0;
        }

        /// <summary>一覧を更新し、キーの行を選ぶ</summary>
        public void UpdateDgv(string key)
        {
            // Returns quietly until the view and its list form exist.
            if (mView == null || mView.DataMgr == null) { return; }
            mView.DataMgr.DgvDataMgr.BindData(mModel.DicCommonHeader.Values.ToList());
            mView.DataMgr.UpdateDgv(key);
        }

        public string GetTypeString(string type)
        {
            return mModel.GetTypeString(type);
        }

        public EViewParameter GetViewParameter()
        {
            // Math.Max turns SelectedIndex -1 (nothing chosen) into 0, the enum's first member;
            // the two methods below do the same.
            return (EViewParameter)Math.Max(0, mView.DataViewer.CbxParameterGraph.SelectedIndex);
        }

        public EViewAxisX GetAxisXParameter()
        {
            return (EViewAxisX)Math.Max(0, mView.DataViewer.CbxAxisCountGraphX.SelectedIndex);
        }

        public EViewAxisY GetAxisYParameter()
        {
            return (EViewAxisY)Math.Max(0, mView.DataViewer.CbxAxisScaleGraphY.SelectedIndex);
        }

        /// <summary>
        /// キーのデータを表示する: データ表、しきい値表、グラフ、判定数、タイトル
        /// </summary>
        public void BindDataView(EViewParameter view_parameter, EViewAxisX axis_x, EViewAxisY axis_y, BatteryThreshTable.BThreshold threshold, string key)
        {
            Battery battery;
            // A null or unknown key leaves Property and the view as they were.
            if (key == null || !mModel.DicBatteries.TryGetValue(key, out battery)) { return; }
            // Each call makes a new Property but hands it the shared trend collection.
            Property = new BatteryProperty { Trend = mTrends };
            Property.UpdateProperty(battery, null, null, threshold);
            mModel.DicBatteryPlot[key] = Property.BatteryPlot;
            mModel.DicBatteryThresh[key] = Property.BatteryThresh;

            FrmDataViewer viewer = mView.DataViewer;
            viewer.DgvData.DataSource = battery.DataList;
            viewer.DgvThresh.DataSource = Property.BatteryThresh.DataList;
            // This lookup finds the key: LoadHeaderFile fills DicCommonHeader and DicBatteries
            // under the same keys, and ClearData empties both together.
            CommonHeader header = mModel.DicCommonHeader[key];
            viewer.TbxTitle.Text = header.Title;
            viewer.TbxComment.Text = header.Comment;
            UpdateGraph(view_parameter, axis_x, axis_y, Property);
            UpdateJudgeCount(Property);
        }

        public void UpdateGraph(EViewParameter view_parameter, EViewAxisX axis_x, EViewAxisY axis_y, BatteryProperty property)
        {
            if (property == null || property.BatteryPlot == null || mView.DataViewer == null) { return; }
            mView.DataViewer.PltvGraph.Model = PlotModelBattery.GetColumnChartModel(property.BatteryPlot, property, view_parameter, axis_x, axis_y);
        }

        public void UpdateJudgeCount(BatteryProperty property)
        {
            if (property == null || mView.DataViewer == null) { return; }
            mView.DataViewer.SetJudgeCount(property.JudgeCount);
        }

        /// <summary>データ番号 num の測定値を、読み込んだ全データからトレンドに加える</summary>
        public void AddTrend(int num)
        {
            // A data number already among the trends is not added twice.
            if (mTrends.IsContainsKeyNumber(num)) { return; }
            // each trend its own colour: the first of the plot's default colours no trend holds yet
            IList<OxyPlot.OxyColor> colors = new OxyPlot.PlotModel().DefaultColors;
            BatteryTrend trend = new BatteryTrend { D_Num = num };
            // With three trends holding the first three default colours, the fourth is chosen.
            // Once every colour is taken, DefaultIfEmpty falls back to the colour at the trend
            // count modulo the number of colours.
            trend.Color = colors.Where(c => !mTrends.Trends.Any(t => t.Color == c)).DefaultIfEmpty(colors[mTrends.GetCount() % colors.Count]).First();
            mTrends.Add(trend);
            // Every loaded battery is evaluated again without a threshold. Only those whose plot
            // has data number num add a point to the new trend.
            foreach (Battery battery in mModel.DicBatteries.Values)
            {
                BatteryProperty p = new BatteryProperty();
                p.UpdateProperty(battery, null, null);
                BDataPlot data;
                if (p.BatteryPlot.GetPlotData(num, out data)) { trend.Add(data); }
            }
        }

        public void UpdateDgvTrend()
        {
            if (mView.DataViewer == null) { return; }
            // Setting null first makes the grid bind to the new snapshot list instead of keeping
            // the old binding.
            mView.DataViewer.DgvTrend.DataSource = null;
            mView.DataViewer.DgvTrend.DataSource = mTrends.Trends.ToList();
        }

        public void UpdateGraphTrend(EViewParameter view_parameter, EViewTrendAxisX axis_x, EViewAxisY axis_y)
        {
            // the viewer's combo boxes call this while it is being made
            if (mView.DataViewer == null) { return; }
            mView.DataViewer.PlvTrend.Model = PlotModelBattery.GetTrendChartPlotModel(view_parameter, axis_x, axis_y, mTrends.Trends.Where(t => t.Selected).ToList());
        }

        /// <summary>キーのヘッダ情報を情報パネルに表示する</summary>
        public void UpdateInformation(string key)
        {
            CommonHeader header = null;
            // A null or unknown key passes a null header to the information panel.
            if (key != null) { mModel.DicCommonHeader.TryGetValue(key, out header); }
            Dictionary<string, string> types = new[] { "battery", "battery_img" }.ToDictionary(t => t, t => mModel.GetTypeString(t));
            mView.Information.Update(header, types);
        }

        /// <summary>読み込んだデータをすべて外す</summary>
        public void ClearData()
        {
            mModel.DicCommonHeader.Clear();
            mModel.DicBatteries.Clear();
            mModel.DicContentPath.Clear();
            mModel.DicIsContentEdit.Clear();
            mModel.DicBatteryPlot.Clear();
            mModel.DicBatteryThresh.Clear();
            mTrends.Clear();
            Property = null;
            mModel.SelectedKey = "";
            mView.DataViewer.DgvData.DataSource = null;
            mView.DataViewer.DgvThresh.DataSource = null;
            // Rebinds the list to the now empty header set.
            UpdateDgv(null);
            UpdateInformation(null);
        }
    }
}

/*
 * Rebinds the graph view for a fresh load of the selected data, then rebuilds the log data list
 * for the visible time span. Execute needs both "indexVisibilities" and "isResetDisplayRange" keys
 * and passes the visibility options to the controller's BindDataView. It then reads the graph's
 * date axis range back, moves the track bar to the matching measurement indexes and hands the same
 * range to the list update command. The completion callback is not called.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// 初期化コマンド
    /// </summary>
    internal class CommandInitializeContentView : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandInitializeContentView(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController) 
        {
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            if (!parameter.ContainsKey("indexVisibilities"))
            {
                return;
            }
            if (!parameter.ContainsKey("isResetDisplayRange"))
            {
                return;
            }

            var indexVisibilities = parameter["indexVisibilities"] as Dictionary<int, bool>;
            indexVisibilities = indexVisibilities ?? new Dictionary<int, bool>();
            bool isResetDisplayRange = (bool)parameter["isResetDisplayRange"];
            // When these optional keys are absent, there is no channel visibility update and the
            // channel index is -1.
            bool isUpdateChannelVisibility = parameter.ContainsKey("isUpdateChannelVisibility") ? (bool)parameter["isUpdateChannelVisibility"] : false;
            int channelIndex = parameter.ContainsKey("channelIndex") ? (int)parameter["channelIndex"] : -1;

            RTLoggingMainController.BindDataView(indexVisibilities, isResetDisplayRange, isUpdateChannelVisibility, channelIndex);

            DateTime maxDateTime, minDateTime;
            RTLoggingMainController.GraphView.GetDateTimeAxisMaxMin(out minDateTime, out maxDateTime);
            // When the axis reports DateTime.MinValue or DateTime.MaxValue, the track bar is left
            // as it is, but the list command below still receives those bounds.
            if (!minDateTime.Equals(DateTime.MinValue) && !maxDateTime.Equals(DateTime.MaxValue))
            {
                int startIndex, endIndex;
                RTLoggingMainController.GetDateTime_ListMeas(minDateTime, maxDateTime, out startIndex, out endIndex);
                RTLoggingMainController.GraphView.customTrackBar1.PointNumChanged(RTLoggingMainController.GetLoggingExDataCount(), startIndex, endIndex);
            }
            // The list view is marked as not initialized before the list is rebuilt for the new
            // range.
            RTLoggingMainController.LoggingDataListView.IsListInitialized = false;

            #region ログデータ一覧の表示
            var dic = new Dictionary<string, object>()
            {
                { "minDateTime", minDateTime },
                { "maxDateTime", maxDateTime },
            };
            RTLoggingMainController.Execute(RTLoggingMainController.CommandUpdateLoggingDataList, dic);
            #endregion
        }
        #endregion
    }
}

/*
 * Refreshes the graph after a display change and, depending on flags in the parameter, the track
 * bar and the log data list. Like the initialize command, it needs "indexVisibilities" and
 * "isResetDisplayRange" and always calls BindDataView first. Unlike it, callers can skip
 * everything after the graph, and the list is rebuilt in fewer cases. The completion callback is
 * not called.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// コンテンツ画面更新コマンド
    /// </summary>
    internal class CommandUpdateContentView : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandUpdateContentView(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController) 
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
            // A missing or non-dictionary visibility value becomes an empty map instead of
            // failing.
            indexVisibilities = indexVisibilities ?? new Dictionary<int, bool>();
            // This key must hold a bool. The remaining flags default to false and the channel
            // index to -1.
            bool isResetDisplayRange = (bool)parameter["isResetDisplayRange"];
            int channelIndex = parameter.ContainsKey("channelIndex") ? (int)parameter["channelIndex"] : -1; 
            bool isUpdateChannelVisibility = parameter.ContainsKey("isUpdateChannelVisibility") ? (bool)parameter["isUpdateChannelVisibility"] : false;
            bool isUpdateGraphOnly = parameter.ContainsKey("isUpdateGraphOnly") ? (bool)parameter["isUpdateGraphOnly"] : false;

            RTLoggingMainController.BindDataView(indexVisibilities, isResetDisplayRange, isUpdateChannelVisibility, channelIndex);

            // With "isUpdateGraphOnly" true, only the graph binding above runs; the track bar and
            // the list stay unchanged.
            if (!isUpdateGraphOnly)
            {
                // On a range reset the list is marked uninitialized and always rebuilt for the
                // axis span, even when the axis reports the MinValue or MaxValue bounds.
                if (isResetDisplayRange)
                {
                    DateTime maxDateTime, minDateTime;
                    RTLoggingMainController.GraphView.GetDateTimeAxisMaxMin(out minDateTime, out maxDateTime);
                    if (!minDateTime.Equals(DateTime.MinValue) && !maxDateTime.Equals(DateTime.MaxValue))
                    {
                        int startIndex, endIndex;
                        RTLoggingMainController.GetDateTime_ListMeas(minDateTime, maxDateTime, out startIndex, out endIndex);
                        // When a channel visibility change is requested, the track bar position is
                        // left alone even if the axis range is valid.
                        if (!isUpdateChannelVisibility)
                        {
                            RTLoggingMainController.GraphView.customTrackBar1.PointNumChanged(RTLoggingMainController.GetLoggingExDataCount(), startIndex, endIndex);
                        }
                    }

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
                else
                {
                    DateTime maxDateTime, minDateTime;
                    RTLoggingMainController.GraphView.GetDateTimeAxisMaxMin(out minDateTime, out maxDateTime);
                    if (!minDateTime.Equals(DateTime.MinValue) && !maxDateTime.Equals(DateTime.MaxValue))
                    {
                        int startIndex, endIndex;
                        RTLoggingMainController.GetDateTime_ListMeas(minDateTime, maxDateTime, out startIndex, out endIndex);
                        if (!isUpdateChannelVisibility)
                        {
                            RTLoggingMainController.GraphView.customTrackBar1.PointNumChanged(RTLoggingMainController.GetLoggingExDataCount(), startIndex, endIndex);
                        }
                    }

                    #region ログデータ一覧の表示
                    var dic = new Dictionary<string, object>()
                    {
                        { "minDateTime", minDateTime },
                        { "maxDateTime", maxDateTime },
                    };
                    // Without a range reset, the list is rebuilt only for a channel visibility
                    // change, because the list is built from the current channel visibility.
                    // Example: with reset false and visibility false, only the graph and possibly
                    // the track bar change.
                    if (isUpdateChannelVisibility)
                    {
                        RTLoggingMainController.Execute(RTLoggingMainController.CommandUpdateLoggingDataList, dic);
                    }
                    #endregion
                }
            }

        }
        #endregion
    }
}

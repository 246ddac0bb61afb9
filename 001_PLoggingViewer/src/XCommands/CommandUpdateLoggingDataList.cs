/*
 * Builds the log data table for a date range on a background worker and binds it to the
 * controller's list binding source. Requests that arrive while a build runs are not dropped: only
 * the newest is kept in mPendingArgs and started when the running build completes, so the last
 * build started is always for the latest range. The completion callback is not called.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;

    /// <summary>
    /// ログデータリスト更新コマンド
    /// </summary>
    internal class CommandUpdateLoggingDataList : CommandRTLoggingCommon, ICommand
    {
        #region メンバ変数
        /// <summary>
        /// ログデータ作成実行用ワーカー
        /// </summary>
        private BackgroundWorker mWorker;

        /// <summary>
        /// 実行中に受け付けた最新の表示範囲
        /// </summary>
        private Dictionary<string, object> mPendingArgs;

        #endregion

        #region コンストラクタ
        public CommandUpdateLoggingDataList(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController)
        {
            this.mWorker = new BackgroundWorker();
            this.mWorker.DoWork += new DoWorkEventHandler(MWorker_DoWork);
            this.mWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(MWorker_RunWorkerCompleted);
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            if (!parameter.ContainsKey("minDateTime"))
            {
                return;
            }
            if (!parameter.ContainsKey("maxDateTime"))
            {
                return;
            }

            // Both keys must hold DateTime values; a missing key ends the command without effect.
            DateTime minDateTime = (DateTime)parameter["minDateTime"];
            DateTime maxDateTime = (DateTime)parameter["maxDateTime"];

            if (!this.mWorker.IsBusy)
            {
                var dic = new Dictionary<string, object>()
                {
                    { "minDateTime", minDateTime },
                    { "maxDateTime", maxDateTime },
                };
                this.mWorker.RunWorkerAsync(dic);
            }
            else
            {
                Console.WriteLine("Busy!");
                // Each busy call overwrites the previous pending range. Example: of three calls
                // during one build, only the third runs afterwards.
                this.mPendingArgs = new Dictionary<string, object>()
                {
                    { "minDateTime", minDateTime },
                    { "maxDateTime", maxDateTime },
                };
            }
        }
        #endregion

        #region プライベートメソッド
        /// <summary>
        /// ログデータ一覧の作成処理
        /// </summary>
        private void MWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            var dic = e.Argument as Dictionary<string, object>;
            if (dic == null)
            {
                return;
            }
            if (!dic.ContainsKey("minDateTime"))
            {
                return;
            }
            if (!dic.ContainsKey("maxDateTime"))
            {
                return;
            }
            DateTime minDateTime = (DateTime)dic["minDateTime"];
            DateTime maxDateTime = (DateTime)dic["maxDateTime"];

            // The table is built on the worker thread from the model's data, the controller's
            // current LoggingEx and its channel visibility.
            DataTable table = this.RTLoggingMainController.Model.GetLoggingDataList(minDateTime, maxDateTime, RTLoggingMainController.GetLoggingEx(), RTLoggingMainController.GetChannelVisibility());
            e.Result = table;
        }

        private void MWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // A pending range takes precedence: the finished table is discarded and a new build
            // starts. The worker is no longer busy inside this handler, so RunWorkerAsync can be
            // called here.
            var pending = this.mPendingArgs;
            if (pending != null)
            {
                this.mPendingArgs = null;
                this.mWorker.RunWorkerAsync(pending);
                return;
            }
            // Failed or cancelled builds and non-table results leave the current binding as it
            // was.
            if (e.Error != null)
            {
                return;
            }
            if (e.Cancelled)
            {
                return;
            }
            if (e.Result == null)
            {
                return;
            }

            var result = e.Result as DataTable;
            if (result == null)
            {
                return;
            }

            // Setting DataSource replaces the table the binding source showed before.
            this.RTLoggingMainController.LoggingDataListBindingSource.DataSource = result;
        }
        #endregion
    }
}

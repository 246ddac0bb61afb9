/*
 * Loads the selected logging record on a background worker. Execute checks that the controller's
 * selected key has a common header in the model, then hands the key, its header and the model's
 * header dictionary to the worker. On the worker thread, the logging device file is parsed into
 * the controller's selected LoggingEx and the model's channel visibility and channel name maps.
 * Each header whose type contains "_img" has its image loaded into the controller's image
 * dictionary unless it is already there. The view's data manager, attached by the constructor,
 * receives the completion.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Linq;
    using BRILAVEL.GENNECT.One.Common.Model;
    using BRILAVEL.GENNECT.One.Common.Utilities;
    using PLogging;
    using PLogging.Helper;
    using PLoggingViewer.XAccess;
    using PLoggingViewer.XHelper;

    /// <summary>
    /// コンテンツ読み込みコマンド
    /// </summary>
    internal class CommandLoadContent : CommandRTLoggingCommon, ICommand
    {
        #region メンバ変数
        /// <summary>
        /// コンテンツ読み込み実行用ワーカー
        /// </summary>
        private BackgroundWorker mWorker;
        #endregion

        #region コンストラクタ
        public CommandLoadContent(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController)
        {
            this.mWorker = new BackgroundWorker();
            this.mWorker.DoWork += new DoWorkEventHandler(MWorker_DoWork);
            // The worker has no completion handler of its own, so the data manager's handler runs
            // only after DoWork has written the controller state.
            this.mWorker.RunWorkerCompleted += RTLoggingMainController.View.DataMgr.CommandLoadContentCompleted;
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {

            string uuid = this.RTLoggingMainController.SelectedKey;
            if (string.IsNullOrEmpty(uuid))
            {
                return;
            }
            if (!this.RTLoggingMainController.Model.DicCommonHeader.ContainsKey(uuid))
            {
                return;
            }
            CommonHeader commonHeader = this.RTLoggingMainController.Model.DicCommonHeader[uuid];

            // A request that arrives while a load is still running is dropped, not queued.
            if (!mWorker.IsBusy)
            {
                var dic = new Dictionary<string, object>()
                {
                    { "uuid", uuid },
                    { "commonHeader", commonHeader },
                    { "commonHeaders", this.RTLoggingMainController.Model.DicCommonHeader },
                };
                mWorker.RunWorkerAsync(dic);
            }
        }
        
        #endregion

        #region プライベートメソッド
        /// <summary>
        /// Logging機器設定ファイルを読み込んで,必要情報を抽出
        /// </summary>
        private void LoadLoggingEx(CommonHeader header, string uuid)
        {
            #region Logging機器情報ファイル読み込み

            // If any step below fails, the method returns early and the previous load's
            // visibility, channel name and selected LoggingEx values stay in place.
            string folder;
            List<string> listDataFiles;

            // 親フォルダから子ファイルのパスを取得して,リスト化
            if (!CommonHeaderUtility.GetDataFileList(EDataGroupDB.RTLogging, header.Folder, out folder, out listDataFiles))
            {
                return;
            }

            //Logging機器情報ファイルを読込む
            Logging logging;
            if (!RealTimeLoggingHelper.GetLoggingContent(listDataFiles, out logging))
            {
                return;
            }

            //ヘッダ情報と補足情報を読込む
            LoggingEx loggingEx;
            InstrumentChannelItems instrumentChannelItems;
            Dictionary<int, bool> indexVisibilities;
            Dictionary<int, string> mapIndexChannelName;
            if (!RealTimeLoggingHelper.GetLoggingEx(logging, out loggingEx, out instrumentChannelItems, out indexVisibilities, out mapIndexChannelName))
            {
                return;
            }

            RTLoggingMainController.Model.DicChannelIndexVisibility = indexVisibilities;       
            RTLoggingMainController.Model.MapIndexChannelName = mapIndexChannelName;

            // Channel items are cached per uuid, and only the first successful load stores them;
            // later loads of the same uuid keep the cached entry.
            if (!RTLoggingMainController.DicInstrumentChannelItems.ContainsKey(uuid))
            {
                RTLoggingMainController.DicInstrumentChannelItems[uuid] = instrumentChannelItems;
            }
            
            #endregion

            // This is assigned last, so SelectedLoggingEx changes only when every read above has
            // succeeded.
            RTLoggingMainController.SelectedLoggingEx = loggingEx;
        }

        /// <summary>
        /// 画像読込
        /// </summary>
        private void LoadImage(CommonHeader header, string uuid)
        {
            // Images are cached by uuid, so a header already in DicImages is not read again.
            if (!RTLoggingMainController.DicImages.ContainsKey(uuid))
            {
                //親フォルダから子ファイルのパスを取得して,リスト化
                string folder;
                List<string> listData;
                if (!CommonHeaderUtility.GetDataFileList(EDataGroupDB.RTLogging, header.Folder, out folder, out listData))
                {
                    return;
                }

                Image image;
                // Only the first file in the data folder's list is read as the image.
                if (!PLoggingHelper.GetImageContent(listData[0], out image))
                {
                    return;
                }
                //画像はそのままRTLoggingMainController.DicImageに追加
                RTLoggingMainController.DicImages[uuid] = image;
            }
        }
        #endregion

        #region ワーカーイベント
        /// <summary>
        /// コンテンツ読み込み処理
        /// </summary>
        private void MWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            var dic = e.Argument as Dictionary<string, object>;
            if (dic == null)
            {
                return;
            }
            // These entries are indexed directly because Execute always puts both keys in the
            // argument.
            string uuid = dic["uuid"] as string;
            CommonHeader commonHeader = dic["commonHeader"] as CommonHeader;
            if (string.IsNullOrEmpty(uuid))
            {
                return;
            }
            if (commonHeader == null)
            {
                return;
            }

            // Only a header whose type is exactly "logging" has its device file read; any other
            // selected type goes straight to the image pass.
            if (commonHeader.Type == "logging")
            {
                //Logging機器情報ファイルを読込む
                LoadLoggingEx(commonHeader, uuid);
            }

            //Common Header Container
            var headerDict = dic["commonHeaders"] as Dictionary<string, CommonHeader>;
            if (headerDict == null)
            {
                return;
            }

            // Images are loaded from all known headers, not only the selected one. Example: for
            // headers A ("logging") and B ("x_img") with A selected, A's LoggingEx is read and B's
            // image is cached under key B.
            var dicCommonHeader = headerDict.Where(kv => kv.Value.Type.Contains("_img")).ToDictionary(kv => kv.Key, kv => kv.Value);
            var keys = dicCommonHeader.Keys.ToList();
            foreach (var key in keys)
            {
                // A header stored under an empty key is skipped.
                if (string.IsNullOrEmpty(key))
                {
                    continue;
                }
                LoadImage(dicCommonHeader[key], key);
            }
        }
        #endregion
    }
}

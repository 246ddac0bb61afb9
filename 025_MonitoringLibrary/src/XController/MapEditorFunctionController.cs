/*
 * Holds the map editor's state between its form and the main controller, and writes the chosen
 * instruments and channels back to the real-time logging controller. SetChannelSelection stores
 * the product list and the channel repository, then raises ChannelSelectionReady so the form can
 * fill its channel list. SaveMapEditorSetting later reads those same two fields. It pushes
 * products and checked channels into the logging controller and rebuilds the logging controller's
 * instrument list. When a system manager was given, it then persists the result.
 */
using Brilavel.SmartSite.MainObject;
using BRILAVEL.GENNECT.One.Common.Model;
using MonitoringLibrary.XAccess;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace MonitoringLibrary.XController
{
    /// <summary>
    /// マップエディタ(LAN機器と監視チャンネルの選択)のコントローラ
    /// </summary>
    public class MapEditorFunctionController : MapEditorBaseController
    {
        /// <summary>
        /// Replaced by reference in SetChannelSelection. SaveMapEditorSetting casts each entry's
        /// "connection" value to ConnectionLan, so every entry must hold one under that key.
        /// </summary>
        private List<Dictionary<string, object>> mProductInfo = new List<Dictionary<string, object>>();

        public MapEditorFunctionController(MainViewController mainController, ClassSystemManager systemManager)
            : base(mainController)
        {
            SystemManager = systemManager;
        }

        public ClassSystemManager SystemManager { get; private set; }

        /// <summary>
        /// 編集されたか
        /// </summary>
        public bool IsEdited { get; set; }

        /// <summary>
        /// 終了時の選択結果(Yes:保存して終了)
        /// </summary>
        public DialogResult DlgResult { get; set; } = DialogResult.None;

        /// <summary>
        /// チャンネル選択のリポジトリ
        /// </summary>
        public MonitoringChannelRepository ChannelRepository { get; private set; }

        /// <summary>
        /// チャンネル選択が用意できた時のイベント
        /// </summary>
        public event EventHandler ChannelSelectionReady;

        /// <summary>
        /// Both fields are set before the event fires, so handlers can read ChannelRepository right
        /// away.
        /// </summary>
        public void SetChannelSelection(List<Dictionary<string, object>> productInfo, MonitoringChannelRepository repository)
        {
            mProductInfo = productInfo;
            ChannelRepository = repository;
            ChannelSelectionReady?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>
        /// 選択した機器とチャンネルを保存し、本体にモジュールの作り直しを通知する
        /// </summary>
        public bool SaveMapEditorSetting()
        {
            RealTimeLoggingMainController rt = MainController.RTMainController;
            // Without a logging controller or a channel selection there is nothing to apply. The
            // method returns true here too, as it does on both of its paths.
            if (rt == null || ChannelRepository == null)
            {
                return true;
            }
            // These UUIDs decide, at the Instruments step below, which LAN repository entries
            // belong to the selected products.
            List<string> uuids = mProductInfo.Select(p => ((BRILAVEL.GENNECT.Communication.ConnectionLan)p["connection"]).Uuid).ToList();
            rt.UpdateProduct(mProductInfo);
            rt.UpdateSelectedChannels(ChannelRepository.GetAllChecked());
            rt.UpdateInstrumentsChannels();
            // 起動時は ComID 順の i 番目のモジュールに i 番目の機器を当てるので、作り直したモジュールの ComID 順に保存する
            rt.Instruments = RepositoryView.LanRepository.Where(l => !l.IsEmpty && uuids.Contains(l.Uuid)).OrderBy(l => rt.GENNECTXSSU_Combine.GetComIDfromModelSerial(l.Instrument, l.Serial)).ToList();
            // Persisting needs the system manager; without it the changes stay in the logging
            // controller's memory only.
            if (SystemManager != null)
            {
                rt.SaveInstrumentsChannels(SystemManager);
                // モジュールの作り直しの結果を保存する(閉じた後の Open で読み直される)
                SystemManager.GetModuleManager.SaveMapSetting();
                SystemManager.SaveSetting();
            }
            return true;
        }
    }
}

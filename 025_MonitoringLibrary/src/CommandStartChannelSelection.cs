/*
 * Starts a channel repository for the LAN product info and, once its startup finishes, passes that
 * info and the repository to the map editor controller. The repository is also handed to the
 * completion callback.
 */
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// 接続済みでチェックされたLAN機器のチャンネルを取得し、マップエディタのチャンネル選択に渡す
    /// </summary>
    class CommandStartChannelSelection : CommandCommon, ICommand
    {
        public CommandStartChannelSelection(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // A missing "mapEditorController" key throws. A value of the wrong type becomes null.
            MapEditorFunctionController mapEditorController = parameter["mapEditorController"] as MapEditorFunctionController;
            List<Dictionary<string, object>> productInfo = ViewController.Model.RepositoryInterface.GetLanProductInfo(true);
            // In either early-return case, completion is never called.
            if (mapEditorController == null || productInfo.Count == 0)
            {
                return;
            }
            MonitoringChannelRepository repository = new MonitoringChannelRepository();
            // The handler is attached before Startup, so a StartupCompleted raised during Startup
            // itself is not missed.
            repository.StartupCompleted += sender =>
            {
                mapEditorController.SetChannelSelection(productInfo, repository);
                // The completion receives the repository, not null.
                completion?.Invoke(repository);
            };
            repository.Startup(productInfo);
        }
    }
}

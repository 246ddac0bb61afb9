/*
 * Records the lan-scan operation and starts an ARP scan through the LAN updater, which receives
 * the completion.
 */
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// LAN機器の検索を開始する
    /// </summary>
    class CommandStartLanScan : CommandCommon, ICommand
    {
        public CommandStartLanScan(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // The flag is false when parameter is null or the key is absent. A value that is not a
            // bool makes the cast throw.
            bool isConsoleCall = parameter != null && parameter.ContainsKey("isConsoleCall") && (bool)parameter["isConsoleCall"];
            // The operation is recorded before the scan starts.
            AppGlobalVariable.UpdateOperation("function_lan_scan");
            ViewController.Model.RepositoryInterface.LanUpdator.ExecuteArpScan(isConsoleCall, completion);
        }
    }
}

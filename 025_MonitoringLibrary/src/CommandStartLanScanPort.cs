/*
 * Starts the ARP scan that also checks ports and passes completion to the LAN updater. Unlike the
 * plain scan, it records no operation.
 */
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// LAN機器のポートを含めた検索を開始する
    /// </summary>
    class CommandStartLanScanPort : CommandCommon, ICommand
    {
        public CommandStartLanScanPort(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // The flag is false when parameter is null or the key is absent. A value that is not a
            // bool makes the cast throw.
            bool isConsoleCall = parameter != null && parameter.ContainsKey("isConsoleCall") && (bool)parameter["isConsoleCall"];
            ViewController.Model.RepositoryInterface.LanUpdator.ExecuteArpPortSan(isConsoleCall, completion);
        }
    }
}

/*
 * Shows the connection-check animation for the given uuids, then asks the LAN updater to try a TCP
 * connection to each of them.
 */
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// 指定したLAN機器(uuids)へのTCP接続を確認する
    /// </summary>
    class CommandStartCheckLanConnection : CommandCommon, ICommand
    {
        public CommandStartCheckLanConnection(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // A missing "uuids" key throws. A value that is null or of the wrong type becomes an
            // empty list.
            List<string> uuids = parameter["uuids"] as List<string> ?? new List<string>();
            ViewController.Model.RepositoryInterface.LanUpdator.ExecuteStartCheckConnectionAnimation(uuids);
            // Completion goes to ExecuteTcpConnection, and this method never calls it itself.
            ViewController.Model.RepositoryInterface.LanUpdator.ExecuteTcpConnection(uuids, false, completion);
        }
    }
}

/*
 * Removes the given LAN instruments, listed by uuid, from the repository. It then reports
 * completion with a null result.
 */
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// 指定したLAN機器(uuids)をリポジトリから削除する
    /// </summary>
    class CommandDeleteManualLan : CommandCommon, ICommand
    {
        public CommandDeleteManualLan(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // A missing "uuids" key throws. A value that is null or not a List<string> becomes an
            // empty list.
            List<string> uuids = parameter["uuids"] as List<string> ?? new List<string>();
            ViewController.Model.RepositoryInterface.LanUpdator.ExecuteDeleteLan(uuids);
            // Completion runs as soon as ExecuteDeleteLan returns.
            completion?.Invoke(null);
        }
    }
}

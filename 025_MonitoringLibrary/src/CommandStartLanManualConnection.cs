/*
 * Builds a LAN entry from the "ip" and "port" values the user entered, puts it at the top of the
 * repository and starts a TCP connection to it alone.
 */
using BRILAVEL.GENNECT.One.Common.Model;
using MonitoringLibrary.XController;
using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// IPアドレス(ip)とポート(port)を手動で指定したLAN機器を登録し、TCP接続する
    /// </summary>
    class CommandStartLanManualConnection : CommandCommon, ICommand
    {
        public CommandStartLanManualConnection(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            LanInterface lan = new LanInterface();
            // A fresh GUID gives the entry a new uuid, so entering the same ip twice adds two
            // entries.
            lan.Uuid = Guid.NewGuid().ToString();
            // A missing "ip" key throws. A value that is not a string becomes a null Ip.
            lan.Ip = parameter["ip"] as string;
            // "port" is optional. Without it, the port is an empty string.
            lan.Port = parameter.ContainsKey("port") ? parameter["port"] as string : string.Empty;
            lan.IsManualTcp = true;
            lan.ReadyState = ELanReadyState.Unchecked;
            // The entry is added before connecting, so ExecuteTcpConnection can find it by its
            // uuid.
            ViewController.Model.RepositoryInterface.AddToTop(lan);
            ViewController.Model.RepositoryInterface.LanUpdator.ExecuteTcpConnection(new List<string> { lan.Uuid }, false, completion);
        }
    }
}

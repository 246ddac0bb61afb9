/*
 * Refreshes the real-time monitor through the controller. The parameter dictionary and the
 * completion callback are both ignored, so no caller input changes what happens.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// リアルタイム監視情報リフレッシュコマンド
    /// </summary>
    internal class CommandUpdateMonitor : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandUpdateMonitor(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController) 
        {
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            RTLoggingMainController.RealTimeMonitorRefresh();
        }
        #endregion
    }
}

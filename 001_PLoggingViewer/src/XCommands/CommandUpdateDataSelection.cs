/*
 * Stores the uuid from the parameter as the model's selected key. A missing, non-string or empty
 * "uuid" leaves the selection unchanged. Nothing else is refreshed by this command, and the
 * completion callback is not called.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Plogging選択変更コマンド
    /// </summary>
    internal class CommandUpdateDataSelection : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandUpdateDataSelection(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController) 
        {
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            if (!parameter.ContainsKey("uuid"))
            {
                return;
            }

            var uuid = parameter["uuid"] as string;
            if (uuid == null)
            {
                return;
            }
            // Null has already been excluded above, so this check rejects only the empty string.
            if (string.IsNullOrEmpty(uuid))
            {
                return;
            }
            
            this.RTLoggingMainController.Model.SelectedKey = uuid;
        }
        #endregion
    }
}

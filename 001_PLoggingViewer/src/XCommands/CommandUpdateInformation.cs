/*
 * Refreshes the information panel with the selected key's common header and the type name
 * dictionary, then updates the title information from the controller's current LoggingEx. When
 * there is no selected key, nothing is updated.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;
    using BRILAVEL.GENNECT.One.Common.Model;
    using PLoggingViewer.XHelper;

    /// <summary>
    /// インフォメーション更新コマンド
    /// </summary>
    internal class CommandUpdateInformation : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandUpdateInformation(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController) 
        {
            
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            string selectedKey = this.RTLoggingMainController.SelectedKey;
            if (string.IsNullOrEmpty(selectedKey))
            {
                return;
            }

            #region インフォメーション更新
            // A key missing from the model passes null to the information panel instead of
            // skipping the update, and the title is still refreshed.
            CommonHeader header = !this.RTLoggingMainController.Model.DicCommonHeader.ContainsKey(selectedKey) ? null : this.RTLoggingMainController.Model.DicCommonHeader[selectedKey];
            this.RTLoggingMainController.View.Information.Update(header, RTLoggingMainController.GetTypeStringDictionary());

            RTLoggingMainController.UpdateTitleInformation(RTLoggingMainController.GetLoggingEx());
            #endregion
        }
        #endregion
    }
}

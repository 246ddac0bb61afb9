/*
 * Rebinds the data manager grid to every common header in the model, then restores the current
 * selection in it. An empty model binds an empty list, and a missing selected key is passed on as
 * an empty string.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using BRILAVEL.GENNECT.One.Common.Model;

    /// <summary>
    /// ファイルマネージャー更新コマンド
    /// </summary>
    internal class CommandUpdateDataManager : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandUpdateDataManager(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController) 
        {
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            string selectedKey = this.RTLoggingMainController.SelectedKey;
            if (string.IsNullOrEmpty(selectedKey))
            {
                selectedKey = "";
            }

            #region ファイルマネージャー更新
            List<CommonHeader> listHeaders = this.RTLoggingMainController.Model.DicCommonHeader.Count > 0 ? this.RTLoggingMainController.Model.DicCommonHeader.Values.ToList() : new List<CommonHeader>();  

            // Selection events are switched off around BindData so that rebinding the grid does
            // not reach the selection handlers. They are switched back on before UpdateDgv applies
            // the selected key.
            this.RTLoggingMainController.View.DataMgr.SubscribeOrUnsubscribeSelectionEvent(false);
            RTLoggingMainController.View.DataMgr.DgvDataMgr.BindData(listHeaders, "");
            this.RTLoggingMainController.View.DataMgr.SubscribeOrUnsubscribeSelectionEvent(true);

            this.RTLoggingMainController.View.DataMgr.UpdateDgv(selectedKey);
            #endregion
        }
        #endregion
    }
}

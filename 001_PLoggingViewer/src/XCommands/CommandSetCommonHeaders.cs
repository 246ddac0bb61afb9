/*
 * Reads a common header file and registers the logging records it describes in the model's header
 * dictionary. Each header gets a uuid and is checked for an accepted format and readable data
 * files. It is added only when it belongs to the logging group and its uuid is new. Rejected
 * headers are collected as messages and shown together in one dialog at the end. The completion
 * callback is not called.
 */
namespace PLoggingViewer.XCommands
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows.Forms;
    using BRILAVEL.GENNECT.One.Common;
    using BRILAVEL.GENNECT.One.Common.Model;
    using BRILAVEL.GENNECT.One.Common.Utilities;
    using PluginContract;
    using PluginContract.Helper;
    using PLogging.Helper;

    /// <summary>
    /// Common Header集合を設定コマンド
    /// </summary>
    internal class CommandSetCommonHeaders : CommandRTLoggingCommon, ICommand
    {
        #region コンストラクタ
        public CommandSetCommonHeaders(PLoggingViewer.XController.RealTimeLoggingMainController realTimeLoggingMainController)
            : base(realTimeLoggingMainController) 
        {
        }
        #endregion

        #region パブリックメソッド
        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            if (!parameter.ContainsKey("commonHeaderPath"))
            {
                return;
            }

            PMessageCollection msgCollection = new PMessageCollection();

            // A missing or non-string path ends the command without a message, while an unreadable
            // header file shows an error box.
            var path = parameter["commonHeaderPath"] as string;
            if (path == null)
            {
                return;
            }
            List<CommonHeader> listHeaders;
            if (!CommonHeaderUtility.GetHeader(path, out listHeaders))
            {
                MessageHelper.ShowMsgErrorEx(PLoggingViewer.Properties.Resources.Msg_Error_InvalidDataFormat, this.RTLoggingMainController.View);
                return;
            }
             
            foreach (var header in listHeaders)
            {
                // The folder doubles as the uuid, so two headers sharing a folder map to the same
                // key and the second is skipped below. A header with no folder gets a new GUID.
                header.Uuid = (!string.IsNullOrEmpty(header.Folder) ? header.Folder : Guid.NewGuid().ToString());

                #region 関連ファイルの存在をチェック
                // IsAcceptableFormat overwrites this initial value through its out parameter.
                var eFileGroup = EFileGroup.Logging;
                string folder;
                List<string> listDataFiles;

                // 読込対象Formatかどうかチェック
                if (!PLoggingHelper.IsAcceptableFormat(header.Type, out eFileGroup))
                {
                    msgCollection.Add(new PMessagePlugin(EPMessageType.Error, header.Type, PLoggingViewer.Properties.Resources.Msg_Error_Unsupported_Data, new List<string>()));                        
                    continue;
                }

                // 親フォルダから子ファイルのパスを取得して,リスト化
                if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.ConvertFileGroup2DataGroup(eFileGroup), header.Folder, out folder, out listDataFiles))
                {
                    msgCollection.Add(new PMessagePlugin(EPMessageType.Warning, header.Type, PLoggingViewer.Properties.Resources.Msg_Error_InvalidDataFormat, new List<string>()));
                    continue;
                }
                #endregion                

                // Either the literal "logging" type or a format mapped to the logging group is
                // accepted; any other accepted format is reported as unsupported.
                if (header.Type == "logging" ||
                    eFileGroup == EFileGroup.Logging)
                {
                    if (this.RTLoggingMainController.Model.DicCommonHeader.ContainsKey(header.Uuid))
                    {
                        continue;
                    }

                    // データヘッター集合に追加する
                    this.RTLoggingMainController.Model.DicCommonHeader.Add(header.Uuid, header);

                    // 初期化処理
                    if (this.RTLoggingMainController.Model.DicCommonHeader.Count > 0)
                    {
                        // Right after an Add the count is at least one, so the selection is reset
                        // after each added header to whatever key the dictionary enumerates first.
                        this.RTLoggingMainController.SelectedKey = this.RTLoggingMainController.Model.DicCommonHeader.First().Key;
                    }
                }
                else
                {
                    msgCollection.Add(new PMessagePlugin(EPMessageType.Error, header.Type, PLoggingViewer.Properties.Resources.Msg_Error_Unsupported_Data, new List<string>()));
                }
            }

            // Errors and warnings for all headers are shown once the loop ends. Nothing is shown
            // when every header was added or skipped as a duplicate.
            if (msgCollection.Count > 0)
            {
                PluginMessageBox.Show(this.RTLoggingMainController.View, PLoggingViewer.Properties.Resources.Msg_Title_Not_Loaded, msgCollection);
            }
        }
        #endregion
    }
}

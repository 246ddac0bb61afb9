/*
 * Adds incoming common headers to the controller model's header dictionary and reports each header
 * it rejects. Execute reads a list from the "commonHeaders" entry of the parameter dictionary,
 * gives each item a Uuid, then checks three things in order: the type must be an accepted format,
 * a data file list must be found in the item's folder, and the item must be of type "logging" or
 * in the RtMonitor group. Items that pass are stored under their Uuid. Items that fail get a
 * message in a collection, and that collection is passed to completion.
 */
using PLoggingViewer.XController;
using PLoggingViewer.XCommands;
using BRILAVEL.GENNECT.One.Common;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using System;
using System.Collections.Generic;

namespace PLoggingViewer
{
    internal class CommandAddCommonHeaders : CommandRTLoggingCommon,ICommand
    {
        public CommandAddCommonHeaders(RealTimeLoggingMainController realTimeLoggingMainController) : base(realTimeLoggingMainController)
            {

            }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            // A missing key ends the command before completion is called, so the caller gets no
            // message collection.
            if (!parameter.ContainsKey("commonHeaders"))
            {
                return;
            }

            var col = new PMessageCollection();
            var commonheaders = parameter["commonHeaders"] as List<CommonHeader>;
            // A value of any other type than List<CommonHeader> also returns without calling
            // completion.
            if (commonheaders == null) return;

            foreach (var item in commonheaders)
            {
                // Headers with the same Folder get the same key. A header with an empty Folder
                // gets a new GUID, so it never matches an existing key.
                item.Uuid = !string.IsNullOrEmpty(item.Folder) ? item.Folder : System.Guid.NewGuid().ToString();                
                string existFilePath;
                List<string> listExistFile;
                if (!PLogging.Helper.PLoggingHelper.IsAcceptableFormat(item.Type, out EFileGroup group))
                {
                    col.Add(new PMessagePlugin(EPMessageType.Information, item.Type, Properties.Resources.Msg_Error_Unsupported_Data, new List<string>()));
                }
                else if (!CommonHeaderUtility.GetDataFileList(CommonHeaderUtility.ConvertFileGroup2DataGroup(group),item.Folder, out existFilePath, out listExistFile))
                {
                    col.Add(new PMessagePlugin(EPMessageType.WarningOverwrite, item.Type, Properties.Resources.Msg_Error_InvalidDataFormat, new List<string>()));
                }
                else if (item.Type == "logging" || group == EFileGroup.RtMonitor)
                {
                    // A header whose key is already stored is skipped and adds no message.
                    if (RTLoggingMainController.Model.DicCommonHeader.ContainsKey(item.Uuid)) continue;

                    RTLoggingMainController.Model.DicCommonHeader.Add(item.Uuid, item);
                }
                else
                {
                    col.Add(new PMessagePlugin(EPMessageType.Information, item.Type, Properties.Resources.Msg_Error_Unsupported_Data, new List<string>()));
                }
            }
            completion?.Invoke(col);
        }
    }
}

/*
 * Runs after a LAN connection check to decide whether channel selection may start. Each selected
 * LAN interface is sorted as ready or not ready. Unready ones are listed in a Yes/No warning, and
 * more than 15 ready ones trigger an OK/Cancel warning. If the user declines either warning, the
 * editor view's dialog result is reset to None and the method stops. Otherwise
 * CommandStartChannelSelection runs with the editor controller.
 */
using BRILAVEL.GENNECT.One.Common.Lan;
using BRILAVEL.GENNECT.One.Common.Model;
using MonitoringLibrary.Properties;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using MonitoringLibrary.XViews;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;

namespace MonitoringLibrary
{
    class CommandCheckLanConnectionFinalize : CommandCommon, ICommand
    {
        public CommandCheckLanConnectionFinalize(MainViewController viewController)
            :base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            MapEditorFunctionController parentController = parameter["parentController"] as MapEditorFunctionController;
            Dictionary<string, string> mapUuidInstrument = parameter["mapUuidInstrument"] as Dictionary<string, string>;
            FunctionalityType functionType = (FunctionalityType)parameter["functionType"];
            List<string> hasProgressStartAnimation = new List<string>();
            List<string> hasFailedAnimation = new List<string>();
            // Stops silently without touching the view. The functionType cast above still throws
            // if that key is missing.
            if (parentController == null || mapUuidInstrument == null)
            {
                return;
            }
            RepositoryInterface globalInterface = parentController.RepositoryView;
            RepositoryInterface mainInterface = ViewController.Model.RepositoryInterface;
            mainInterface.Synchronize(EInstInterface.eLan, globalInterface);
            // Only interfaces whose uuid is in the map are checked. Any state other than ready_ok
            // counts as failed. The lists collect the map's values, not the uuids.
            foreach (LanInterface interface2 in mainInterface.LanRepository)
            {
                if (mapUuidInstrument.ContainsKey(interface2.Uuid))
                {
                    if (interface2.ReadyState == ELanReadyState.ready_ok)
                    {
                        hasProgressStartAnimation.Add(mapUuidInstrument[interface2.Uuid]);
                    }
                    else
                    {
                        hasFailedAnimation.Add(mapUuidInstrument[interface2.Uuid]);
                    }
                }
            }
            
            // Each failed value goes on its own line of the detail text. Only a Yes answer
            // continues; No or closing the dialog stops here.
            if (hasFailedAnimation.Count > 0)
            {
                StringBuilder builder = new StringBuilder();
                foreach (string instrumentAndSerial in hasFailedAnimation)
                {
                    builder.AppendLine(instrumentAndSerial);
                }
                MessageDetailFrm frm = new MessageDetailFrm(Resources.Txt_Warn_Instruments_NotConnected, builder.ToString(), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation);
                DialogResult result = frm.ShowDialog(parentController.View as IWin32Window);
                if (result != DialogResult.Yes)
                {
                    if (parentController.IsViewExsist())
                    {
                        parentController.SetViewDialogResult(DialogResult.None);
                    }
                    return;
                }
            }
            // The limit is strict: 16 ready instruments show the warning, 15 do not. Only Cancel
            // stops; OK continues.
            if (hasProgressStartAnimation.Count > 15)
            {
                if (MessageHelper.ShowMsgWarningEx_OkCancel(Resources.Msg_Warn_DeviceSelection_TooManyInstruments, parentController.View as IWin32Window) == DialogResult.Cancel)
                {
                    if (parentController.IsViewExsist())
                    {
                        parentController.SetViewDialogResult(DialogResult.None);
                    }
                    return;
                } 
            }
            // Channel selection starts only while the editor view still exists. The controller is
            // passed under "mapEditorController", and this command never calls its own completion.
            if (parentController.IsViewExsist())
            {
                this.ViewController.Execute(this.ViewController.CommandStartChannelSelection, new Dictionary<string, object>
                {
                    { "mapEditorController", parentController }
                }, null);
            }
        }
    }
}

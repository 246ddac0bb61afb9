/*
 * Prepares and launches monitoring. It checks that product info and channels were passed and that
 * monitoring external communication is not already running, then registers the products for
 * external communication and shows StartMonitorFrm. On OK it builds the logging settings and a
 * ProductList from the form's choices and runs CommandRunMonitor. On any other result it stops the
 * external-communication feature. Failures report back by setting "result" to false in the
 * caller's parameter dictionary; the success path never sets it.
 */
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Utilities;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using MonitoringLibrary.XViews;
using System;
using System.Collections.Generic;
using System.Linq;

namespace MonitoringLibrary
{
    class CommandSettingMonitor : CommandCommon, ICommand
    {
        public CommandSettingMonitor(MainViewController viewController) : base(viewController)
        {
        }

        public void Execute(Dictionary<string, object> parameter, Action<object> completion)
        {
            List<Dictionary<string, object>> products = parameter["productInfo"] as List<Dictionary<string, object>>;
            Dictionary<string, List<ChannelInfo>> channels = parameter["channels"] as Dictionary<string, List<ChannelInfo>>;
            if (products == null)
            {
                parameter["result"] = false;
                return;
            }
            if (channels == null)
            {
                parameter["result"] = false;
                return;
            }

            // This check comes before registration, so a refused start registers nothing.
            if (ViewController.IsExternalCommunicationRunning(MainViewController.CommSubFeatureType.Monitor))
            {
                parameter["result"] = false;
                return;
            }

            // The total is the sum of all channel list sizes, and it is passed to the form.
            int channelCount = 0;
            foreach (KeyValuePair<string, List<ChannelInfo>> list in channels)
            {
                channelCount += list.Value.Count;
            }
            // Registration happens before the dialog opens; if the dialog is not confirmed, the
            // else branch stops the feature again.
            if (CommFeatureManager.Load() is CommFeatureManager result)
            {
                result.Update(CommFeatureType.ExternalCommunication, (from p in products
                                                                             select new ModelSerialInfo(p["model"] as string, p["serial"] as string)).ToList());
            }

            StartMonitorFrm selectionForm = new StartMonitorFrm(channelCount, channels, products);
            selectionForm.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            if (selectionForm.ShowDialog((System.Windows.Forms.IWin32Window)ViewController.View) == System.Windows.Forms.DialogResult.OK)
            {
                Dictionary<string, List<ChannelInfo>> selectionChannels = selectionForm.Channels;
                List<Dictionary<string, object>> selectionProducts = selectionForm.ProdcutInfo;
                int intervalMs = selectionForm.Interval;
                int intervalMonitorMs = selectionForm.IntervalMonitor;
                TimeSpan duration = selectionForm.Duration;
                long devideCount = selectionForm.DivisionCount;
                Dictionary<string, object> loggingSetting = new Dictionary<string, object>();
                // These keys and boxed types, int, TimeSpan and long, match what CommandRunMonitor
                // unboxes.
                loggingSetting["intervalMs"] = intervalMs;
                loggingSetting["intervalMonitorMs"] = intervalMonitorMs;
                loggingSetting["duration"] = duration;
                loggingSetting["devideCount"] = devideCount;
                loggingSetting["dataDir"] = GetDataDir();
                // Both timeouts come from the monitor interval (see GetTimeout).
                loggingSetting["timeoutConnect"] = GetTimeout(intervalMonitorMs);
                loggingSetting["timeoutReceive"] = GetTimeout(intervalMonitorMs);
                ProductList productList = new ProductList();
                foreach (Dictionary<string, object> productInfo in selectionProducts)
                {
                    string company = productInfo["company"] as string;
                    string model = productInfo["model"] as string;
                    string serial = productInfo["serial"] as string;
                    string version = productInfo["version"] as string;
                    ConnectionLan connectionInfo = productInfo["connection"] as ConnectionLan;
                    // This dictionary is the product's own object and is filled in place.
                    Dictionary<string, object> commonConfiguration = productInfo["commonConfiguration"] as Dictionary<string, object>;
                    // Products are keyed "model#serial", the same format CommandSaveLog uses. A
                    // product is added only when its key is among the channels originally passed
                    // in.
                    if (channels.ContainsKey($"{model}#{serial}"))
                    {
                        // Channels become an Id-to-Name dictionary; ToDictionary throws if two
                        // channels share an Id.
                        commonConfiguration["channels"] = selectionChannels[$"{model}#{serial}"].ToDictionary(channelInfo => channelInfo.Id, channelInfo => channelInfo.Name);
                        commonConfiguration["intervalMs"] = intervalMs;
                        commonConfiguration["intervalMonitorMs"] = intervalMonitorMs;
                        commonConfiguration["duration"] = duration;
                        commonConfiguration["dataDir"] = GetDataDir();
                        commonConfiguration["devideCount"] = devideCount;

                        productList.AddProduct(company, model, serial, version, connectionInfo, commonConfiguration);
                    }
                }
                // Runs with a null completion.
                ViewController.Execute(ViewController.CommandRunMonitor, new Dictionary<string, object> {
                    { "productList", productList },
                    { "loggingConfiguration", loggingSetting } }, null);
            }
            else
            {
                if (CommFeatureManager.Load() is CommFeatureManager stopResult)
                {
                    stopResult.Stop(CommFeatureType.ExternalCommunication);
                }
                parameter["result"] = false;
            }
        }

        /// <summary>
        /// Monitoring data is stored in the SmartDevice common program-files directory, the same
        /// base that CommandCommon.DeleteFiles uses.
        /// </summary>
        private string GetDataDir()
        {
            string baseDir = CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.SmartDevice, false);

            return baseDir;
        }

        /// <summary>
        /// Integer division below 60,000 ms: 1,000 gives 333 and 59,999 gives 19,999. From 60,000
        /// up, the result is fixed at 15,000.
        /// </summary>
        private int GetTimeout(int intervalMin)
        {
            if (intervalMin < 60000)
            {
                return (intervalMin / 3);
            }
            else
            {
                return 15000;
            }
        }
    }

    
}

/*
 * Entry point that runs DetailSettingFrm as the application's main window.
 */
using System;
using System.Windows.Forms;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Utilities;
using MonitoringLibrary.Properties;
using System.Timers;
using MonitoringLibrary.XViews;

namespace MonitoringLibrary
{
    static class Program
    {
        /// <summary>
        /// Windows Forms needs a single-threaded apartment for COM-based features such as common
        /// dialogs and the clipboard.
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new DetailSettingFrm());
        }
    }

}

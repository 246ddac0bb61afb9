/*
 * Entry point: reads up to three optional arguments, sets the UI language and runs the main
 * window.
 */
using System;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;

namespace PBatteryViewer
{
    internal static class Program
    {
        /// <summary>
        /// 引数: "ipcsrv_dataviewer" "&lt;共通ヘッダファイル&gt;" "&lt;言語&gt;"
        /// </summary>
        [STAThread]
        private static void Main(string[] arg)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // Missing arguments become empty strings.
            string ipc = arg.Length > 0 ? arg[0] : "";
            string header_file = arg.Length > 1 ? arg[1] : "";
            string lang = arg.Length > 2 ? arg[2] : "";

            CultureInfo culture;
            // The UI culture follows the third argument, falling back to en-US when it is empty or
            // unknown. Number and date formatting always use en-US.
            try { culture = string.IsNullOrEmpty(lang) ? new CultureInfo("en-US") : new CultureInfo(lang); }
            catch (CultureNotFoundException) { culture = new CultureInfo("en-US"); }
            Thread.CurrentThread.CurrentUICulture = culture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");

            Application.Run(new FrmBatteryViewer(ipc, header_file));
        }
    }
}

/*
 * Starts the viewer process. It pads the command line to three values (thread ID, pipe ID,
 * culture), upgrades user settings once, and picks the UI culture from the third value. It then
 * runs FrmViewer with the first two values. A configuration error shows its message, deletes the
 * offending config file and exits.
 */
namespace PGeneralViewer
{
    using System;
    using System.Collections.Generic;
    using System.Configuration;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Threading;
    using System.Windows.Forms;
    using BRILAVEL.GENNECT.One.Common.Utilities;

    /// <summary>
    /// メインのエントリポイントクラス
    /// </summary>
    internal static class Program
    {
        /// <summary>
        /// アプリケーションのメインエントリポイントです。
        /// </summary>
        [STAThread]
        private static void Main(string[] arg)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            

            try
            {
                // Missing arguments become "" so that indexes 0 to 2 are always valid; any
                // arguments past the third are ignored.
                List<string> cmd_line = new List<string>();

                if (arg == null)
                {
                    cmd_line.Add("");//ThreadID
                    cmd_line.Add("");//PipeID
                    cmd_line.Add("");//Culture
                }
                else if (arg.Count() == 0)
                {
                    cmd_line.Add("");
                    cmd_line.Add("");
                    cmd_line.Add("");
                }
                else if (arg.Count() == 1)
                {
                    cmd_line.Add(arg[0]);
                    cmd_line.Add("");
                    cmd_line.Add("");
                }
                else if (arg.Count() == 2)
                {
                    cmd_line.Add(arg[0]);
                    cmd_line.Add(arg[1]);
                    cmd_line.Add("");
                }
                else
                {
                    cmd_line.Add(arg[0]);
                    cmd_line.Add(arg[1]);
                    cmd_line.Add(arg[2]);
                }

                // Runs before any form is created, so the forms read settings that have already
                // been upgraded.
                InitializeSettings();

                CultureInfo cu_info_ja = new CultureInfo("ja-JP");
                CultureInfo cu_info_us = new CultureInfo("en-US");
                CultureInfo cu_info_zh = new CultureInfo("zh-CN");
                CultureInfo cu_info_it = new CultureInfo("it-IT");

                // The third argument is compared with the ISO language name of each of the four
                // cultures; no match, including "", falls back to en-US.
                if (CommonUtility.GetIsoLanguageName(cu_info_ja) == cmd_line[2])
                {
                    Thread.CurrentThread.CurrentUICulture = cu_info_ja;
                }
                else if (CommonUtility.GetIsoLanguageName(cu_info_us) == cmd_line[2])
                {
                    Thread.CurrentThread.CurrentUICulture = cu_info_us;
                }
                else if (CommonUtility.GetIsoLanguageName(cu_info_zh) == cmd_line[2])
                {
                    Thread.CurrentThread.CurrentUICulture = cu_info_zh;
                }
                else if (CommonUtility.GetIsoLanguageName(cu_info_it) == cmd_line[2])
                {
                    Thread.CurrentThread.CurrentUICulture = cu_info_it;
                }
                else
                {
                    Thread.CurrentThread.CurrentUICulture = cu_info_us;
                }

                // Formatting and parsing always use en-US whatever the UI language, which affects
                // DateTime.TryParse in the controller.
                Thread.CurrentThread.CurrentCulture = cu_info_us;

                Application.Run(new FrmViewer(cmd_line[0], cmd_line[1]));
            }
            catch (ConfigurationException ex)
            {
                MessageBox.Show(ex.Message);

                // ConfigurationException.Filename names the config file that failed; it is deleted
                // only if it exists, so the next start does not read the same file.
                string configpath = ex.Filename;

                if (File.Exists(configpath))
                {
                    File.Delete(configpath);
                }

                Application.Exit();
            }
        }

        /// <summary>
        /// 設定情報の初期化
        /// </summary>
        private static void InitializeSettings()
        {
            // Upgrade copies user settings from an earlier application version's store. The flag
            // is then set and saved, so later starts skip this step.
            if (!Properties.Settings.Default.IsUpgrade)
            {
                Properties.Settings.Default.Upgrade();
                Properties.Settings.Default.IsUpgrade = true;
                Properties.Settings.Default.Save();
            }
        }
    }
}

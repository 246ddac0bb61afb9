/*
 * Entry point of the viewer. It pads the command line to exactly three arguments, upgrades saved
 * user settings once, picks the UI culture from the third argument, and opens FrmViewerEx with the
 * first two arguments. Number and date conversion stays en-US whatever UI language is chosen. If
 * loading the configuration throws, the program shows the message, deletes the file named in the
 * exception and exits.
 */
using PLoggingViewer.XViews;
using BRILAVEL.GENNECT.One.Common.Utilities;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;

namespace PLoggingViewer
{
    static class Program
    {
        /// <summary>
        /// アプリケーションのメイン エントリ ポイントです。
        /// </summary> 
        [STAThread]
        static void Main(string[] arg)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            try
            {
                // Missing arguments are filled with empty strings, so indexes 0 to 2 are always
                // valid. For example, the single argument "a" becomes "a", "", "". Arguments after
                // the third are ignored.
                List<string> lst_arg = new List<string>();
                if(arg == null)
                {
                    lst_arg.Add("");
                    lst_arg.Add("");
                    lst_arg.Add("");
                }
                else
                {
                    if (arg.Count()==0)
                    {
                        lst_arg.Add("");
                        lst_arg.Add("");
                        lst_arg.Add("");
                    }
                    else if (arg.Count() == 1)
                    {
                        lst_arg.Add(arg[0]);
                        lst_arg.Add("");
                        lst_arg.Add("");
                    }
                    else if (arg.Count() == 2)
                    {
                        lst_arg.Add(arg[0]);
                        lst_arg.Add(arg[1]);
                        lst_arg.Add("");
                    }
                    else
                    {
                        lst_arg.Add(arg[0]);
                        lst_arg.Add(arg[1]);
                        lst_arg.Add(arg[2]);
                    }
                }
                InitializeSettings();

                var ja_JP = new CultureInfo("ja-JP");
                var en_US = new CultureInfo("en-US");
                var zh_CN = new CultureInfo("zh-CN");
                var it_IT = new CultureInfo("it-IT");
                // The third argument is compared with each culture's ISO language name. An empty
                // or unmatched value falls through to en-US.
                if (CommonUtility.GetIsoLanguageName(ja_JP) == lst_arg[2])
                {
                    Thread.CurrentThread.CurrentUICulture = ja_JP;
                }
                else if (CommonUtility.GetIsoLanguageName(en_US) == lst_arg[2])
                {
                    Thread.CurrentThread.CurrentUICulture = en_US;
                }
                else if (CommonUtility.GetIsoLanguageName(zh_CN) == lst_arg[2])
                {
                    Thread.CurrentThread.CurrentUICulture = zh_CN;
                }
                else if (CommonUtility.GetIsoLanguageName(it_IT) == lst_arg[2])
                {
                    Thread.CurrentThread.CurrentUICulture = it_IT;
                }
                else
                {
                    Thread.CurrentThread.CurrentUICulture = en_US; // default;
                }

                Thread.CurrentThread.CurrentCulture = en_US; //変換は英語

                Application.Run(new FrmViewerEx(lst_arg[0], lst_arg[1]));
            }
            catch (ConfigurationException ex)
            {
                MessageBox.Show(ex.Message);
                // Filename can be null. File.Exists returns false for null, so nothing is deleted
                // in that case.
                var file = ex.Filename;
                if (File.Exists(file)) File.Delete(file);

                Application.Exit();
            }
        }
        private static void InitializeSettings()
        {
            // Upgrade copies user settings from an earlier application version. Saving IsUpgrade
            // as true stops the upgrade from running again on later starts.
            if (!Properties.Settings.Default.IsUpgrade)
            {
                Properties.Settings.Default.Upgrade();
                Properties.Settings.Default.IsUpgrade = true;
                Properties.Settings.Default.Save();
            }
        }
    }
}

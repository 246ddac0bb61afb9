/*
 * Supplies shared constants for the SmartSite configuration, help and application file names, and
 * a launcher that starts the viewer executable from the application's startup directory.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace Brilavel.SmartSite.LibBridge
{

    /// <summary>
    /// SmartSiteシリーズ専用のエラー・警告表示処理やファイル処理などを提供します。
    /// </summary>
    public static class ModuleApp
    {
        /// <summary>
        /// 設定ファイル名
        /// </summary>
        public const string SSU_INI_FILE = "SSUtil.ini";
        /// <summary>
        /// .SSWv形式ファイル表示アプリケーション名
        /// </summary>
        public const string FILE_SSWV = "SSWv.exe";
        /// <summary>
        /// .SSGraph形式ファイル表示アプリケーション名
        /// </summary>
        public const string FILE_SSGRAPH = "SSGraph.exe";
        /// <summary>
        /// HELPファイルのファイル名（アプリケーションディレクトリから）
        /// </summary>
        public const string FILE_HELP = @"help\SSUtil.pdf";
        /// <summary>
        /// Viewer
        /// </summary>
        public const string FILE_VIEWER = "SmartSiteViewer.exe";

        /// <summary>
        /// SmartSiteViewerを開く
        /// </summary>
        public static void OpenSmartSiteViewer(string FileName, List<string> Opt = null)
        {
            // Builds the Shell command line, for example FileName a.ssw with Opt {"/r"} gives the
            // quoted startup-path viewer, then "a.ssw", then /r.
            var buf = new StringBuilder();
            buf.Append('"');
            buf.Append(Path.Combine(Application.StartupPath, FILE_VIEWER));
            buf.Append('"');
            // Strings.Len returns 0 for both null and empty strings, so either case starts the
            // viewer with no arguments and any Opt entries are dropped.
            if (Strings.Len(FileName) > 0)
            {
                buf.Append(" \"");
                buf.Append(FileName);
                buf.Append('"');
                if (!(Opt is null))
                {
                    // Options are appended unquoted, so an entry containing spaces becomes several
                    // arguments unless the caller quotes it.
                    for (int i = 0; i < Opt.Count; i++)
                    {
                        buf.Append(' ');
                        buf.Append(Opt[i]);
                    }
                }
            }

            // A failure to start the process is shown as an exclamation message box instead of
            // propagating to the caller.
            try
            {
                Interaction.Shell(buf.ToString(), AppWinStyle.NormalFocus);
            }
            catch (Exception ex)
            {
                Interaction.MsgBox(ex.Message, MsgBoxStyle.Exclamation);
            }
        }

        public static void SystemError(Exception ex)
        {
        }

        public static void WarningMessage(string Msg)
        {
        }

        public static void BugMsgBox(string s)
        {
        }
    }
}

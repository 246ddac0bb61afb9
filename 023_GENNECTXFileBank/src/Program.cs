/*
 * Entry point: reads the IPC receiver id and the UI language from the command line, then builds
 * Main and runs its endless checkFile loop, so Main never returns normally.
 */
using System;
using System.Globalization;
using System.Linq;

using GENNECTXFileBank.Properties;

using BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids;

namespace GENNECTXFileBank
{
    public class Program
    {
        static void Main(string[] args)
        {
            System.Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory; // relative paths of app.config lie beside the exe

            //--------------------------------------------
            #region IpcReceiverGuid,CultureInfo
                //コマンドラインから 受信側の GUIDのパラメータを抽出する
                string culture = CultureInfo.CurrentUICulture.ToString();
                // The receiver id defaults to 0 unless an argument GennectGuid::n supplies an
                // integer. For example, GennectGuid::3 splits into GennectGuid and 3 and gives id
                // 3, while a non-integer keeps the default.
                AppGlobalVariable.IpcReceiverGuid = new IpcGuidReceiver(0, "GennectOne");
                foreach(var param in System.Environment.GetCommandLineArgs())
                {
                    if (param.StartsWith("GennectGuid::"))
                    {
                        var splitted = param.Split(new string[] { "::" }, StringSplitOptions.RemoveEmptyEntries);
                        int id;
                        if (splitted != null && splitted.Count() == 2 && int.TryParse(splitted[1], out id))
                        {
                            AppGlobalVariable.IpcReceiverGuid = new IpcGuidReceiver(id, "GennectOne");
                        }
                    }
                    // UiLanguage::it-IT sets culture to it-IT, which Main reduces to a prefix
                    // check; without this argument the current UI culture is used.
                    if(param.StartsWith("UiLanguage::"))
                    {
                        var splitted = param.Split(new string[] { "::" }, StringSplitOptions.RemoveEmptyEntries);
                        if(splitted != null && splitted.Count() == 2)
                        {
                            culture = splitted[1];
                        }
                    }
                }

            #endregion
            //--------------------------------------------

            Main main = new Main(culture);
            main.checkFile();
        }
    }
}

namespace MonitoringLibrary.Properties
{
    using System;

    /// <summary>
    /// ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("MonitoringLibrary.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static string Msg_Info_Cant_Start
        {
            get { return ResourceManager.GetString("Msg_Info_Cant_Start", resourceCulture); }
        }

        internal static string Msg_Info_Gennect_Communicating
        {
            get { return ResourceManager.GetString("Msg_Info_Gennect_Communicating", resourceCulture); }
        }

        internal static string Msg_Info_InstrumentsNotSelected
        {
            get { return ResourceManager.GetString("Msg_Info_InstrumentsNotSelected", resourceCulture); }
        }

        internal static string Msg_Info_StopMonitorOnProcess
        {
            get { return ResourceManager.GetString("Msg_Info_StopMonitorOnProcess", resourceCulture); }
        }

        internal static string Msg_Info_Stop_Function
        {
            get { return ResourceManager.GetString("Msg_Info_Stop_Function", resourceCulture); }
        }

        internal static string Msg_Info_Stop_Gennect_Communicating
        {
            get { return ResourceManager.GetString("Msg_Info_Stop_Gennect_Communicating", resourceCulture); }
        }

        internal static string Msg_Warn_DeviceSelection_TooManyInstruments
        {
            get { return ResourceManager.GetString("Msg_Warn_DeviceSelection_TooManyInstruments", resourceCulture); }
        }

        internal static string Txt_Auto
        {
            get { return ResourceManager.GetString("Txt_Auto", resourceCulture); }
        }

        internal static string Txt_Channel_NormalItem
        {
            get { return ResourceManager.GetString("Txt_Channel_NormalItem", resourceCulture); }
        }

        internal static string Txt_FormClosing
        {
            get { return ResourceManager.GetString("Txt_FormClosing", resourceCulture); }
        }

        internal static string Txt_Function_Logging
        {
            get { return ResourceManager.GetString("Txt_Function_Logging", resourceCulture); }
        }

        internal static string Txt_Function_Map
        {
            get { return ResourceManager.GetString("Txt_Function_Map", resourceCulture); }
        }

        internal static string Txt_Function_Monitor
        {
            get { return ResourceManager.GetString("Txt_Function_Monitor", resourceCulture); }
        }

        internal static string Txt_Information
        {
            get { return ResourceManager.GetString("Txt_Information", resourceCulture); }
        }

        internal static string Txt_Lan_ManualPort
        {
            get { return ResourceManager.GetString("Txt_Lan_ManualPort", resourceCulture); }
        }

        internal static string Txt_Logging_StopInstruments
        {
            get { return ResourceManager.GetString("Txt_Logging_StopInstruments", resourceCulture); }
        }

        internal static string Txt_MonitorStoppedOKCANCEL
        {
            get { return ResourceManager.GetString("Txt_MonitorStoppedOKCANCEL", resourceCulture); }
        }

        internal static string Txt_Th_HarmonicComponents
        {
            get { return ResourceManager.GetString("Txt_Th_HarmonicComponents", resourceCulture); }
        }

        internal static string Txt_Warn_Instruments_NotConnected
        {
            get { return ResourceManager.GetString("Txt_Warn_Instruments_NotConnected", resourceCulture); }
        }

        internal static string Txt_Warn_Instruments_NotReached
        {
            get { return ResourceManager.GetString("Txt_Warn_Instruments_NotReached", resourceCulture); }
        }

        internal static System.Drawing.Icon blank_white
        {
            get { return ((System.Drawing.Icon)(ResourceManager.GetObject("blank_white", resourceCulture))); }
        }

        internal static System.Drawing.Icon Unknown
        {
            get { return ((System.Drawing.Icon)(ResourceManager.GetObject("Unknown", resourceCulture))); }
        }

        internal static System.Drawing.Bitmap connected
        {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("connected", resourceCulture))); }
        }

        internal static System.Drawing.Bitmap disconnected
        {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("disconnected", resourceCulture))); }
        }

        internal static System.Drawing.Bitmap discovered
        {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("discovered", resourceCulture))); }
        }

        internal static System.Drawing.Bitmap gif_load
        {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("gif_load", resourceCulture))); }
        }
    }
}

namespace PLoggingViewer.Properties
{
    /// <summary>Strongly typed access to Properties/Resources.resx.</summary>
    internal static class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new System.Resources.ResourceManager("PLoggingViewer.Properties.Resources", typeof(Resources).Assembly));

        internal static System.Globalization.CultureInfo Culture { get; set; }

        internal static string Msg_Error_InvalidDataFormat => ResourceManager.GetString("Msg_Error_InvalidDataFormat", Culture);
        internal static string Msg_Error_Unsupported_Data => ResourceManager.GetString("Msg_Error_Unsupported_Data", Culture);
        internal static string Msg_Info_ReportSource_Not_Selected => ResourceManager.GetString("Msg_Info_ReportSource_Not_Selected", Culture);
        internal static string Msg_Info_Report_ChannelOver => ResourceManager.GetString("Msg_Info_Report_ChannelOver", Culture);
        internal static string Msg_Report_OutOfMemory => ResourceManager.GetString("Msg_Report_OutOfMemory", Culture);
        internal static string Msg_Title_Not_Loaded => ResourceManager.GetString("Msg_Title_Not_Loaded", Culture);
        internal static string Msg_Title_LogoSelect => ResourceManager.GetString("Msg_Title_LogoSelect", Culture);
        internal static string Txt_CursorValue => ResourceManager.GetString("Txt_CursorValue", Culture);
        internal static string Txt_DateTime => ResourceManager.GetString("Txt_DateTime", Culture);
        internal static string Txt_Hour_Short => ResourceManager.GetString("Txt_Hour_Short", Culture);
        internal static string Txt_Minute_Short => ResourceManager.GetString("Txt_Minute_Short", Culture);
        internal static string Txt_Second_Short => ResourceManager.GetString("Txt_Second_Short", Culture);
        internal static string Txt_Limit_SelectedChannels => ResourceManager.GetString("Txt_Limit_SelectedChannels", Culture);
        internal static string Txt_LoggingEndTime_Continuous => ResourceManager.GetString("Txt_LoggingEndTime_Continuous", Culture);
        internal static string Txt_LoggingEndTime_Specified => ResourceManager.GetString("Txt_LoggingEndTime_Specified", Culture);
        internal static string Txt_LoggingInterval => ResourceManager.GetString("Txt_LoggingInterval", Culture);
        internal static string Txt_LoggingRemainTime_Continuous => ResourceManager.GetString("Txt_LoggingRemainTime_Continuous", Culture);
        internal static string Txt_LoggingRemainTime_Specified => ResourceManager.GetString("Txt_LoggingRemainTime_Specified", Culture);
        internal static string Txt_LoggingStartTime => ResourceManager.GetString("Txt_LoggingStartTime", Culture);
        internal static string Txt_Logging_Interval => ResourceManager.GetString("Txt_Logging_Interval", Culture);
        internal static string Txt_SelectionCount => ResourceManager.GetString("Txt_SelectionCount", Culture);
        internal static string Txt_ToolTipGraph => ResourceManager.GetString("Txt_ToolTipGraph", Culture);
        internal static string Txt_Type_Image_Battery => ResourceManager.GetString("Txt_Type_Image_Battery", Culture);
        internal static string Txt_Type_Image_General => ResourceManager.GetString("Txt_Type_Image_General", Culture);
        internal static string Txt_Type_Image_Logging => ResourceManager.GetString("Txt_Type_Image_Logging", Culture);
        internal static string Txt_Type_Image_Memo => ResourceManager.GetString("Txt_Type_Image_Memo", Culture);
        internal static string Txt_Type_Image_Picture => ResourceManager.GetString("Txt_Type_Image_Picture", Culture);
        internal static string Txt_Type_Image_Waveform => ResourceManager.GetString("Txt_Type_Image_Waveform", Culture);
        internal static string Txt_Type_Logging => ResourceManager.GetString("Txt_Type_Logging", Culture);
        internal static System.Drawing.Bitmap logo_640_120 => (System.Drawing.Bitmap)ResourceManager.GetObject("logo_640_120", Culture);
    }
}

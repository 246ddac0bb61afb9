namespace PGeneralViewer.Properties
{
    /// <summary>Strongly typed access to Properties/Resources.resx.</summary>
    internal static class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new System.Resources.ResourceManager("PGeneralViewer.Properties.Resources", typeof(Resources).Assembly));

        internal static System.Globalization.CultureInfo Culture { get; set; }

        internal static string Msg_Error_InvalidDataFormat => ResourceManager.GetString("Msg_Error_InvalidDataFormat", Culture);
        internal static string Msg_Error_Unsupported_Data => ResourceManager.GetString("Msg_Error_Unsupported_Data", Culture);
        internal static string Msg_Info_ReportSource_Not_Selected => ResourceManager.GetString("Msg_Info_ReportSource_Not_Selected", Culture);
        internal static string Msg_Title_All_Not_Loaded => ResourceManager.GetString("Msg_Title_All_Not_Loaded", Culture);
        internal static string Msg_Title_Not_Loaded => ResourceManager.GetString("Msg_Title_Not_Loaded", Culture);
        internal static string Msg_Title_LogoSelect => ResourceManager.GetString("Msg_Title_LogoSelect", Culture);
        internal static string Txt_NoTitle => ResourceManager.GetString("Txt_NoTitle", Culture);
        internal static string Txt_Type_Battery => ResourceManager.GetString("Txt_Type_Battery", Culture);
        internal static string Txt_Type_General => ResourceManager.GetString("Txt_Type_General", Culture);
        internal static string Txt_Type_Logging => ResourceManager.GetString("Txt_Type_Logging", Culture);
        internal static string Txt_Type_Image_Battery => ResourceManager.GetString("Txt_Type_Image_Battery", Culture);
        internal static string Txt_Type_Image_General => ResourceManager.GetString("Txt_Type_Image_General", Culture);
        internal static string Txt_Type_Image_Logging => ResourceManager.GetString("Txt_Type_Image_Logging", Culture);
        internal static string Txt_Type_Image_Memo => ResourceManager.GetString("Txt_Type_Image_Memo", Culture);
        internal static string Txt_Type_Image_Picture => ResourceManager.GetString("Txt_Type_Image_Picture", Culture);
        internal static string Txt_Type_Image_Waveform => ResourceManager.GetString("Txt_Type_Image_Waveform", Culture);
        internal static System.Drawing.Bitmap logo_640_120 => (System.Drawing.Bitmap)ResourceManager.GetObject("logo_640_120", Culture);
        internal static System.Drawing.Bitmap arrow_down => (System.Drawing.Bitmap)ResourceManager.GetObject("arrow_down", Culture);
        internal static System.Drawing.Bitmap arrow_right => (System.Drawing.Bitmap)ResourceManager.GetObject("arrow_right", Culture);
    }
}

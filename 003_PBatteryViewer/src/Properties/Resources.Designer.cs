namespace PBatteryViewer.Properties
{
    /// <summary>Strongly typed access to Properties/Resources.resx.</summary>
    internal static class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new System.Resources.ResourceManager("PBatteryViewer.Properties.Resources", typeof(Resources).Assembly));

        internal static System.Globalization.CultureInfo Culture { get; set; }

        internal static string Txt_DataNumber => ResourceManager.GetString("Txt_DataNumber", Culture);
        internal static string Txt_Graph_AxisX => ResourceManager.GetString("Txt_Graph_AxisX", Culture);
        internal static string Txt_NoSensor => ResourceManager.GetString("Txt_NoSensor", Culture);
        internal static string Txt_NoThresh => ResourceManager.GetString("Txt_NoThresh", Culture);
        internal static string Txt_NoTitle => ResourceManager.GetString("Txt_NoTitle", Culture);
        internal static string Txt_NotTested => ResourceManager.GetString("Txt_NotTested", Culture);
        internal static string Txt_R => ResourceManager.GetString("Txt_R", Culture);
        internal static string Txt_T => ResourceManager.GetString("Txt_T", Culture);
        internal static string Txt_V => ResourceManager.GetString("Txt_V", Culture);
        internal static string Txt_ToolTipGraph => ResourceManager.GetString("Txt_ToolTipGraph", Culture);
        internal static string Txt_Trend_AxisX => ResourceManager.GetString("Txt_Trend_AxisX", Culture);
        internal static string Txt_Type_Battery => ResourceManager.GetString("Txt_Type_Battery", Culture);
        internal static string Txt_Type_General => ResourceManager.GetString("Txt_Type_General", Culture);
        internal static string Txt_Type_Logging => ResourceManager.GetString("Txt_Type_Logging", Culture);
        internal static string Txt_Type_Image_Battery => ResourceManager.GetString("Txt_Type_Image_Battery", Culture);
        internal static string Txt_Type_Image_General => ResourceManager.GetString("Txt_Type_Image_General", Culture);
        internal static string Txt_Type_Image_Logging => ResourceManager.GetString("Txt_Type_Image_Logging", Culture);
        internal static string Txt_Type_Image_Memo => ResourceManager.GetString("Txt_Type_Image_Memo", Culture);
        internal static string Txt_Type_Image_Picture => ResourceManager.GetString("Txt_Type_Image_Picture", Culture);
        internal static string Txt_Type_Image_Waveform => ResourceManager.GetString("Txt_Type_Image_Waveform", Culture);
        internal static System.Drawing.Bitmap arrow_down => (System.Drawing.Bitmap)ResourceManager.GetObject("arrow_down", Culture);
        internal static System.Drawing.Bitmap arrow_right => (System.Drawing.Bitmap)ResourceManager.GetObject("arrow_right", Culture);
    }
}

namespace PBattery.Properties
{
    /// <summary>Strongly typed access to Properties/Resources.resx.</summary>
    internal static class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new System.Resources.ResourceManager("PBattery.Properties.Resources", typeof(Resources).Assembly));

        internal static System.Globalization.CultureInfo Culture { get; set; }

        internal static string Msg_Error_DataFileNotCreated => ResourceManager.GetString("Msg_Error_DataFileNotCreated", Culture);
        internal static string Msg_Error_FileNotFound => ResourceManager.GetString("Msg_Error_FileNotFound", Culture);
        internal static string Msg_Error_General => ResourceManager.GetString("Msg_Error_General", Culture);
        internal static string Msg_Error_ImportFailed => ResourceManager.GetString("Msg_Error_ImportFailed", Culture);
        internal static string Msg_Error_Import_InvalidHeaderFormat => ResourceManager.GetString("Msg_Error_Import_InvalidHeaderFormat", Culture);
        internal static string Msg_Error_InvalidDataFormat => ResourceManager.GetString("Msg_Error_InvalidDataFormat", Culture);
        internal static string Msg_Info_ClockSetComplete => ResourceManager.GetString("Msg_Info_ClockSetComplete", Culture);
        internal static string Msg_Info_DeleteUnitCompleted => ResourceManager.GetString("Msg_Info_DeleteUnitCompleted", Culture);
        internal static string Msg_Info_Empty_Filename => ResourceManager.GetString("Msg_Info_Empty_Filename", Culture);
        internal static string Msg_Info_ImportCompleted => ResourceManager.GetString("Msg_Info_ImportCompleted", Culture);
        internal static string Msg_Info_Not_Allowed_Filename => ResourceManager.GetString("Msg_Info_Not_Allowed_Filename", Culture);
        internal static string Msg_Info_OperationCancelled => ResourceManager.GetString("Msg_Info_OperationCancelled", Culture);
        internal static string Msg_Info_Same_File_Exist => ResourceManager.GetString("Msg_Info_Same_File_Exist", Culture);
        internal static string Msg_Info_SelectUnit => ResourceManager.GetString("Msg_Info_SelectUnit", Culture);
        internal static string Msg_Info_ThreshTable_NotSelected => ResourceManager.GetString("Msg_Info_ThreshTable_NotSelected", Culture);
        internal static string Msg_Progress_CreatingFile => ResourceManager.GetString("Msg_Progress_CreatingFile", Culture);
        internal static string Msg_Title_Import_Select => ResourceManager.GetString("Msg_Title_Import_Select", Culture);
        internal static string Msg_Title_Select_ExportDir => ResourceManager.GetString("Msg_Title_Select_ExportDir", Culture);
        internal static string Msg_Warning_ClockSetFailed => ResourceManager.GetString("Msg_Warning_ClockSetFailed", Culture);
        internal static string Msg_Warning_DeleteTables => ResourceManager.GetString("Msg_Warning_DeleteTables", Culture);
        internal static string Msg_Warning_InvalidFolder => ResourceManager.GetString("Msg_Warning_InvalidFolder", Culture);
        internal static string Txt_Data_Num_String => ResourceManager.GetString("Txt_Data_Num_String", Culture);
        internal static string Txt_ImportThresh_ProgressMessage => ResourceManager.GetString("Txt_ImportThresh_ProgressMessage", Culture);
        internal static string Txt_Import_AnalyzingData => ResourceManager.GetString("Txt_Import_AnalyzingData", Culture);
        internal static string Txt_Import_ExportingData => ResourceManager.GetString("Txt_Import_ExportingData", Culture);
        internal static string Txt_Import_ProcessingData => ResourceManager.GetString("Txt_Import_ProcessingData", Culture);
        internal static string Txt_Import_ProgressMessage => ResourceManager.GetString("Txt_Import_ProgressMessage", Culture);
        internal static string Txt_Import_Progress_Collect_Related_Info => ResourceManager.GetString("Txt_Import_Progress_Collect_Related_Info", Culture);
        internal static string Txt_Import_Progress_Extracting => ResourceManager.GetString("Txt_Import_Progress_Extracting", Culture);
        internal static string Txt_Plugin_Name => ResourceManager.GetString("Txt_Plugin_Name", Culture);
        internal static string Txt_Plugin_DataType => ResourceManager.GetString("Txt_Plugin_DataType", Culture);
        internal static string Txt_Plugin_HelpFileDispName => ResourceManager.GetString("Txt_Plugin_HelpFileDispName", Culture);
        internal static string Txt_Menu_ImportMemory => ResourceManager.GetString("Txt_Menu_ImportMemory", Culture);
        internal static string Txt_Menu_SetClock => ResourceManager.GetString("Txt_Menu_SetClock", Culture);
        internal static string Txt_Menu_DeleteData => ResourceManager.GetString("Txt_Menu_DeleteData", Culture);
        internal static string Txt_Menu_ImportThresh => ResourceManager.GetString("Txt_Menu_ImportThresh", Culture);
        internal static string Txt_Menu_ManageThresh => ResourceManager.GetString("Txt_Menu_ManageThresh", Culture);
        internal static string Txt_TitleInput => ResourceManager.GetString("Txt_TitleInput", Culture);
        internal static string Txt_ThreshEditor => ResourceManager.GetString("Txt_ThreshEditor", Culture);
        internal static System.Drawing.Bitmap btnColorBrilavel => (System.Drawing.Bitmap)ResourceManager.GetObject("btnColorBrilavel", Culture);
        internal static System.Drawing.Bitmap menubutton => (System.Drawing.Bitmap)ResourceManager.GetObject("menubutton", Culture);
        internal static System.Drawing.Icon home_battery_function => (System.Drawing.Icon)ResourceManager.GetObject("home_battery_function", Culture);
        internal static System.Drawing.Icon BT3554 => (System.Drawing.Icon)ResourceManager.GetObject("BT3554", Culture);
    }
}

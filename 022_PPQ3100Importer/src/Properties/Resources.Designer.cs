namespace PPQ3100Importer.Properties
{
    /// <summary>Strongly typed access to Properties/Resources.resx.</summary>
    internal static class Resources
    {
        private static System.Resources.ResourceManager resourceMan;

        internal static System.Resources.ResourceManager ResourceManager =>
            resourceMan ?? (resourceMan = new System.Resources.ResourceManager("PPQ3100Importer.Properties.Resources", typeof(Resources).Assembly));

        internal static System.Globalization.CultureInfo Culture { get; set; }

        internal static string Btn_Cancel => ResourceManager.GetString("Btn_Cancel", Culture);
        internal static string Btn_Close => ResourceManager.GetString("Btn_Close", Culture);
        internal static string Btn_Display => ResourceManager.GetString("Btn_Display", Culture);
        internal static string Btn_Import => ResourceManager.GetString("Btn_Import", Culture);
        internal static string Lbl_FileSize => ResourceManager.GetString("Lbl_FileSize", Culture);
        internal static string Lbl_Flash => ResourceManager.GetString("Lbl_Flash", Culture);
        internal static string Lbl_Importing => ResourceManager.GetString("Lbl_Importing", Culture);
        internal static string Lbl_Prg_Title => ResourceManager.GetString("Lbl_Prg_Title", Culture);
        internal static string Lbl_SDCard => ResourceManager.GetString("Lbl_SDCard", Culture);
        internal static string Lbl_Title => ResourceManager.GetString("Lbl_Title", Culture);
        internal static string Msg_Error_Comm => ResourceManager.GetString("Msg_Error_Comm", Culture);
        internal static string Msg_Error_Detail => ResourceManager.GetString("Msg_Error_Detail", Culture);
        internal static string Msg_Error_Dl_File_NotExist => ResourceManager.GetString("Msg_Error_Dl_File_NotExist", Culture);
        internal static string Msg_Error_Dl_Folder_OnRec => ResourceManager.GetString("Msg_Error_Dl_Folder_OnRec", Culture);
        internal static string Msg_Error_Dl_Folder_OnWait => ResourceManager.GetString("Msg_Error_Dl_Folder_OnWait", Culture);
        internal static string Msg_Error_Dl_RecordingFolder => ResourceManager.GetString("Msg_Error_Dl_RecordingFolder", Culture);
        internal static string Msg_Error_Etc => ResourceManager.GetString("Msg_Error_Etc", Culture);
        internal static string Msg_Error_Path_TooLong => ResourceManager.GetString("Msg_Error_Path_TooLong", Culture);
        internal static string Msg_Error_SDCard_NotInsert => ResourceManager.GetString("Msg_Error_SDCard_NotInsert", Culture);
        internal static string Msg_Info_SkipImportFile => ResourceManager.GetString("Msg_Info_SkipImportFile", Culture);
        internal static string Msg_Prg_Gettring_MesureState_and_FileInfo => ResourceManager.GetString("Msg_Prg_Gettring_MesureState_and_FileInfo", Culture);
        internal static string Msg_Ques_Overwrite_Folder => ResourceManager.GetString("Msg_Ques_Overwrite_Folder", Culture);
        internal static string Msg_Select_Folder => ResourceManager.GetString("Msg_Select_Folder", Culture);
        internal static System.Drawing.Icon PQ3100_ICO => (System.Drawing.Icon)ResourceManager.GetObject("PQ3100_ICO", Culture);
    }
}

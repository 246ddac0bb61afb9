/*
 * Builds fixed menu lists for the plugin's three forms: one import entry, four device-setting
 * entries, and one settings entry that reuses the threshold-management caption under a separate
 * ID. Each item carries an ID, a resource caption and a blank 16x16 bitmap. All three lists are
 * filled once in the constructor and can only be replaced from inside the class.
 */
using System.Collections.Generic;
using System.Drawing;

namespace PBattery
{
    /// <summary>
    /// 左ペインのメニュー項目 (列 MenuID / IconObj / Name にバインドされる)
    /// </summary>
    public class MenuItem
    {
        public EPMenuID MenuID { get; set; }
        public Image IconObj { get; set; }
        public string Name { get; set; }

        public MenuItem(EPMenuID id, string name)
        {
            MenuID = id;
            Name = name;
            // Each item gets its own empty bitmap rather than null, so an image column bound to
            // IconObj always has an object to draw.
            IconObj = new Bitmap(16, 16);
        }
    }

    /// <summary>
    /// インポート、機器設定、設定の各フォームのメニュー項目一覧
    /// </summary>
    public class MenuItemCollection
    {
        public List<MenuItem> ListImportMenu { get; private set; }
        public List<MenuItem> ListInstSettingMenu { get; private set; }
        public List<MenuItem> ListSettingMenu { get; private set; }

        public MenuItemCollection()
        {
            ListImportMenu = new List<MenuItem> {
                new MenuItem(EPMenuID.ImportMemory, Properties.Resources.Txt_Menu_ImportMemory) };
            ListInstSettingMenu = new List<MenuItem> {
                new MenuItem(EPMenuID.SetClock, Properties.Resources.Txt_Menu_SetClock),
                new MenuItem(EPMenuID.DeleteData, Properties.Resources.Txt_Menu_DeleteData),
                new MenuItem(EPMenuID.ImportThresh, Properties.Resources.Txt_Menu_ImportThresh),
                new MenuItem(EPMenuID.ManageThresh_A, Properties.Resources.Txt_Menu_ManageThresh) };
            ListSettingMenu = new List<MenuItem> {
                new MenuItem(EPMenuID.ManageThresh_B, Properties.Resources.Txt_Menu_ManageThresh) };
        }
    }
}

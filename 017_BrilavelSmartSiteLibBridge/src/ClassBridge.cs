/*
 * Holds static delegate slots through which other code supplies the routines that create monitor
 * controls, COM modules and measurement modules, and that show setting dialogs. Each slot is
 * paired with a static wrapper method. The wrapper invokes the stored delegate when one is
 * assigned. Otherwise it returns a fallback: null for the creators and DialogResult.Cancel for the
 * dialog showers. The slots are shared process-wide, so a delegate must be assigned before its
 * wrapper is called, or callers only ever see the fallback.
 */
using System;
using System.Windows.Forms;

namespace Brilavel.SmartSite.LibBridge
{
    /// <summary>
    /// All members are static, so assigning a new delegate to a field replaces the previous one for
    /// every caller of the matching wrapper.
    /// </summary>
    public class ClassBridge
    {
        /// <summary>
        /// モニター要素作成メソッド
        /// </summary>
        /// <param name="ModObj">モジュールオブジェクト</param>
        /// <param name="l">表示位置保存データ</param>
        public delegate UserControl DelegateMonitorWindowCreator(object ModObj, MonitorSave l);
        /// <summary>
        /// モニター要素作成メソッド格納用デリゲート
        /// </summary>
        public static DelegateMonitorWindowCreator MonitorWindowCreator;
        /// <summary>
        /// Returns the control that MonitorWindowCreator builds from the module object and the
        /// saved position data, so callers must be ready for a null result.
        /// </summary>
        public static UserControl CreateMonitorWindow(object ModObj, MonitorSave l)
        {
            // With no creator assigned, null is returned instead of a NullReferenceException being
            // thrown by invoking an empty delegate field.
            if (MonitorWindowCreator is null)
                return null;
            return MonitorWindowCreator(ModObj, l);
        }

        /// <summary>
        /// 設定ダイアログ表示メソッド
        /// </summary>
        /// <param name="TabPageIndex">最初に表示するページのインデックス</param>
        public delegate DialogResult DelegateSettingFormShower(object ModObj, bool InMapEditor, int TabPageIndex);
        /// <summary>
        /// 設定ダイアログ表示メソッド格納用デリゲート
        /// </summary>
        public static DelegateSettingFormShower SettingFormShower;
        /// <summary>
        /// TabPageIndex defaults to 0, so callers that omit it pass the first page index through to
        /// the stored shower.
        /// </summary>
        public static DialogResult ShowSettingFormFunc(object ModObj, bool InMapEditor, int TabPageIndex = 0)
        {
            // With no shower assigned, Cancel is returned, so callers handle an unavailable dialog
            // the same way as one the user dismissed.
            if (SettingFormShower is null)
                return DialogResult.Cancel;
            return SettingFormShower(ModObj, InMapEditor, TabPageIndex);
        }

        /// <summary>
        /// 地図上地点データ送信設定表示メソッド
        /// </summary>
        /// <param name="ModObj">COMモジュール</param>
        public delegate DialogResult DelegateMapEditorSendSettingShower(object ModObj);
        /// <summary>
        /// 地図上地点データ送信設定表示メソッド格納用デリゲート
        /// </summary>
        public static DelegateMapEditorSendSettingShower MapEditorSendSettingShower;
        public static DialogResult ShowMapEditorSendSetting(object ComModule)
        {
            if (MapEditorSendSettingShower is null)
                return DialogResult.Cancel;
            return MapEditorSendSettingShower(ComModule);
        }

        /// <summary>
        /// 全PC警報設定ダイアログ表示メソッド
        /// </summary>
        /// <param name="SysManager">SSEの場合はSystemManager、SMXの場合はProjectでの担当グループのCommonDataManager</param>
        /// <param name="Member">メンバー操作画面での呼び出しで、対象メンバー(SSEは測定モジュール、SMXはポチInfoInE)</param>
        public delegate DialogResult DelegateAllPcAlarmSettingShower(object SysManager, object Member);
        /// <summary>
        /// 全PC警報設定ダイアログ表示メソッド格納用デリゲート
        /// </summary>
        public static DelegateAllPcAlarmSettingShower AllPcAlarmSettingShower;
        /// <summary>
        /// Member is optional and reaches the delegate as null when omitted; a non-null value is
        /// the target member.
        /// </summary>
        public static DialogResult ShowAllPcAlarmSetting(object SysManager, object Member = null)
        {
            if (AllPcAlarmSettingShower is null)
                return DialogResult.Cancel;
            return AllPcAlarmSettingShower(SysManager, Member);
        }

        /// <summary>
        /// COMモジュール作成用デリゲート
        /// </summary>
        /// <param name="ModuleManager">ManageModuleクラスのオブジェクト(Object)</param>
        /// <param name="ModuleType">モジュールタイプ</param>
        /// <param name="ID">モジュールID</param>
        /// <param name="fNewCreate">新規作成の場合はTrue</param>
        public delegate object DelegateComModuleCreator(object ModuleManager, int ModuleType, int ID, bool fNewCreate);
        /// <summary>
        /// COMモジュール作成用デリゲートの格納先
        /// </summary>
        public static DelegateComModuleCreator ComModuleCreator;
        /// <summary>
        /// COMモジュール作成用メソッド
        /// </summary>
        /// <param name="ModuleManager">ManageModuleクラスのオブジェクト(Object)</param>
        /// <param name="ModuleType">ModType</param>
        /// <param name="ID">モジュールのComID</param>
        /// <param name="fNewCreate">新規作成の場合はTrue</param>
        public static object CreateComModule(object ModuleManager, int ModuleType, int ID, bool fNewCreate)
        {
            // A null result can mean either that no creator is assigned or that the assigned
            // creator itself returned null.
            if (ComModuleCreator is null)
                return null;
            return ComModuleCreator(ModuleManager, ModuleType, ID, fNewCreate);
        }

        /// <summary>
        /// 測定モジュール作成用デリゲート
        /// </summary>
        /// <param name="ModuleManager">ManageModuleクラスのオブジェクト</param>
        /// <param name="ModuleType">モジュールタイプ</param>
        /// <param name="ID">モジュールID</param>
        /// <param name="fNewCreate">新規作成の場合はTrue</param>
        public delegate object DelegateMeasModuleCreator(object ModuleManager, int ModuleType, int ID, object ComModule, bool fNewCreate);
        /// <summary>
        /// 測定モジュール作成用デリゲートの格納先
        /// </summary>
        public static DelegateMeasModuleCreator MeasModuleCreator;
        /// <summary>
        /// 測定モジュール作成用メソッド
        /// </summary>
        /// <param name="ModuleManager">ManageModuleクラスのオブジェクト(Object)</param>
        /// <param name="ModuleType">ModType</param>
        /// <param name="ID">モジュールのUnitID</param>
        /// <param name="fNewCreate">新規作成の場合はTrue</param>
        /// <returns>ClassCommonInterfaceにキャストして使用すること</returns>
        public static object CreateMeasModule(object ModuleManager, int ModuleType, int ID, object ComModule, bool fNewCreate)
        {
            // ComModule is forwarded unchanged between ID and fNewCreate; a null result has the
            // same two meanings as in CreateComModule.
            if (MeasModuleCreator is null)
                return null;
            return MeasModuleCreator(ModuleManager, ModuleType, ID, ComModule, fNewCreate);
        }
    }
}

/*
 * Opens the device-setting dialog modally. Device mode is on only when the interface is USB and
 * the connection object is a CommInfoUsb; otherwise it is off.
 */
using System.ComponentModel.Composition;
using PluginContract;

namespace PBattery
{
    /// <summary>
    /// 機器設定 (時刻設定、メモリ消去、しきい値の取込と管理)
    /// </summary>
    [InheritedExport(typeof(IPDeviceSetting))]
    [ExportMetadata("Name", "battery")]
    public class PDeviceSettingBattery : IPDeviceSetting
    {
        private bool mValid = true;

        public bool Valid
        {
            get { return mValid; }
            set { mValid = value; }
        }

        /// <summary>
        /// 設定フォームを開く: USB接続の機器があれば機器設定、無ければしきい値管理のみ
        /// </summary>
        public int RunDeviceSetting(EPluginInterface _comm_interface, object _comm_obj, PCommonOpt _common_opt)
        {
            CommInfoUsb usb = _comm_obj as CommInfoUsb;
            bool is_device = (_comm_interface == EPluginInterface.USB && usb != null);
            using (FrmBatteryDeviceSetting frm = new FrmBatteryDeviceSetting(usb, is_device))
            {
                frm.ShowDialog();
            }
            // Returns 1 regardless of how the dialog was closed.
            return 1;
        }
    }
}

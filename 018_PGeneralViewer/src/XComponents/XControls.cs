// 018's XComponents: the shared OutlookGrid family of 003 (built in GENNECTXHelper, namespace PBatteryViewer.XComponents) is
// imported for the whole part; the names the designer files write out in full stand here on the shared ones.
global using PBatteryViewer.XComponents;

namespace PGeneralViewer.XComponents
{
    /// <summary>
    /// 025 の MonitoringLibrary.XComponents.DataGridViewWatermarkColumn (共通の一つ) をこの名前で使う
    /// </summary>
    public class DataGridViewWatermarkColumn : MonitoringLibrary.XComponents.DataGridViewWatermarkColumn
    {
        public DataGridViewWatermarkColumn()
        {
            this.CellTemplate = new DataGridViewWatermarkCell();
        }
    }

    public class DataGridViewWatermarkCell : MonitoringLibrary.XComponents.DataGridViewWatermarkCell
    {
    }

    /// <summary>
    /// 003 の PBatteryViewer.XComponents.WatermarkTextBox (共通の一つ) をこの名前で使う
    /// </summary>
    public class WatermarkTextBox : PBatteryViewer.XComponents.WatermarkTextBox
    {
    }
}

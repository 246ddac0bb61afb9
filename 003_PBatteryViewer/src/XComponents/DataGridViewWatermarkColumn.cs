/*
 * Gives the library's watermark column a local name and makes its cells from the local cell
 * subclass, which adds nothing to its base.
 */
namespace PBatteryViewer.XComponents
{
    /// <summary>
    /// 025 の MonitoringLibrary.XComponents.DataGridViewWatermarkColumn (GENNECTXHelper.dll に入っている) をこの名前で使う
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
}

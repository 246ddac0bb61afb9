namespace PBattery.XComponents
{
    /// <summary>
    /// 025 の MonitoringLibrary.XComponents.DataGridViewWatermarkColumn (GENNECTXHelper.dll に入っている) をこの名前で使う
    /// </summary>
    public class DataGridViewWatermarkColumn : MonitoringLibrary.XComponents.DataGridViewWatermarkColumn
    {
    }
}

/*
 * Plot categories onto which ClassAlarmData.PlotType maps each alarm type.
 */
namespace Brilavel.SmartSite.Data
{
    public enum EnumPlotType
    {
        Occur,
        Recovery,
        Trigger,
        PowerDown,
        Events,
        NotPlot
    }

}

/*
 * Static helpers that pass record, low-power and measurement-member settings between callers and a
 * ClassMeasModule, plus a lookup of selected channels by a "model#serial" key.
 */
using System.Collections.Generic;
using System.Linq;
using Brilavel.SmartSite.MainObject;
using MonitoringLibrary.XAccess;

namespace MonitoringLibrary.XHelper
{
    /// <summary>
    /// SmartSiteのモジュール設定と監視チャンネルのヘルパー
    /// </summary>
    public static class ClassHelper
    {
        /// <summary>
        /// モジュールの記録・省電力・測定項目の設定(複製)を取得する
        /// </summary>
        public static void GetSetting(ClassMeasModule measModule, ref H2300.ClassRecord record, ref Module230x.ClassLowPower lowPower, ref ModuleMeasMember.ClassMeasMemberSetting[] measMember)
        {
            measModule.GetSettings(ref record, ref lowPower, ref measMember);
        }

        /// <summary>
        /// モジュールに記録・省電力・測定項目の設定を書き込む
        /// </summary>
        public static void SetSetting(ClassMeasModule measModule, H2300.ClassRecord record, Module230x.ClassLowPower lowPower, ModuleMeasMember.ClassMeasMemberSetting[] measMember, int moduleId)
        {
            measModule.SetSettings(record, lowPower, measMember, moduleId);
        }

        /// <summary>
        /// 選択チャンネルに"機種#シリアル"の機器があれば、その分を返す
        /// </summary>
        public static bool ContainsModelSerial(Dictionary<string, List<ChannelInfo>> selectedChannels, string modelSerial, out Dictionary<string, List<ChannelInfo>> result)
        {
            // Matches the key exactly, so at most one entry survives, and result is an empty
            // dictionary rather than null when nothing matches. Example: searching "A#1" among
            // keys "A#1" and "B#2" gives one entry and true.
            result = selectedChannels.Where(p => p.Key == modelSerial).ToDictionary(p => p.Key, p => p.Value);
            return result.Count > 0;
        }
    }
}

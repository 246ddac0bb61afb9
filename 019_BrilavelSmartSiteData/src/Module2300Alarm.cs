using System;
using Microsoft.VisualBasic.CompilerServices;

namespace Brilavel.SmartSite.Data
{
    /// <summary>
    /// 2300使用の各種アラーム検出処理及び定数定義
    /// </summary>
    /// <remarks></remarks>
    [StandardModule]
    public sealed class Module2300Alarm
    {
        /// <summary>
        /// 2300使用のアラーム／イベント種別
        /// </summary>
        /// <remarks></remarks>
        public enum Enum2300Alarm
        {
            /// <summary>コメント</summary>
            Comment = -1,
            /// <summary>LO発生</summary>
            LoOccur,
            /// <summary>LO復旧</summary>
            LoRecovery,
            /// <summary>HI発生</summary>
            HiOccur,
            /// <summary>HI復旧</summary>
            HiRecovery,
            /// <summary>デジタル入力ＯＮ</summary>
            IoOn,
            /// <summary>デジタル入力ＯＦＦ</summary>
            IoOff,
            /// <summary>波形トリガ</summary>
            Trigger,
            /// <summary>停電</summary>
            PowerDown,
            /// <summary>使用しない</summary>
            NotUse1,
            /// <summary>使用しない</summary>
            NotUse2,
            /// <summary>使用しない</summary>
            NotUse3,
            /// <summary>LO-NEAR発生</summary>
            LoNearOccur,
            /// <summary>LO-NEAR復旧</summary>
            LoNearRecovery,
            /// <summary>HI-NEAR発生</summary>
            HiNearOccur,
            /// <summary>HI-NEAR復旧</summary>
            HiNearRecovery,
            /// <summary>LOレート発生</summary>
            LoRapidOccur,
            /// <summary>LOレート復旧</summary>
            LoRapidRecovery,
            /// <summary>HIレート発生</summary>
            HiRapidOccur,
            /// <summary>HIレート復旧</summary>
            HiRapidRecovery,
            /// <summary>DEMAND-1発生</summary>
            Demand1Occur,
            /// <summary>DEMAND-1復旧</summary>
            Demand1Recovery,
            /// <summary>DEMAND-2発生</summary>
            Demand2Occur,
            /// <summary>DEMAND-2復旧</summary>
            Demand2Recovery,
            /// <summary>PREDICT-1発生</summary>
            Predict1Occur,
            /// <summary>PREDICT-1復旧</summary>
            Predict1Recovery,
            /// <summary>PREDICT-2発生</summary>
            Predict2Occur,
            /// <summary>PREDICT-2復旧</summary>
            Predict2Recovery,
            /// <summary>イベント</summary>
            CntEvent,
            /// <summary>エラー</summary>
            CntError,
            /// <summary>異常発生</summary>
            CntAbnormalOccur,
            /// <summary>異常復旧</summary>
            CntAbnormalRecovery,
            /// <summary>2354型のデマンド警報１レベル</summary>
            Demand2354Level1,
            /// <summary>2354型のデマンド警報２レベル</summary>
            Demand2354Level2,
            /// <summary>2354型のデマンド警報３レベル</summary>
            Demand2354Level3,
            /// <summary>2354型のデマンド警報４レベル</summary>
            Demand2354Level4,
            /// <summary>2354型のデマンド警報解除</summary>
            Demand2354Recovery,
            /// <summary>2354型のデマンド警報超過</summary>
            Demand2354DemandOver
        }

        private static string[] ss = new string[] {
            "アラーム発生",  // Enum2300Alarm.LoOccur
            "アラーム復旧",  // Enum2300Alarm.LoRecovery
            "アラーム発生",  // Enum2300Alarm.HiOccur
            "アラーム復旧",  // Enum2300Alarm.HiRecovery
            "移報ON",        // Enum2300Alarm.IoOn
            "移報OFF",       // Enum2300Alarm.IoOff
            "波形トリガ",    // Enum2300Alarm.Trigger
            "停電",          // Enum2300Alarm.PowerDown
            "",              // Enum2300Alarm.NotUse1
            "",              // Enum2300Alarm.NotUse2
            "",              // Enum2300Alarm.NotUse3
            "アラームニア発生", // Enum2300Alarm.LoNearOccur
            "アラームニア復旧", // Enum2300Alarm.LoNearRecovery
            "アラームニア発生", // Enum2300Alarm.HiNearOccur
            "アラームニア復旧", // Enum2300Alarm.HiNearRecovery
            "急下降発生",    // Enum2300Alarm.LoRapidOccur
            "急下降復旧",    // Enum2300Alarm.LoRapidRecovery
            "急上昇発生",    // Enum2300Alarm.HiRapidOccur
            "急上昇復旧",    // Enum2300Alarm.HiRapidRecovery
            "デマンド警告レベル1発生",    // Enum2300Alarm.Demand1Occur
            "デマンド警告レベル1復旧",    // Enum2300Alarm.Demand1Recovery
            "デマンド警告レベル2発生",    // Enum2300Alarm.Demand2Occur
            "デマンド警告レベル2復旧",    // Enum2300Alarm.Demand2Recovery
            "デマンド予測レベル1発生",    // Enum2300Alarm.Predict1Occur
            "デマンド予測レベル1復旧",    // Enum2300Alarm.Predict1Recovery
            "デマンド予測レベル2発生",    // Enum2300Alarm.Predict2Occur
            "デマンド予測レベル2復旧",    // Enum2300Alarm.Predict2Recovery
            "イベント",      // Enum2300Alarm.CntEvent
            "エラー",        // Enum2300Alarm.CntError
            "異常発生",      // Enum2300Alarm.CntAbnormalOccur
            "異常復旧",       // Enum2300Alarm.CntAbnormalRecovery
            "デマンド警報レベル1",       // Enum2300Alarm.Demand2354Level1
            "デマンド警報レベル2",       // Enum2300Alarm.Demand2354Level2
            "デマンド警報レベル3",       // Enum2300Alarm.Demand2354Level3
            "デマンド警報レベル4",       // Enum2300Alarm.Demand2354Level4
            "デマンド警報解除",       // Enum2300Alarm.Demand2354Recovery
            "デマンド超過"        // Enum2300Alarm.Demand2354DemandOver
        };

        public static string Get2300AlarmTypeString(Enum2300Alarm AlarmType)
        {
            string ret = "";

            try
            {
                ret = ss[(int)AlarmType];
            }

            catch (System.Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var exception = ex;
                ProjectData.ClearProjectError();
            }

            return ret;
        }

        /// <summary>
        /// アラーム種別が測定値に依存しているかを返す
        /// </summary>
        /// <param name="AlarmType"></param>
        /// <returns></returns>
        /// <remarks></remarks>
        public static bool IsAlarmTypeDependentUponMeasValue(Enum2300Alarm AlarmType)
        {
            bool ret;
            switch (AlarmType)
            {
                case Enum2300Alarm.LoOccur:
                case Enum2300Alarm.LoRecovery:
                case Enum2300Alarm.HiOccur:
                case Enum2300Alarm.HiRecovery:
                case Enum2300Alarm.LoNearOccur:
                case Enum2300Alarm.LoNearRecovery:
                case Enum2300Alarm.HiNearOccur:
                case Enum2300Alarm.HiNearRecovery:
                case Enum2300Alarm.LoRapidOccur:
                case Enum2300Alarm.LoRapidRecovery:
                case Enum2300Alarm.HiRapidOccur:
                case Enum2300Alarm.HiRapidRecovery:
                case Enum2300Alarm.Demand1Occur:
                case Enum2300Alarm.Demand1Recovery:
                case Enum2300Alarm.Demand2Occur:
                case Enum2300Alarm.Demand2Recovery:
                case Enum2300Alarm.Predict1Occur:
                case Enum2300Alarm.Predict1Recovery:
                case Enum2300Alarm.Predict2Occur:
                case Enum2300Alarm.Predict2Recovery:
                    ret = true;
                    break;
                default:
                    ret = IsAlarmType2354Demand(AlarmType);
                    break;
            }
            return ret;
        }

        /// <summary>
        /// アラーム種別が2354から送られてきてるデマンド関連のアラームかどうか
        /// </summary>
        public static bool IsAlarmType2354Demand(Enum2300Alarm AlarmType)
        {
            return (Enum2300Alarm.Demand2354Level1 <= (AlarmType)) && ((AlarmType) <= Enum2300Alarm.Demand2354DemandOver);
        }
    }
}

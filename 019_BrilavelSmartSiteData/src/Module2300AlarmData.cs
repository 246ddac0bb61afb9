/*
 * Holds display-ready alarm rows and defines their sort order. ClassAlarmDataItem carries one
 * row's time, channel, comments, measured and limit values, and the alarm kind as an int.
 * ClassAlarmData wraps an item with a module type, exposes the kind as Enum2300Alarm and as a plot
 * category, and compares two rows. The comparison goes by time, then channel with channel 0 last,
 * then kind, then both comments. The final tie-break is the demand upper limit or the millisecond
 * field of a waveform file name.
 */
using System;
using System.Collections.Generic;

namespace Brilavel.SmartSite.Data
{

    [Serializable()]
    public class ClassAlarmDataItem
    {
        public DateTime AlarmDate;
        public int ChNo;
        public string Comment;
        public string ChComment;
        public string AnyData;
        public float MeasData;
        public float UpperData;
        public float LowerData;
        public string Unit;
        public int DgtNum;
        public string AlarmInfo;
        /// <summary>
        /// Numeric Enum2300Alarm value. AlarmType casts it back, and CompareTo orders kinds of 15
        /// and above differently from lower ones.
        /// </summary>
        public int AlarmKind;
        public List<string> MemberID;

        /// <summary>
        /// The floats start as NaN, unlike Class2300Alarm, which seeds its floats with FLT_MAX.
        /// Every ordered comparison with an unset value is therefore false.
        /// </summary>
        public ClassAlarmDataItem()
        {
            this.MeasData = float.NaN;
            this.UpperData = float.NaN;
            this.LowerData = float.NaN;
        }
    }

    [Serializable()]
    public class ClassAlarmData : IComparable<ClassAlarmData>
    {
        public ClassAlarmDataItem AlarmItem;
        /// <summary>
        /// Set to -1 by the two-argument constructor when aModuleType is omitted; the parameterless
        /// constructor leaves it 0.
        /// </summary>
        public int ModuleType;
        public string Comment;

        /// <summary>
        /// Leaves AlarmItem null. AlarmType, PlotType and CompareTo all read through it, so it must
        /// be assigned before they are used.
        /// </summary>
        public ClassAlarmData()
        {
        }

        public ClassAlarmData(ClassAlarmDataItem Item, int aModuleType = -1)
        {
            this.AlarmItem = Item;
            ModuleType = aModuleType;
        }

        [System.Xml.Serialization.XmlIgnore]
        public Module2300Alarm.Enum2300Alarm AlarmType
        {
            get
            {
                // Any int converts, including values past the last named member; such values map
                // to NotPlot in PlotType.
                return (Module2300Alarm.Enum2300Alarm)AlarmItem.AlarmKind;
            }
        }

        [System.Xml.Serialization.XmlIgnore]
        public EnumPlotType PlotType
        {
            get
            {
                // Kinds that no case lists, such as CntError, NotUse1 or anything from
                // ModuleMemberChanged onward, stay NotPlot.
                var ret = EnumPlotType.NotPlot;

                // The switch matches values, so aliases such as StatusAlarmOccur (equal to IoOn)
                // land in the same branch as their base member.
                switch (AlarmType)
                {
                    case Module2300Alarm.Enum2300Alarm.LoOccur:
                    case Module2300Alarm.Enum2300Alarm.HiOccur:
                    case Module2300Alarm.Enum2300Alarm.IoOn:
                    case Module2300Alarm.Enum2300Alarm.LoNearOccur:
                    case Module2300Alarm.Enum2300Alarm.HiNearOccur:
                    case Module2300Alarm.Enum2300Alarm.LoRapidOccur:
                    case Module2300Alarm.Enum2300Alarm.HiRapidOccur:
                    case Module2300Alarm.Enum2300Alarm.Demand1Occur:
                    case Module2300Alarm.Enum2300Alarm.Demand2Occur:
                    case Module2300Alarm.Enum2300Alarm.Predict1Occur:
                    case Module2300Alarm.Enum2300Alarm.Predict2Occur:
                    case Module2300Alarm.Enum2300Alarm.Demand2354Level1:
                    case Module2300Alarm.Enum2300Alarm.Demand2354Level2:
                    case Module2300Alarm.Enum2300Alarm.Demand2354Level3:
                    case Module2300Alarm.Enum2300Alarm.Demand2354Level4:
                    case Module2300Alarm.Enum2300Alarm.Demand2354DemandOver:
                        ret = EnumPlotType.Occur;
                        break;
                    case Module2300Alarm.Enum2300Alarm.LoRecovery:
                    case Module2300Alarm.Enum2300Alarm.HiRecovery:
                    case Module2300Alarm.Enum2300Alarm.IoOff:
                    case Module2300Alarm.Enum2300Alarm.LoNearRecovery:
                    case Module2300Alarm.Enum2300Alarm.HiNearRecovery:
                    case Module2300Alarm.Enum2300Alarm.LoRapidRecovery:
                    case Module2300Alarm.Enum2300Alarm.HiRapidRecovery:
                    case Module2300Alarm.Enum2300Alarm.Demand1Recovery:
                    case Module2300Alarm.Enum2300Alarm.Demand2Recovery:
                    case Module2300Alarm.Enum2300Alarm.Predict1Recovery:
                    case Module2300Alarm.Enum2300Alarm.Predict2Recovery:
                    case Module2300Alarm.Enum2300Alarm.Demand2354Recovery:
                        ret = EnumPlotType.Recovery;
                        break;
                    case Module2300Alarm.Enum2300Alarm.Trigger:
                        ret = EnumPlotType.Trigger;
                        break;
                    case Module2300Alarm.Enum2300Alarm.PowerDown:
                        ret = EnumPlotType.PowerDown;
                        break;
                    case Module2300Alarm.Enum2300Alarm.CntEvent:
                    case Module2300Alarm.Enum2300Alarm.CntAbnormalOccur:
                    case Module2300Alarm.Enum2300Alarm.CntAbnormalRecovery:
                        ret = EnumPlotType.Events;
                        break;
                }
                return ret;
            }
        }

        public int CompareTo(ClassAlarmData other)
        {
            return ClassAlarmData.CompareTo(this, other);
        }

        /// <summary>
        /// Returns exactly -1 or 1 when the dates differ. On equal dates it returns raw differences
        /// of varying size, so only the sign of the result is meaningful.
        /// </summary>
        public static int CompareTo(ClassAlarmData a, ClassAlarmData other)
        {
            int ret = 0;
            int waveMilliSecA;
            int waveMilliSecOther;

            // DateTime.Compare uses full tick precision, unlike Class2300Alarm.CompareTo, which
            // ignores differences under a second.
            var result = DateTime.Compare(a.AlarmItem.AlarmDate, other.AlarmItem.AlarmDate);
            if (result == 0)
            {
                //ChNo 0 は 10001 として扱い、他のChより後ろに並ぶようにする
                var convChA = 10000;
                if (a.AlarmItem.ChNo == 0)
                    convChA += 1;
                else
                    convChA = a.AlarmItem.ChNo;
                var convChOther = 10000;
                if (other.AlarmItem.ChNo == 0)
                    convChOther += 1;
                else
                    convChOther = other.AlarmItem.ChNo;
                // ChNo 0 against 3 gives 10001 - 3 = 9998, so channel 0 sorts after channel 3.
                result = convChA - convChOther;

                if (result == 0)
                {
                    result = a.AlarmItem.AlarmKind - other.AlarmItem.AlarmKind;
                    if (result != 0)
                    {
                        // Kinds 20 and 16 give 4, so 16 comes first. Kinds 2 and 0 give -2, so 2
                        // comes first. Kinds 20 and 3 also flip, to -17, so 20 precedes 3.
                        if (a.AlarmItem.AlarmKind >= 15 && other.AlarmItem.AlarmKind >= 15) //15以上の異常系はコメントより前に表示するように逆順にしておく
                            ret = result;
                        else
                            ret = result * -1;
                    }
                    else
                    {
                        // Channel comment, then comment, are compared ignoring case; a null string
                        // sorts before any non-null one.
                        result = String.Compare(a.AlarmItem.ChComment, other.AlarmItem.ChComment, true);
                        if (result != 0)
                            ret = result;
                        else
                        {
                            result = String.Compare(a.AlarmItem.Comment, other.AlarmItem.Comment, true);
                            if (result != 0)
                                ret = result;
                            else
                            {
                                // AlarmKind is equal at this point, so testing only a's type
                                // covers both rows. For demand kinds the UpperData difference is
                                // clamped to the int range and rounded, so 150.6 minus 100 gives
                                // 51.
                                if (Module2300Alarm.IsAlarmType2354Demand(a.AlarmType))
                                {
                                    //デマンド用警報は、上限値を見る
                                    if (a.AlarmItem.UpperData - other.AlarmItem.UpperData >= int.MaxValue)
                                        ret = int.MaxValue;
                                    else if (a.AlarmItem.UpperData - other.AlarmItem.UpperData <= int.MinValue)
                                        ret = int.MinValue;
                                    else
                                        ret = (int)(Math.Round(a.AlarmItem.UpperData - other.AlarmItem.UpperData));
                                }
                                else
                                {
                                    //波形付きの発生アラームは波形ファイルの中の波形取り込み時刻ミリ秒を比較する
                                    waveMilliSecA = GetWaveOccurTimeMilliSec(a.AlarmItem.AnyData);
                                    // Other kinds compare the millisecond field of their waveform
                                    // file names. Rows without a usable name give 0, so two such
                                    // rows compare equal.
                                    waveMilliSecOther = GetWaveOccurTimeMilliSec(other.AlarmItem.AnyData);
                                    // Both values come from four characters, so the subtraction
                                    // stays far inside the int range.
                                    ret = waveMilliSecA - waveMilliSecOther;
                                }
                            }
                        }

                    }
                }
                else
                {
                    // Plain channel difference: 3 against 5 gives -2.
                    ret = result;
                }
            }
            else if (result < 0)
            {
                ret = -1;
            }

            else
            {
                ret = 1;
            }
            return ret;
        }

        /// <summary>
        /// 波形付きの発生アラームは、波形ファイルの中に入ってる取り込み時刻をミリ秒に計算したものを返す（AnyDataは波形ファイルのフルパス。ミリ秒はファイル名から取り出す）
        /// 波形が付いていないアラームは0を返す。
        /// </summary>
        /// <param name="WaveFile"></param>
        /// <returns></returns>
        static int GetWaveOccurTimeMilliSec(string WaveFile)
        {
            int ret;
            if (string.IsNullOrEmpty(WaveFile))
            {
                ret = 0;
            }
            else
            {
                string Value = System.IO.Path.GetFileNameWithoutExtension(WaveFile);
                // Only names exactly 26 characters long are read for the field; any other length
                // yields 0.
                if (Value.Length != 26)
                {
                    ret = 0;
                }
                else
                {
                    // The last four characters hold the milliseconds, so a name ending in 0123
                    // gives 123.
                    Value = Microsoft.VisualBasic.Strings.Right(Value, 4);
                    // A non-numeric ending yields 0 instead of throwing in the conversion below.
                    if (!Microsoft.VisualBasic.CompilerServices.Versioned.IsNumeric(Value))
                    {
                        ret = 0;
                    }
                    else
                    {
                        ret = Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(Value);
                    }
                }
            }

            return ret;
        }

    }

}

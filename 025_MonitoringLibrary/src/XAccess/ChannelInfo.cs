/*
 * Describes one measurement channel of an instrument by model, serial and channel id, and derives
 * a ChannelType from the model and id so that harmonic-order channels can be told apart from
 * normal ones. Both constructors and the deserialization callback call GetChannelType, but setting
 * Model or Id later does not recompute Type. Only IsChecked, Id, Name, Model and Serial are data
 * members, so Type has to be rebuilt after deserialization.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using System.Text.RegularExpressions;

namespace MonitoringLibrary.XAccess
{
    [DataContract]
    public class ChannelInfo
    {
        /// <summary>
        /// Normal (-1) marks a channel with no harmonic order. TH_0 to TH_100 match the integer
        /// order parsed from the id suffix one to one, so a cast from a parsed number is only valid
        /// within 0..100.
        /// </summary>
        public enum ChannelType
        {
            Normal = -1,
            TH_0 = 0,
            TH_1 = 1,
            TH_2 = 2,
            TH_3 = 3,
            TH_4 = 4,
            TH_5 = 5,
            TH_6 = 6,
            TH_7 = 7,
            TH_8 = 8,
            TH_9 = 9,
            TH_10 = 10,
            TH_11 = 11,
            TH_12 = 12,
            TH_13 = 13,
            TH_14 = 14,
            TH_15 = 15,
            TH_16 = 16,
            TH_17 = 17,
            TH_18 = 18,
            TH_19 = 19,
            TH_20 = 20,
            TH_21 = 21,
            TH_22 = 22,
            TH_23 = 23,
            TH_24 = 24,
            TH_25 = 25,
            TH_26 = 26,
            TH_27 = 27,
            TH_28 = 28,
            TH_29 = 29,
            TH_30 = 30,
            TH_31 = 31,
            TH_32 = 32,
            TH_33 = 33,
            TH_34 = 34,
            TH_35 = 35,
            TH_36 = 36,
            TH_37 = 37,
            TH_38 = 38,
            TH_39 = 39,
            TH_40 = 40,
            TH_41 = 41,
            TH_42 = 42,
            TH_43 = 43,
            TH_44 = 44,
            TH_45 = 45,
            TH_46 = 46,
            TH_47 = 47,
            TH_48 = 48,
            TH_49 = 49,
            TH_50 = 50,
            TH_51 = 51,
            TH_52 = 52,
            TH_53 = 53,
            TH_54 = 54,
            TH_55 = 55,
            TH_56 = 56,
            TH_57 = 57,
            TH_58 = 58,
            TH_59 = 59,
            TH_60 = 60,
            TH_61 = 61,
            TH_62 = 62,
            TH_63 = 63,
            TH_64 = 64,
            TH_65 = 65,
            TH_66 = 66,
            TH_67 = 67,
            TH_68 = 68,
            TH_69 = 69,
            TH_70 = 70,
            TH_71 = 71,
            TH_72 = 72,
            TH_73 = 73,
            TH_74 = 74,
            TH_75 = 75,
            TH_76 = 76,
            TH_77 = 77,
            TH_78 = 78,
            TH_79 = 79,
            TH_80 = 80,
            TH_81 = 81,
            TH_82 = 82,
            TH_83 = 83,
            TH_84 = 84,
            TH_85 = 85,
            TH_86 = 86,
            TH_87 = 87,
            TH_88 = 88,
            TH_89 = 89,
            TH_90 = 90,
            TH_91 = 91,
            TH_92 = 92,
            TH_93 = 93,
            TH_94 = 94,
            TH_95 = 95,
            TH_96 = 96,
            TH_97 = 97,
            TH_98 = 98,
            TH_99 = 99,
            TH_100 = 100,
        }

        private string mId = "";
        [DataMember]
        public bool IsChecked { get; set; }

        [DataMember]
        public string Id
        {
            get { return mId; }
            set { mId = value; }
        }
        /// <summary>
        /// Joins the serial and the id with an underscore, e.g. serial "123" and id "U1" give
        /// "123_U1".
        /// </summary>
        public string IdWithSerial
        {
            get { return string.Format("{0}_{1}", mSerial, mId); }
        }
        /// <summary>
        /// Puts the model in front with '#', e.g. model "PW1", serial "123" and id "U1" give
        /// "PW1#123_U1"; Instrument gives the "PW1#123" part.
        /// </summary>
        public string IdWithInstrument
        {
            get { return string.Format("{0}#{1}_{2}", mModel, mSerial, mId); }
        }
        private string mName = "";
        [DataMember]
        public string Name
        {
            get { return mName; }
            set { mName = value; }
        }

        /// <summary>
        /// Starts as Normal and is not a data member, so OnDeserialized sets it again rather than
        /// reading it from the stream.
        /// </summary>
        private ChannelType mType = ChannelType.Normal;
        public ChannelType Type
        {
            get { return mType; }
            set { mType = value; }
        }

        private string mModel = "";
        [DataMember]
        public string Model
        {
            get { return mModel; }
            set { mModel = value; }
        }

        private string mSerial = "";
        [DataMember]
        public string Serial
        {
            get { return mSerial; }
            set { mSerial = value; }
        }
        
        public string Instrument
        {
            get{return string.Format("{0}#{1}", mModel, mSerial);}
        }

        public ChannelInfo(string model, string serial, string id, string name)
        {
            mModel = model;
            mSerial = serial;
            mId = id;
            mName = name;
            mType = GetChannelType(model, id);
        }

        public ChannelInfo(string model, string serial, string id, string name, bool isChecked)
        {
            mModel = model;
            mSerial = serial;
            mId = id;
            mName = name;
            mType = GetChannelType(model, id);
            IsChecked = isChecked;
        }

        /// <summary>
        /// The serializer calls this after it fills in the data members; it recomputes Type from
        /// the restored Model and Id.
        /// </summary>
        [OnDeserialized]
        public void OnDeserialized(StreamingContext context)
        {
            mType = GetChannelType(mModel, mId);
        }

        /// <summary>
        /// Needs a non-null model and id, because StartsWith and Trim are called on them. Gives
        /// Normal for a model that starts with none of the three prefixes; for the others it reads
        /// the harmonic order from the id's trailing digits.
        /// </summary>
        public ChannelType GetChannelType(string model, string id)
        {
            ChannelType type = ChannelType.Normal;
            // PQ、PW、3390 は周波数成分ではチャンネル名が通常STDと同じため、高調波測定かどうかを判別できる
            // それ以外の機種はそれ自体も高調波測定仕様なので、同様の事はできない
            // チャンネル名で判定するしかない
            var models = new List<string>()
            {"PQ", "PW", "3390"}.Where(prefix => model.StartsWith(prefix)).ToList();
            // Other models stay Normal whatever their id ends with.
            if(models.Count == 0) return type;
            
            //末尾の_[0-9][0-9]または3けた数字でチャンネルタイプを決める
            Regex channelType = new Regex(@"_[0-9]{2,3}$");
            for (Match match = channelType.Match(id.Trim()); match.Success; match = match.NextMatch(  ))
            {
                int target = 0;
                // Enum.IsDefined guards the cast so no undefined enum value is produced; -1 cannot
                // come out because the pattern has no minus sign.
                if (int.TryParse(match.Value.Replace("_", ""), out target)  && Enum.IsDefined(typeof(ChannelType), target))
                {
                    type =(ChannelType)target;
                    break;
                }
            }

            return type;
        }
    }
}

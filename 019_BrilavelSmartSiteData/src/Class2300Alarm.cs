/*
 * Holds one alarm or event record and decodes it from a 20-byte binary record whose multi-byte
 * fields are big-endian. GetAlarmDataVer3Format checks the length and the kind byte, then reads
 * the alarm number and time. It maps each accepted kind code onto an Enum2300Alarm value and, for
 * threshold kinds, also fills the measured value, the level and the member index. The private
 * helpers swap byte order and turn a count of seconds into a DateTime. The constructor seeds the
 * float fields with FLT_MAX, and CompareTo orders records by time to the whole second, then by
 * alarm number.
 */
using System;
using Microsoft.VisualBasic;

namespace Brilavel.SmartSite.Data
{
    /// <summary>
    /// CompareTo returns the sign of this minus other, so an ascending sort puts the oldest alarm
    /// first.
    /// </summary>
    public class Class2300Alarm : IComparable<Class2300Alarm>
    {
        /// <summary>
        /// 変数の初期化に使用する浮動小数の最大値（3.4E38）
        /// </summary>
        public const float FLT_MAX = 3.4E+38f;

        /// <summary>
        /// アラーム発生時刻
        /// </summary>
        public DateTime AlarmDate;

        public object AlarmModule;

        public object AlarmMember;

        /// <summary>
        /// Low seven bits of byte 17 of the record, so 0 to 127. The top bit of that byte is a
        /// separate flag, used only by kinds 23 to 26.
        /// </summary>
        public int AlarmMemberIndex;

        public Module2300Alarm.Enum2300Alarm AlarmType;

        /// <summary>
        /// Read from bytes 8 to 11 only for threshold kinds; power-down and trigger records keep
        /// FLT_MAX from the constructor.
        /// </summary>
        public float Value;

        /// <summary>
        /// Read from bytes 12 to 15 for threshold kinds; otherwise it stays FLT_MAX.
        /// </summary>
        public float AlarmLevel;

        /// <summary>
        /// 停電からの復旧時刻
        /// </summary>
        public DateTime PowerRecoveryDate;

        /// <summary>
        /// アラームを一意に判別するための番号
        /// </summary>
        public int AlarmNo;

        /// <summary>
        /// 、波形ＣＨの場合、どのファイルに属してるか
        /// </summary>
        public string WaveFile;

        /// <summary>
        /// 、波形ＣＨの場合、波形のトリガ種別
        /// </summary>
        public ushort WaveTriggerType;

        /// <summary>
        /// 波形ＣＨの場合、どのエリアに属してるか
        /// </summary>
        public int WaveAreaNo;

        /// <summary>
        /// 波形ＣＨの場合、演算値
        /// </summary>
        public float WaveCalcValue;

        /// <summary>
        /// Seeds the floats with FLT_MAX so a value the record did not carry can be told from a
        /// reading. The parser overwrites only Value and AlarmLevel, and only for kinds 23 to 42
        /// and 61 to 66.
        /// </summary>
        public Class2300Alarm()
        {
            this.AlarmLevel = FLT_MAX;
            this.WaveCalcValue = FLT_MAX;
            this.Value = FLT_MAX;
        }

        public int CompareTo(Class2300Alarm other)
        {
            int ret;
            // Integer division of the tick difference truncates toward zero, so alarms less than a
            // second apart count as simultaneous. A 0.9 s gap gives 0 and falls through to
            // AlarmNo; a 1.2 s gap gives 1.
            int size = Math.Sign((this.AlarmDate - other.AlarmDate).Ticks / System.TimeSpan.TicksPerSecond);
            if (size != 0)
            {
                ret = size;
            }
            else
            {
                // The raw difference is returned, not only its sign: AlarmNo 7 against 3 gives 4.
                ret = AlarmNo - other.AlarmNo;
            }
            return ret;
        }

        /// <summary>
        /// Returns null when the array is not exactly 20 bytes, or when the kind byte at offset 16
        /// is below 20, is 22, or matches no case. Callers must check for null.
        /// </summary>
        public static Class2300Alarm GetAlarmDataVer3Format(byte[] Bytes)
        {
            if (Bytes.Length != 20)
            {
                return null;
            }
            int Kind = Bytes[16];
            if (Kind < 20)
            {
                return null;
            }
            var A = new Class2300Alarm();
            // Every accepted kind uses the number and the time at offset 4, so both are read
            // before the switch. The power-down case then moves this time aside.
            A.AlarmDate = GetDateTime(Bytes, 4);
            A.AlarmNo = GetInt32(Bytes, 0, true);
            switch (Kind)
            {
                case 20:
                    {
                        A.AlarmType = Module2300Alarm.Enum2300Alarm.PowerDown;
                        // For kind 20 the time at offset 4 becomes PowerRecoveryDate and the time
                        // at offset 8 becomes AlarmDate, so bytes 8 to 11 hold a time here rather
                        // than a float.
                        A.PowerRecoveryDate = A.AlarmDate;
                        A.AlarmDate = GetDateTime(Bytes, 8);
                        break;
                    }
                case 21:
                    {
                        A.AlarmType = Module2300Alarm.Enum2300Alarm.Trigger;
                        break;
                    }
                case 22:
                    {
                        return null;
                    }
                case 23:
                case 24:
                case 25:
                case 26:
                    {
                        // The top bit of byte 17 is a flag and the low seven bits are the member
                        // index.
                        bool Peek = (Bytes[17] & 0x80) != 0;
                        int Member = Bytes[17] & 0x7f;
                        // Kinds 23 to 26 become enum values 0 to 3, LoOccur to HiRecovery, and the
                        // flag adds 2. For example, kind 23 with the bit set gives 0 + 2 = 2,
                        // HiOccur.
                        Kind -= 23;
                        if (Peek)
                        {
                            Kind += 2;
                        }
                        A.AlarmType = (Module2300Alarm.Enum2300Alarm)Kind;
                        A.AlarmLevel = GetSingle(Bytes, 12);
                        A.Value = GetSingle(Bytes, 8);
                        A.AlarmMemberIndex = Member;
                        break;
                    }
                case 27:
                case 28:
                case 29:
                case 30:
                case 31:
                case 32:
                case 33:
                case 34:
                case 35:
                case 36:
                case 37:
                case 38:
                case 39:
                case 40:
                case 41:
                case 42:
                    {
                        int Member = Bytes[17] & 0x7f;
                        // Subtracting 16 maps kinds 27 to 42 onto values 11 to 26, LoNearOccur
                        // through Predict2Recovery; kind 27 gives 11. The flag bit of byte 17 is
                        // masked off and has no effect here.
                        Kind -= 16;
                        A.AlarmType = (Module2300Alarm.Enum2300Alarm)Kind;
                        A.AlarmLevel = GetSingle(Bytes, 12);
                        A.Value = GetSingle(Bytes, 8);
                        A.AlarmMemberIndex = Member;
                        break;
                    }
                case 61:
                case 62:
                case 63:
                case 64:
                case 65:
                case 66:
                    {
                        int Member = Bytes[17] & 0x7f;
                        // Kinds 61 to 66 minus 30 give 31 to 36, the Demand2354 range that
                        // IsAlarmType2354Demand tests; 61 gives Demand2354Level1.
                        Kind -= 30;
                        A.AlarmType = (Module2300Alarm.Enum2300Alarm)Kind;
                        A.AlarmLevel = GetSingle(Bytes, 12);
                        A.Value = GetSingle(Bytes, 8);
                        A.AlarmMemberIndex = Member;
                        break;
                    }
                default:
                    {
                        return null;
                    }
            }
            return A;
        }

        /// <summary>
        /// Reverses the four bytes of an int, so 0x01020304 becomes 0x04030201. BitConverter reads
        /// in host order, so this swap turns big-endian record fields into their values on a
        /// little-endian host. The masks drop the sign bits that &gt;&gt; copies in.
        /// </summary>
        static int Conv4ByteEndian(int i)
        {
            return ((i << 24) + ((i << 8) & 0xff0000) + ((i >> 8) & 0xff00) + ((i >> 24) & 0xff));
        }

        static DateTime GetDateTime(byte[] Bytes2300, int StartIndex)
        {
            int Time2300 = Conv4ByteEndian(BitConverter.ToInt32(Bytes2300, StartIndex));
            return GetDateTime(Time2300);
        }

        /// <summary>
        /// Converts a count of seconds after the base instant built below into a DateTime; 90 gives
        /// the base plus 1 minute 30 seconds. Other negative values land before the base.
        /// </summary>
        static DateTime GetDateTime(int Time2300)
        {
            DateTime Ret;
            if (Time2300 == -1) // 0xffffffff
            {
                // The all-ones field marks a missing time and maps to DateTime.MinValue instead of
                // one second before the base.
                Ret = DateTime.MinValue;
            }
            else
            {
                var Base = new DateTime(2000, 1, 1, 0, 0, 0);
                Ret = Base.AddSeconds(Time2300);
            }
            return Ret;
        }

        /// <summary>
        /// Reads four bytes at StartIndex and byte-swaps them unless fConv is false.
        /// </summary>
        static int GetInt32(byte[] Bytes2300, int StartIndex, bool fConv = true)
        {
            int Ret;
            int i = BitConverter.ToInt32(Bytes2300, StartIndex);
            {
                if (fConv)
                    Ret = Conv4ByteEndian(i);
                else
                    Ret = i;
            }
            return Ret;
        }

        /// <summary>
        /// Copies the four bytes into a scratch array, reversed when fBigEndian is true, because
        /// BitConverter.ToSingle reads in host order. StartIndex must leave four bytes in the
        /// array; offsets 8 and 12 always do for a 20-byte record.
        /// </summary>
        static float GetSingle(byte[] Bytes, int StartIndex, bool fBigEndian = true)
        {
            var B = new byte[4];
            if (fBigEndian)
            {
                for (int i = 0; i <= 3; i++)
                    B[i] = Bytes[StartIndex + 3 - i];
            }
            else
            {
                for (int i = 0; i <= 3; i++)
                    B[i] = Bytes[StartIndex + i];
            }
            return BitConverter.ToSingle(B, 0);
        }
    }

}

/*
 * Checks how Class2300Alarm.GetAlarmDataVer3Format turns one 20-byte big-endian alarm record into
 * an alarm, how Module2300Alarm maps alarm kinds to their text, and how lists of Class2300Alarm
 * and ClassAlarmData sort. Record builds the input bytes, and each test feeds them to the decoder
 * and then asserts on the decoded fields, the kind text or the list order. Records too short to
 * hold an alarm, and kinds the decoder does not know, must give null rather than throw.
 */
using System;
using System.Collections.Generic;
using Brilavel.SmartSite.Data;
using Xunit;
using A = Brilavel.SmartSite.Data.Module2300Alarm.Enum2300Alarm;

public class Class2300AlarmTests
{
    /// <summary>
    /// The decoder counts record times in seconds from this moment: a date field of 3600 must
    /// decode as Base plus one hour, as PowerDownSwapsDatesAndSharesItsNames asserts.
    /// </summary>
    static readonly DateTime Base = new DateTime(2000, 1, 1);

    // One 20-byte record of a 2354 alarm file (big-endian): number, date, value, level, kind, peak|member.
    static byte[] Record(int kind, int member, float value = 12.5f, float level = 10f)
    {
        // Bytes 18 and 19 stay zero, and bytes 0 to 15 hold the number 7, the time 3600, the value
        // and the level.
        var b = new byte[20];
        // Array.Reverse flips the BitConverter bytes in place before they are copied; on a
        // little-endian machine this gives the big-endian order the record uses.
        void Put(int at, byte[] v) { Array.Reverse(v); v.CopyTo(b, at); }
        Put(0, BitConverter.GetBytes(7));
        Put(4, BitConverter.GetBytes(3600));
        Put(8, BitConverter.GetBytes(value));
        Put(12, BitConverter.GetBytes(level));
        b[16] = (byte)kind;
        b[17] = (byte)member;
        return b;
    }

    /// <summary>
    /// In 0x83 the high bit 0x80 is the peak flag and the low bits give member 3, so
    /// AlarmMemberIndex must be 3 with or without the peak bit.
    /// </summary>
    [Theory]
    // 2300 measurement unit: limit alarms, the peak bit moves a kind two places on.
    [InlineData(24, 0x03, A.LoRecovery, "アラーム復旧")]
    [InlineData(23, 0x83, A.HiOccur, "アラーム発生")]
    [InlineData(33, 0x03, A.HiRapidOccur, "急上昇発生")]
    // 2354 demand monitor.
    [InlineData(61, 0x03, A.Demand2354Level1, "デマンド警報レベル1")]
    [InlineData(66, 0x03, A.Demand2354DemandOver, "デマンド超過")]
    public void ValueAlarmKindAndText(int kind, int peakMember, A expected, string text)
    {
        var a = Class2300Alarm.GetAlarmDataVer3Format(Record(kind, peakMember));
        Assert.Equal(expected, a.AlarmType);
        Assert.Equal(text, Module2300Alarm.Get2300AlarmTypeString(a.AlarmType));
        Assert.Equal(3, a.AlarmMemberIndex);
        Assert.Equal(12.5f, a.Value);
        Assert.Equal(10f, a.AlarmLevel);
        Assert.Equal(7, a.AlarmNo);
        // Only the rows whose kind is 61 or more must be reported as 2354 demand alarms.
        Assert.Equal(kind >= 61, Module2300Alarm.IsAlarmType2354Demand(a.AlarmType));
    }

    [Fact]
    public void PowerDownSwapsDatesAndSharesItsNames()
    {
        // The value field holds the raw bytes of the int 60, not a float. For a power-down alarm
        // the decoder must read it as seconds, giving AlarmDate Base + 60 s, while the date field
        // 3600 becomes PowerRecoveryDate.
        var a = Class2300Alarm.GetAlarmDataVer3Format(Record(20, 0, value: BitConverter.ToSingle(BitConverter.GetBytes(60), 0)));
        // Both asserts pass only if PowerOff and PowerStop are one enum value under two names.
        Assert.Equal(A.PowerOff, a.AlarmType);
        Assert.Equal(A.PowerStop, a.AlarmType);
        Assert.Equal(Base.AddHours(1), a.PowerRecoveryDate);
        Assert.Equal(Base.AddSeconds(60), a.AlarmDate);
        Assert.Equal("停電", Module2300Alarm.Get2300AlarmTypeString(A.TARGET_BASE_UNLOAD));
    }

    [Fact]
    public void AlarmOfAnAllOnesTimeSortsFirst()
    {
        var known = Class2300Alarm.GetAlarmDataVer3Format(Record(21, 0));
        var record = Record(21, 0);
        // Setting bytes 4 to 7 to 0xff fills the time field with all ones, which must decode as
        // DateTime.MinValue.
        for (int i = 4; i < 8; i++) record[i] = 0xff;
        var unknown = Class2300Alarm.GetAlarmDataVer3Format(record);
        var list = new List<Class2300Alarm> { known, unknown };
        list.Sort();
        // MinValue is earlier than any real date, so the unknown alarm sorts ahead of the known
        // one.
        Assert.Equal(DateTime.MinValue, unknown.AlarmDate);
        Assert.Same(unknown, list[0]);
    }

    // An alarm of kind 15 or more and one below it, at the same time and channel: both start orders sort alike.
    [Fact]
    public void AlarmsOfOneTimeAndChannelSortAlikeFromEitherOrder()
    {
        var high = new ClassAlarmData(new ClassAlarmDataItem { AlarmDate = Base, ChNo = 1, AlarmKind = (int)A.LoRapidOccur });
        var low = new ClassAlarmData(new ClassAlarmDataItem { AlarmDate = Base, ChNo = 1, AlarmKind = (int)A.LoOccur });
        var one = new List<ClassAlarmData> { high, low };
        var two = new List<ClassAlarmData> { low, high };
        one.Sort();
        two.Sort();
        // Assert.Equal on two lists compares them item by item, so both sorts must give the same
        // order, not just the same items.
        Assert.Equal(one, two);
    }

    [Fact]
    public void UnknownKindsGiveNoAlarm()
    {
        // Kinds 19 and 22 lie next to the known kinds 20, 21 and 23 but must still give null.
        Assert.Null(Class2300Alarm.GetAlarmDataVer3Format(Record(19, 0)));
        Assert.Null(Class2300Alarm.GetAlarmDataVer3Format(Record(22, 0)));
        // A 19-byte buffer is one byte short of a record and must give null, not an exception.
        Assert.Null(Class2300Alarm.GetAlarmDataVer3Format(new byte[19]));
    }

    [Fact]
    public void TextTableFollowsTheWholeEnum()
    {
        Assert.Equal("メモリフル", Module2300Alarm.Get2300AlarmTypeString(A.MemoryFull));
        Assert.Equal("入力8", Module2300Alarm.Get2300AlarmTypeString(A.input8));
    }
}

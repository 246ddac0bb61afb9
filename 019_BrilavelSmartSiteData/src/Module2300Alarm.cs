/*
 * Defines the alarm and event kinds used across the library, together with a display text for each
 * and two classification helpers. Enum2300Alarm runs densely from LoOccur at 0 upward, and
 * alarmTypeTexts is indexed by that numeric value, so Get2300AlarmTypeString depends on the enum
 * and the array staying in step. Many device-specific names at the end of the enum are aliases
 * that share the value of a base member, so they get the same text and the same answers from every
 * helper. IsAlarmTypeDependentUponMeasValue lists the threshold kinds by value and hands
 * everything else to IsAlarmType2354Demand, which tests a contiguous range of six members.
 */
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
            Demand2354DemandOver,
            // PC側の設定変更情報（ModuleMemberChanged～ModuleNotifyReady の範囲で判定）
            /// <summary>メンバー変更</summary>
            ModuleMemberChanged,
            /// <summary>モジュール設定変更</summary>
            ModuleNotifyReady,
            // 2300計測ユニット
            /// <summary>センサエラー</summary>
            SensorError,
            /// <summary>通信エラー</summary>
            CommError,
            /// <summary>上限1</summary>
            HiLimit1,
            /// <summary>下限1</summary>
            LoLimit1,
            /// <summary>上限2</summary>
            HiLimit2,
            /// <summary>下限2</summary>
            LoLimit2,
            /// <summary>上限予告</summary>
            PreHiLimit,
            /// <summary>下限予告</summary>
            PreLoLimit,
            /// <summary>ロジック1 ON</summary>
            LogicOn1,
            /// <summary>ロジック1 OFF</summary>
            LogicOff1,
            /// <summary>ロジック2 ON</summary>
            LogicOn2,
            /// <summary>ロジック2 OFF</summary>
            LogicOff2,
            /// <summary>ロジック状態0</summary>
            LogicStatus0,
            /// <summary>ロジック状態1</summary>
            LogicStatus1,
            /// <summary>ロジック状態2</summary>
            LogicStatus2,
            /// <summary>ロジック状態3</summary>
            LogicStatus3,
            /// <summary>ロジック状態4</summary>
            LogicStatus4,
            /// <summary>ロジック状態5</summary>
            LogicStatus5,
            /// <summary>ロジック状態6</summary>
            LogicStatus6,
            /// <summary>ロジック状態7</summary>
            LogicStatus7,
            /// <summary>ロジック状態8</summary>
            LogicStatus8,
            /// <summary>ロジック状態9</summary>
            LogicStatus9,
            // ロガー
            /// <summary>上限値</summary>
            HighValue,
            /// <summary>下限値</summary>
            LowValue,
            /// <summary>上上限</summary>
            HighHigh,
            /// <summary>上限</summary>
            Higher,
            /// <summary>下限</summary>
            Lower,
            /// <summary>下下限</summary>
            LowLow,
            /// <summary>電源休止</summary>
            SupplyRest,
            /// <summary>赤外線通信遅延</summary>
            DelayAccessIR,
            /// <summary>起動時通信遅延</summary>
            DelayAccessBOOT,
            /// <summary>メモリフル</summary>
            MemoryFull,
            /// <summary>積算ホールド要求</summary>
            IntegHoldRequest,
            /// <summary>積算停止</summary>
            IntegStop,
            /// <summary>時刻積算開始</summary>
            StartIntegTime,
            /// <summary>時刻積算停止</summary>
            StopIntegTime,
            /// <summary>外部入力積算開始</summary>
            StartIntegExternalInput,
            /// <summary>外部入力積算停止</summary>
            StopIntegExternalInput,
            /// <summary>通信積算開始</summary>
            StartIntegComm,
            /// <summary>通信積算停止</summary>
            StopIntegComm,
            /// <summary>時刻積算再開</summary>
            ResumeIntegTime,
            /// <summary>外部入力積算再開</summary>
            ResumeIntegExternalInput,
            /// <summary>通信積算再開</summary>
            ResumeIntegComm,
            /// <summary>積算パターン切替</summary>
            SwitchOverIntegPattern,
            /// <summary>DCオフセット</summary>
            DCOffset,
            // 電力アナライザ
            /// <summary>相検出</summary>
            xPhaseOn,
            /// <summary>端子積算超過</summary>
            Terminal_Integ_Over,
            /// <summary>重み減衰</summary>
            Weight_Attenuation,
            /// <summary>重み超過</summary>
            Weight_Over,
            /// <summary>時間減衰</summary>
            Time_Attenuation,
            /// <summary>時間超過</summary>
            Time_Over,
            /// <summary>重み時間超過</summary>
            Weight_Time_Over,
            /// <summary>重み時間未満</summary>
            Weight_Time_Under,
            /// <summary>デジタル積算超過</summary>
            Digital_Integ_Over,
            /// <summary>デジタル積算未満</summary>
            Digital_Integ_Under,
            /// <summary>デジタル重み超過</summary>
            Digital_Weight_Over,
            /// <summary>デジタル重み未満</summary>
            Digital_Weight_Under,
            /// <summary>デジタル時間超過</summary>
            Digital_Time_Over,
            /// <summary>デジタル時間未満</summary>
            Digital_Time_Under,
            /// <summary>デジタル上限</summary>
            DigitalOver,
            /// <summary>デジタル下限</summary>
            DigitalUnder,
            /// <summary>最終演算上限</summary>
            FinalCalcOver,
            /// <summary>最終演算下限</summary>
            FinalCalcUnder,
            /// <summary>RCF上限</summary>
            RCFOver,
            /// <summary>RCF下限</summary>
            RCFUnder,
            /// <summary>波形ピーク</summary>
            WavePeak,
            // 電力ロガー
            /// <summary>警報500</summary>
            FUNC500_ALARM,
            /// <summary>変化量上限</summary>
            DELTA_HI_ALARM,
            /// <summary>変化量下限</summary>
            DELTA_LO_ALARM,
            /// <summary>警報503</summary>
            FUNC503_ALARM,
            /// <summary>2段上限</summary>
            DUAL_H_ALARM,
            /// <summary>2段下限</summary>
            DUAL_L_ALARM,
            /// <summary>静的警報1</summary>
            STATIC_ALARM,
            /// <summary>静的警報2</summary>
            STATIC2_ALARM,
            /// <summary>静的警報3</summary>
            STATIC3_ALARM,
            /// <summary>静的警報4</summary>
            STATIC4_ALARM,
            /// <summary>力率警報</summary>
            PF_ALARM,
            /// <summary>周波数警報</summary>
            FREQ_ALARM,
            /// <summary>電圧THD警報</summary>
            V_THD_ALARM,
            /// <summary>電流THD警報</summary>
            I_THD_ALARM,
            /// <summary>電圧基本波警報</summary>
            V_First_ALARM,
            /// <summary>電流基本波警報</summary>
            I_First_ALARM,
            /// <summary>電力警報</summary>
            POWER_F_ALARM,
            /// <summary>相回転不一致</summary>
            P_Phase_Rotaionr_UNMATCH,
            /// <summary>波形ファイル上書き</summary>
            PC_WaveDownLoadFile_OverWrite,
            /// <summary>手動マーク</summary>
            ManualCharMarkAdded,
            // レコーダ
            /// <summary>使用しない</summary>
            Unneeded,
            /// <summary>ロジックLO ON</summary>
            LogicLoAlarmON,
            /// <summary>ロジックLO OFF</summary>
            LogicLoAlarmOFF,
            /// <summary>和警報ON</summary>
            SumAlarmON,
            /// <summary>和警報OFF</summary>
            SumAlarmOFF,
            /// <summary>周波数警報ON</summary>
            FreqAlarmON,
            /// <summary>周波数警報OFF</summary>
            FreqAlarmOFF,
            /// <summary>WF11警報ON</summary>
            WF11AlarmOn,
            /// <summary>WF11警報OFF</summary>
            WF11AlarmOff,
            /// <summary>WF22警報ON</summary>
            WF22AlarmOn,
            /// <summary>WF22警報OFF</summary>
            WF22AlarmOff,
            /// <summary>WF75警報ON</summary>
            WF75AlarmOn,
            /// <summary>WF75警報OFF</summary>
            WF75AlarmOff,
            /// <summary>HV警報ON</summary>
            HvAlarmON,
            /// <summary>HV警報OFF</summary>
            HvAlarmOFF,
            /// <summary>LH警報ON</summary>
            LHAlarmON,
            /// <summary>LH警報OFF</summary>
            LHAlarmOFF,
            /// <summary>内部警報上限</summary>
            InternalAlarmHi,
            /// <summary>内部警報下限</summary>
            InternalAlarmLo,
            /// <summary>判定警報上限</summary>
            EvaluationAlarmHi,
            /// <summary>判定警報下限</summary>
            EvaluationAlarmLo,
            /// <summary>和警報</summary>
            SumAlarms,
            /// <summary>周波数下限警報</summary>
            FreqAlarmL,
            // 2354で記録した計測器
            /// <summary>判定警報</summary>
            EvaAlarm,
            /// <summary>ホールド上限</summary>
            Hold_Abstract_H,
            /// <summary>ホールド下限</summary>
            Hold_Abstract_L,
            /// <summary>上限</summary>
            Upper,
            /// <summary>上限2</summary>
            Upper2,
            /// <summary>下限2</summary>
            Lower2,
            /// <summary>電力上限</summary>
            Watt_H,
            /// <summary>電力下限</summary>
            Watt_L,
            /// <summary>電力上限2</summary>
            Watt_H2,
            /// <summary>電力下限2</summary>
            Watt_L2,
            /// <summary>速度上限1</summary>
            Velocity_H1,
            /// <summary>速度上限2</summary>
            Velocity_H2,
            /// <summary>速度下限1</summary>
            Velocity_L1,
            /// <summary>速度下限2</summary>
            Velocity_L2,
            /// <summary>入力1</summary>
            input1,
            /// <summary>入力2</summary>
            input2,
            /// <summary>入力3</summary>
            input3,
            /// <summary>入力4</summary>
            input4,
            /// <summary>入力5</summary>
            input5,
            /// <summary>入力6</summary>
            input6,
            /// <summary>入力7</summary>
            input7,
            /// <summary>入力8</summary>
            input8,
            // 停電（機種ごとの名前。Class235x.GetAlarmData が PowerOff とする、メンバーのない記録）
            PowerOff = PowerDown,
            /// <summary>
            /// These names all equal PowerDown, which is 7. Because they share that value, two of
            /// them cannot appear as separate case labels in one switch, and ToString on the value
            /// may return any of the names that share it.
            /// </summary>
            PowerStop = PowerDown,
            PowerRecovery = PowerDown,
            PowerOffRecovery = PowerDown,
            /// <summary>
            /// Lookup is by value, so Get2300AlarmTypeString returns the PowerDown text for
            /// CommuError as well.
            /// </summary>
            CommuError = PowerDown,
            /// <summary>
            /// PlotType also maps these names to EnumPlotType.PowerDown, since it switches on the
            /// value 7.
            /// </summary>
            TARGET_BASE_UNLOAD = PowerDown,
            // デジタル入力（状態警報）
            IO_ON = IoOn,
            /// <summary>
            /// IO_ON and IO_OFF equal 4 and 5, so IsAlarmTypeDependentUponMeasValue returns false
            /// for them, just as for IoOn and IoOff.
            /// </summary>
            IO_OFF = IoOff,
            /// <summary>
            /// StatusAlarmOccur and StatusAlarmRecovery plot as Occur and Recovery in PlotType,
            /// because that switch matches the values of IoOn and IoOff.
            /// </summary>
            StatusAlarmOccur = IoOn,
            StatusAlarmRecovery = IoOff,
            // 上下限（機種共通の発生／復旧）
            LoAlarmOccur = LoOccur,
            /// <summary>
            /// These names equal 0 to 3, so IsAlarmTypeDependentUponMeasValue returns true for them
            /// and they share the texts of the base members.
            /// </summary>
            LoAlarmRecovery = LoRecovery,
            HiAlarmOccur = HiOccur,
            HiAlarmRecovery = HiRecovery,
            // 波形トリガ
            WaveTriggered = Trigger,
            /// <summary>
            /// A member without an initializer takes the previous value plus one. A plain member
            /// added after this alias would therefore be Trigger + 1 = 7, the same as PowerDown.
            /// New independent members go before the alias block, each with a text at the matching
            /// array position.
            /// </summary>
            WaveAlarm = Trigger
        }

        /// <summary>
        /// Display texts indexed by enum value: entry 0 belongs to LoOccur, entry 1 to LoRecovery,
        /// and so on. Adding an enum member without a text at the same position shifts every later
        /// text by one. Comment (-1), or any value past the last entry, has no text, and the lookup
        /// throws for it.
        /// </summary>
        private static string[] alarmTypeTexts = new string[] {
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
            "デマンド超過",       // Enum2300Alarm.Demand2354DemandOver
            "メンバー変更", // Enum2300Alarm.ModuleMemberChanged
            "モジュール設定変更", // Enum2300Alarm.ModuleNotifyReady
            "センサエラー", // Enum2300Alarm.SensorError
            "通信エラー",  // Enum2300Alarm.CommError
            "上限1",      // Enum2300Alarm.HiLimit1
            "下限1",      // Enum2300Alarm.LoLimit1
            "上限2",      // Enum2300Alarm.HiLimit2
            "下限2",      // Enum2300Alarm.LoLimit2
            "上限予告",    // Enum2300Alarm.PreHiLimit
            "下限予告",    // Enum2300Alarm.PreLoLimit
            "ロジック1 ON", // Enum2300Alarm.LogicOn1
            "ロジック1 OFF", // Enum2300Alarm.LogicOff1
            "ロジック2 ON", // Enum2300Alarm.LogicOn2
            "ロジック2 OFF", // Enum2300Alarm.LogicOff2
            "ロジック状態0", // Enum2300Alarm.LogicStatus0
            "ロジック状態1", // Enum2300Alarm.LogicStatus1
            "ロジック状態2", // Enum2300Alarm.LogicStatus2
            "ロジック状態3", // Enum2300Alarm.LogicStatus3
            "ロジック状態4", // Enum2300Alarm.LogicStatus4
            "ロジック状態5", // Enum2300Alarm.LogicStatus5
            "ロジック状態6", // Enum2300Alarm.LogicStatus6
            "ロジック状態7", // Enum2300Alarm.LogicStatus7
            "ロジック状態8", // Enum2300Alarm.LogicStatus8
            "ロジック状態9", // Enum2300Alarm.LogicStatus9
            "上限値",      // Enum2300Alarm.HighValue
            "下限値",      // Enum2300Alarm.LowValue
            "上上限",      // Enum2300Alarm.HighHigh
            "上限",        // Enum2300Alarm.Higher
            "下限",        // Enum2300Alarm.Lower
            "下下限",      // Enum2300Alarm.LowLow
            "電源休止",    // Enum2300Alarm.SupplyRest
            "赤外線通信遅延", // Enum2300Alarm.DelayAccessIR
            "起動時通信遅延", // Enum2300Alarm.DelayAccessBOOT
            "メモリフル",  // Enum2300Alarm.MemoryFull
            "積算ホールド要求", // Enum2300Alarm.IntegHoldRequest
            "積算停止",    // Enum2300Alarm.IntegStop
            "時刻積算開始", // Enum2300Alarm.StartIntegTime
            "時刻積算停止", // Enum2300Alarm.StopIntegTime
            "外部入力積算開始", // Enum2300Alarm.StartIntegExternalInput
            "外部入力積算停止", // Enum2300Alarm.StopIntegExternalInput
            "通信積算開始", // Enum2300Alarm.StartIntegComm
            "通信積算停止", // Enum2300Alarm.StopIntegComm
            "時刻積算再開", // Enum2300Alarm.ResumeIntegTime
            "外部入力積算再開", // Enum2300Alarm.ResumeIntegExternalInput
            "通信積算再開", // Enum2300Alarm.ResumeIntegComm
            "積算パターン切替", // Enum2300Alarm.SwitchOverIntegPattern
            "DCオフセット", // Enum2300Alarm.DCOffset
            "相検出",      // Enum2300Alarm.xPhaseOn
            "端子積算超過", // Enum2300Alarm.Terminal_Integ_Over
            "重み減衰",    // Enum2300Alarm.Weight_Attenuation
            "重み超過",    // Enum2300Alarm.Weight_Over
            "時間減衰",    // Enum2300Alarm.Time_Attenuation
            "時間超過",    // Enum2300Alarm.Time_Over
            "重み時間超過", // Enum2300Alarm.Weight_Time_Over
            "重み時間未満", // Enum2300Alarm.Weight_Time_Under
            "デジタル積算超過", // Enum2300Alarm.Digital_Integ_Over
            "デジタル積算未満", // Enum2300Alarm.Digital_Integ_Under
            "デジタル重み超過", // Enum2300Alarm.Digital_Weight_Over
            "デジタル重み未満", // Enum2300Alarm.Digital_Weight_Under
            "デジタル時間超過", // Enum2300Alarm.Digital_Time_Over
            "デジタル時間未満", // Enum2300Alarm.Digital_Time_Under
            "デジタル上限", // Enum2300Alarm.DigitalOver
            "デジタル下限", // Enum2300Alarm.DigitalUnder
            "最終演算上限", // Enum2300Alarm.FinalCalcOver
            "最終演算下限", // Enum2300Alarm.FinalCalcUnder
            "RCF上限",  // Enum2300Alarm.RCFOver
            "RCF下限",  // Enum2300Alarm.RCFUnder
            "波形ピーク",  // Enum2300Alarm.WavePeak
            "警報500",  // Enum2300Alarm.FUNC500_ALARM
            "変化量上限",  // Enum2300Alarm.DELTA_HI_ALARM
            "変化量下限",  // Enum2300Alarm.DELTA_LO_ALARM
            "警報503",  // Enum2300Alarm.FUNC503_ALARM
            "2段上限",    // Enum2300Alarm.DUAL_H_ALARM
            "2段下限",    // Enum2300Alarm.DUAL_L_ALARM
            "静的警報1",  // Enum2300Alarm.STATIC_ALARM
            "静的警報2",  // Enum2300Alarm.STATIC2_ALARM
            "静的警報3",  // Enum2300Alarm.STATIC3_ALARM
            "静的警報4",  // Enum2300Alarm.STATIC4_ALARM
            "力率警報",    // Enum2300Alarm.PF_ALARM
            "周波数警報",  // Enum2300Alarm.FREQ_ALARM
            "電圧THD警報", // Enum2300Alarm.V_THD_ALARM
            "電流THD警報", // Enum2300Alarm.I_THD_ALARM
            "電圧基本波警報", // Enum2300Alarm.V_First_ALARM
            "電流基本波警報", // Enum2300Alarm.I_First_ALARM
            "電力警報",    // Enum2300Alarm.POWER_F_ALARM
            "相回転不一致", // Enum2300Alarm.P_Phase_Rotaionr_UNMATCH
            "波形ファイル上書き", // Enum2300Alarm.PC_WaveDownLoadFile_OverWrite
            "手動マーク",  // Enum2300Alarm.ManualCharMarkAdded
            "",            // Enum2300Alarm.Unneeded
            "ロジックLO ON", // Enum2300Alarm.LogicLoAlarmON
            "ロジックLO OFF", // Enum2300Alarm.LogicLoAlarmOFF
            "和警報ON",  // Enum2300Alarm.SumAlarmON
            "和警報OFF", // Enum2300Alarm.SumAlarmOFF
            "周波数警報ON", // Enum2300Alarm.FreqAlarmON
            "周波数警報OFF", // Enum2300Alarm.FreqAlarmOFF
            "WF11警報ON", // Enum2300Alarm.WF11AlarmOn
            "WF11警報OFF", // Enum2300Alarm.WF11AlarmOff
            "WF22警報ON", // Enum2300Alarm.WF22AlarmOn
            "WF22警報OFF", // Enum2300Alarm.WF22AlarmOff
            "WF75警報ON", // Enum2300Alarm.WF75AlarmOn
            "WF75警報OFF", // Enum2300Alarm.WF75AlarmOff
            "HV警報ON", // Enum2300Alarm.HvAlarmON
            "HV警報OFF", // Enum2300Alarm.HvAlarmOFF
            "LH警報ON", // Enum2300Alarm.LHAlarmON
            "LH警報OFF", // Enum2300Alarm.LHAlarmOFF
            "内部警報上限", // Enum2300Alarm.InternalAlarmHi
            "内部警報下限", // Enum2300Alarm.InternalAlarmLo
            "判定警報上限", // Enum2300Alarm.EvaluationAlarmHi
            "判定警報下限", // Enum2300Alarm.EvaluationAlarmLo
            "和警報",      // Enum2300Alarm.SumAlarms
            "周波数下限警報", // Enum2300Alarm.FreqAlarmL
            "判定警報",    // Enum2300Alarm.EvaAlarm
            "ホールド上限", // Enum2300Alarm.Hold_Abstract_H
            "ホールド下限", // Enum2300Alarm.Hold_Abstract_L
            "上限",        // Enum2300Alarm.Upper
            "上限2",      // Enum2300Alarm.Upper2
            "下限2",      // Enum2300Alarm.Lower2
            "電力上限",    // Enum2300Alarm.Watt_H
            "電力下限",    // Enum2300Alarm.Watt_L
            "電力上限2",  // Enum2300Alarm.Watt_H2
            "電力下限2",  // Enum2300Alarm.Watt_L2
            "速度上限1",  // Enum2300Alarm.Velocity_H1
            "速度上限2",  // Enum2300Alarm.Velocity_H2
            "速度下限1",  // Enum2300Alarm.Velocity_L1
            "速度下限2",  // Enum2300Alarm.Velocity_L2
            "入力1",      // Enum2300Alarm.input1
            "入力2",      // Enum2300Alarm.input2
            "入力3",      // Enum2300Alarm.input3
            "入力4",      // Enum2300Alarm.input4
            "入力5",      // Enum2300Alarm.input5
            "入力6",      // Enum2300Alarm.input6
            "入力7",      // Enum2300Alarm.input7
            "入力8",      // Enum2300Alarm.input8
        };

        /// <summary>
        /// Returns the text at the numeric value of AlarmType. Aliases return the text of the
        /// member they equal, so HiAlarmOccur gives the HiOccur text.
        /// </summary>
        public static string Get2300AlarmTypeString(Enum2300Alarm AlarmType)
        {
            // Returned unchanged when the lookup fails.
            string ret = "";

            // Only the array index inside the try can throw.
            try
            {
                // An index below zero or past the end throws IndexOutOfRangeException, which the
                // catch absorbs, so Comment (-1) yields the initial value of ret.
                ret = alarmTypeTexts[(int)AlarmType];
            }

            catch (System.Exception ex)
            {
                // Records the exception in the Visual Basic Err state and clears it at once, so
                // neither the exception nor Err reaches the caller.
                ProjectData.SetProjectError(ex);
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
            // The listed cases cover values 0 to 3 and 11 to 26. IoOn, IoOff, Trigger, PowerDown,
            // the NotUse and Cnt kinds, and everything from 31 upward fall to the default.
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
                    // Aliases match by value, so LoAlarmOccur, which equals LoOccur, also returns
                    // true here.
                    ret = true;
                    break;
                default:
                    // In the default, only 31 to 36 return true. IoOn (4) returns false, while
                    // Demand2354Recovery (35) returns true.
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
            // Relies on Demand2354Level1 through Demand2354DemandOver being contiguous, values 31
            // to 36. A member inserted between them would fall inside the range and be treated as
            // a demand alarm, both here and in the sort in ClassAlarmData.
            return (Enum2300Alarm.Demand2354Level1 <= (AlarmType)) && ((AlarmType) <= Enum2300Alarm.Demand2354DemandOver);
        }
    }
}

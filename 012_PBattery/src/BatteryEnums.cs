namespace PBattery
{
    // Enums of the battery tester plug-in. Values follow the device's bit fields and the
    // lists in BatteryConst that are indexed by them; 003 uses the second names (aliases).

    /// <summary>Memory units of the device (I, K, M and O are not used).</summary>
    public enum EMemUnit { A, B, C, D, E, F, G, H, J, L, N, P }

    /// <summary>Resistance range (BT3554).</summary>
    public enum EBRangeR
    {
        mohm_3, mohm_30, mohm_300, ohm_3,
    }

    /// <summary>Resistance range (3554).</summary>
    public enum EBRangeR_3554 { mohm_3, mohm_30, mohm_300, ohm_3 }

    /// <summary>Voltage range (BT3554).</summary>
    public enum EBRangeV { V_6, V_60 }

    /// <summary>Voltage range (3554).</summary>
    public enum EBRangeV_3554 { V_6, V_60 }

    /// <summary>Temperature unit (BT3554).</summary>
    public enum EBUnitT { degC, degF, Cels = degC, Fahr = degF }

    /// <summary>Temperature unit (3554).</summary>
    public enum EBUnitT_3554 { degC, degF }

    /// <summary>Judgement (BT3554): the order of BatteryConst.Judge_String_List.</summary>
    public enum EBJudge { None, Pass, Warning, Fail, Warn = Warning }

    /// <summary>Judgement (3554): the order of BatteryConst.Judge_String_List_3554.</summary>
    public enum EBJudge_3554 { None, Pass, Fail, Warning }

    /// <summary>Resistance error codes (BT3554).</summary>
    public enum EErrorR { C, CP, P, P_OVER, Over = P_OVER }

    /// <summary>Voltage error codes (BT3554).</summary>
    public enum EErrorV { P, P_OVER, N_OVER, High = P_OVER, Low = N_OVER }

    /// <summary>Temperature error codes (BT3554).</summary>
    public enum EErrorT { NO_SENSOR, P_OVER, N_OVER }

    /// <summary>Resistance error codes (3554).</summary>
    public enum EErrorR_3554 { C, CP, P, P_OVER }

    /// <summary>Voltage error codes (3554).</summary>
    public enum EErrorV_3554 { P, P_OVER, N_OVER }

    /// <summary>Temperature error codes (3554).</summary>
    public enum EErrorT_3554 { NO_SENSOR, P_OVER, N_OVER }

    /// <summary>Measured parameters and judgement colours.</summary>
    public enum EBParameter
    {
        _R, _V, _T, _WarnR, _FailR, _WarnV,
        R = _R, V = _V, T = _T, Warn = _WarnR, Fail = _FailR,
    }

    /// <summary>Contents the plug-in handles.</summary>
    public enum EBSupport { Battery }

    /// <summary>Instrument families.</summary>
    public enum EBInstrumentType { _BT3554, _3554 }

    /// <summary>Menu items of the import and device-setting forms.</summary>
    public enum EPMenuID { ImportMemory, SetClock, DeleteData, ImportThresh, ManageThresh_A, ManageThresh_B }

    /// <summary>Measurement frequency shift: the order of BatteryConst.Freq_Shift_String_List.</summary>
    public enum EFreqShift { Off, Plus50Hz, Minus50Hz }

    /// <summary>Destination of a memory import.</summary>
    public enum EImportType { DEV_DB, DEV_CSV }

    /// <summary>Outcome of an import.</summary>
    public enum EImportResult { Success, Failure, Cancel }

    /// <summary>Source of a threshold import.</summary>
    public enum EThreshImportType { DEV_DB, FILES_DB }
}

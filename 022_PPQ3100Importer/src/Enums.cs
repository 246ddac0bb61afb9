namespace PPQ3100Importer
{
    /// <summary>記録メディア</summary>
    public enum EMEDIA
    {
        SDCard,
        Flash,
    }

    /// <summary>計測(記録)状態</summary>
    public enum EMEAS_STATE
    {
        STOP,
        WAIT,
        RUN,
    }

    /// <summary>インポート結果</summary>
    public enum EResult
    {
        Success,
        Failure,
        Cancel,
    }

    /// <summary>PQ3100のファイル種別 (拡張子で決まる)</summary>
    public enum EFILE_KIND
    {
        FOLDER,
        FILE_VER,
        FILE_BMP,
        FILE_ITV,
        FILE_SET,
        FILE_EVL,
        FILE_EVT,
        FILE_WDU,
        FILE_STA,
        FILE_ETC,
    }

    /// <summary>SDカード挿入状態</summary>
    public enum ESDExist
    {
        OFF,
        ON,
    }
}

/*
 * Holds the usage-log file names and the header name used when the log is sent. The target and the
 * key are read from user settings each time they are accessed, so a changed setting is used on the
 * next read.
 */
namespace MonitoringLibrary.XAccess
{
    /// <summary>
    /// 使用状況ログの定数
    /// </summary>
    public static class Constant
    {
        public const string LOG_FILENAME = "log.json";
        public const string LOG_DEVICE_FILENAME = "log_device.json";
        public const string LOG_DATA_FILENAME = "log_data.json";
        public const string LOG_OPERATION_FILENAME = "log_operation.json";

        /// <summary>
        /// 使用状況ログの送信先(設定 HdmsUrl)
        /// </summary>
        public static string HDMS_URL
        {
            // This is not a const: it returns the current HdmsUrl setting on every access.
            get { return Properties.Settings.Default.HdmsUrl; }
        }

        public const string HEADER_KEY_HDMS_APIKEY = "X-API-KEY";

        /// <summary>
        /// 送信先のAPIキー(設定 HdmsApiKey)
        /// </summary>
        public static string HDMS_APIKEY
        {
            // It is read on every access, like HDMS_URL.
            get { return Properties.Settings.Default.HdmsApiKey; }
        }
    }
}

/*
 * Holds one persisted flag, IsStopInstruments, and loads or saves it as JSON in
 * logging_settings.json under the user application data folder. Load never throws and never
 * returns null. A file that is missing, empty or unreadable, or that deserializes to another type,
 * gives a fresh instance with the flag false. Save swallows every exception, so a failed write
 * goes unnoticed by the caller.
 */
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;

namespace MonitoringLibrary.XAccess
{
    [DataContract]
    public class LoggingSettings
    {
        /// <summary>
        /// DataContractJsonSerializer creates instances without running constructors or field
        /// initializers. A loaded file that lacks the member therefore leaves the flag at the bool
        /// default, false, which matches this initializer.
        /// </summary>
        private bool mIsStopInstruments = false;

        public LoggingSettings() { }

        [DataMember]
        public bool IsStopInstruments
        {
            get => mIsStopInstruments;
            set => mIsStopInstruments = value;
        }

        /// <summary>
        /// Runs after each deserialization, but its body is empty, so no values are adjusted or
        /// defaulted here.
        /// </summary>
        [OnDeserialized]
        public void OnDeserialized(StreamingContext context)
        {
        }

        public static LoggingSettings Load()
        {
            try
            {
                LoggingSettings settings = new LoggingSettings();
                var jsonStr = "";
                var filePath = Path.Combine(SSUSetting.UserAppDataPath, "logging_settings.json");
                if (!File.Exists(filePath)) return new LoggingSettings();
                using (StreamReader sr = new StreamReader(filePath, Encoding.UTF8))
                {
                    jsonStr = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(jsonStr)) return new LoggingSettings();

                using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(jsonStr)))
                {
                    DataContractJsonSerializer serializer =
                        new DataContractJsonSerializer(typeof(LoggingSettings));
                    settings = serializer.ReadObject(ms) as LoggingSettings;
                    if (settings == null) return new LoggingSettings();
                }

                return settings;
            }
            catch
            {
                return new LoggingSettings();
            }
        }

        public static void Save(LoggingSettings settings)
        {
            try
            {
                DataContractJsonSerializer serializer =
                    new DataContractJsonSerializer(typeof(LoggingSettings));
                var str = "";
                var filePath = Path.Combine(SSUSetting.UserAppDataPath, "logging_settings.json");

                using (MemoryStream ms = new MemoryStream())
                {
                    serializer.WriteObject(ms, settings);
                    str = Encoding.UTF8.GetString(ms.ToArray());
                }

                // An empty serialization result leaves any existing file as it is instead of
                // truncating it.
                if (!string.IsNullOrEmpty(str))
                {
                    using (StreamWriter sw = new StreamWriter(filePath, false))
                    {
                        sw.Write(str);
                    }
                }
            }
            catch
            {
            }
        }
    }
}

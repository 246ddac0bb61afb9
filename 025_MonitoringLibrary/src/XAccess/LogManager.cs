/*
 * Keeps an in-memory log container of device, data-count and operation-count summaries. It saves
 * each summary to its own JSON file under the common application data folder, and it can post the
 * whole container as JSON to a web endpoint. The Save methods turn caller dictionaries into model
 * lists and overwrite their file. Load reads the three files back into mLog.Log and uses an empty
 * list for any file that is missing, empty or unreadable. Upload serializes mLog through
 * GetJsonStr, so Load or an assignment to _Log must come first for stored summaries to be sent.
 * ClearSummary resets the lists in memory only.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.Serialization.Json;
using System.IO;
using System.Net;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Model.Log;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace MonitoringLibrary.XAccess
{
    public class LogManager
    {
        /// <summary>
        /// ログ情報を取得/設定するプロパティ
        /// </summary>
        public LogContainer _Log
        {
            get { return mLog; }
            set { mLog = value; }
        }

        /// <summary>
        /// Shared state for the whole class: Load fills its Log lists, ClearSummary replaces them,
        /// GetJsonStr serializes it for Upload, and TryLoad swaps in a deserialized container.
        /// </summary>
        private LogContainer mLog;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public LogManager(string appVersion)
        {
            // Starts with a fresh container, so Upload can run even before Load and sends whatever
            // this new container holds.
            mLog = new LogContainer(appVersion);
        }

        /// <summary>
        /// ログの情報を読込む
        /// </summary>
        public void Load()
        {
            // ログファイルの読込
            List<LogDevice> logDevices;
            // A TryLoad* method can return a null list when ReadObject yields an object of another
            // type, so this fallback is what keeps each list non-null after Load.
            if (!TryLoadDevice(out logDevices))
            {
                logDevices = new List<LogDevice>();
            }
            mLog.Log.LogDevices = logDevices;

            // Each file is read on its own, so a corrupt device file still lets the data and
            // operation files load.
            List<LogData> logData;
            if (!TryLoadData(out logData))
            {
                logData = new List<LogData>();
            }
            mLog.Log.LogDataSummary = logData;

            List<LogOperation> logOperation;
            if (!TryLoadOperation(out logOperation))
            {
                logOperation = new List<LogOperation>();
            }
            mLog.Log.LogOperationSummary = logOperation;
        }

        /// <summary>
        /// ログ情報のクリア
        /// </summary>
        public void ClearSummary()
        {
            // Returns quietly when there is nothing to clear. Assigning new lists instead of
            // calling Clear means a list a caller already took through _Log keeps its old items.
            if (mLog == null) { return; }
            if (mLog.Log == null) { return; }
            mLog.Log.LogDevices = new List<LogDevice>();
            mLog.Log.LogDataSummary = new List<LogData>();
            mLog.Log.LogOperationSummary = new List<LogOperation>();

        }

        /// <summary>
        /// ログ情報のアップロード
        /// </summary>
        public bool Upload()
        {
            // Stays false on every early return and in the catch; only reaching the end of the try
            // block sets it to true.
            bool result = false;
            try
            {
                if (mLog == null) { return result; }
                // GetJsonStr returns an empty string when serialization throws, and that counts as
                // a failure here, so no empty body is posted.
                string jsonString = GetJsonStr();
                if (String.IsNullOrEmpty(jsonString)) { return result; }

                // The WebClient is disposed after its single request. UTF8 sets how the JSON
                // string is encoded for the request body and how the response is decoded.
                using (WebClient wc = new WebClient())
                {
                    wc.Encoding = Encoding.UTF8;
                    wc.Headers.Add("Content-Type", "application/json");
                    //APIキー対応
                    wc.Headers.Add(Constant.HEADER_KEY_HDMS_APIKEY, Constant.HDMS_APIKEY);
                    // UploadString sends a POST and throws a WebException on network errors or
                    // error HTTP status codes. The catch below turns any such exception into
                    // false.
                    string retString = wc.UploadString(Constant.HDMS_URL, jsonString);
                    // A call that succeeds but returns an empty body is also treated as a failure;
                    // the response text is not examined beyond that.
                    if (String.IsNullOrEmpty(retString))
                    {
                        return result;
                    }
                }
            }
            catch
            {
                return result;
            }

            result = true;
            return result;

        }

        /// <summary>
        /// Overwrites the device file with a JSON array built from the given dictionaries. Null or
        /// empty input writes an empty file, which TryLoadDevice later reports as not loaded, so
        /// Load falls back to an empty list.
        /// </summary>
        public void SaveDevice(List<Dictionary<string, string>> devices)
        {
            string jsonString = "";
            string filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_DEVICE_FILENAME);
            if ((devices != null) && (devices.Count != 0))
            {
                List<LogDevice> list = new List<LogDevice>();
                foreach (var device in devices)
                {
                    // Missing keys become empty strings, never null. Hyphens in the address become
                    // colons, so "a-b-c" is stored as "a:b:c", and a null or empty address becomes
                    // "".
                    list.Add(new LogDevice
                    {
                        Model = device.ContainsKey("model") ? device["model"] : "",
                        Address = device.ContainsKey("address") ? (string.IsNullOrEmpty(device["address"]) ? "" : device["address"].Replace("-", ":")) : "",
                        Maker = device.ContainsKey("maker") ? device["maker"] : "",
                        Instrument = device.ContainsKey("instrument") ? device["instrument"] : "",
                        Type = device.ContainsKey("type") ? device["type"] : "",
                        Serial = device.ContainsKey("serial") ? device["serial"] : "",
                        Version = device.ContainsKey("version") ? device["version"] : "",
                    });
                }

                // If serialization throws, GetJsonStrDevice returns "" and the file below is still
                // overwritten with empty content.
                jsonString = GetJsonStrDevice(list);
            }

            // The false argument means overwrite rather than append, so every call replaces the
            // whole file.
            using (StreamWriter sw = new StreamWriter(filePath, false))
            {
                sw.Write(jsonString);
            }

        }

        /// <summary>
        /// Each dictionary entry becomes one LogData whose Count is the long's decimal text, so an
        /// entry "x" with 42 is saved as Type "x", Count "42". Items follow the dictionary's
        /// enumeration order. Null or empty input overwrites the file with empty content.
        /// </summary>
        public void SaveData(Dictionary<string, long> dataSummary)
        {
            string jsonString = "";
            string filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_DATA_FILENAME);
            if ((dataSummary != null) && (dataSummary.Count != 0))
            {
                List<LogData> list = new List<LogData>();
                foreach (var key in dataSummary.Keys.ToList())
                {
                    list.Add(new LogData
                    {
                        Type = key,
                        Count = dataSummary[key].ToString(),
                    });
                }

                jsonString = GetJsonStrData(list);
            }

            using (StreamWriter sw = new StreamWriter(filePath, false))
            {
                sw.Write(jsonString);
            }
        }

        /// <summary>
        /// Does the same conversion as SaveData but into LogOperation items and the operation file,
        /// so the two kinds of count are stored and reloaded separately.
        /// </summary>
        public void SaveOperation(Dictionary<string, long> operationSummery)
        {
            string jsonString = "";
            string filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_OPERATION_FILENAME);
            if ((operationSummery != null) && (operationSummery.Count != 0))
            {
                List<LogOperation> list = new List<LogOperation>();
                foreach (var key in operationSummery.Keys.ToList())
                {
                    list.Add(new LogOperation
                    {
                        Type = key,
                        Count = operationSummery[key].ToString(),
                    });
                }
                jsonString = GetJsonStrOperation(list);
            }

            using (StreamWriter sw = new StreamWriter(filePath, false))
            {
                sw.Write(jsonString);
            }
        }

        /// <summary>
        /// ログの文字列を取得
        /// </summary>
        /// <returns>ログ情報文字列</returns>
        private string GetJsonStr()
        {
            // Serializes the whole container into memory and decodes the bytes as UTF-8. Returns
            // "" when mLog is null or when serialization throws, and Upload reads that as nothing
            // to send.
            string str = "";
            try
            {
                DataContractJsonSerializer ser =
                    new DataContractJsonSerializer(typeof(LogContainer));
                if (mLog == null) { return str; }
                using (MemoryStream ms = new MemoryStream())
                {
                    ser.WriteObject(ms, mLog);
                    str = Encoding.UTF8.GetString(ms.ToArray());
                }
            }
            catch
            {
                return str;
            }

            return str;

        }

        /// <summary>
        /// ログの機器情報の文字列を取得
        /// </summary>
        private string GetJsonStrDevice(List<LogDevice> list)
        {
            // Follows the same steps as GetJsonStr for a device list: "" for null input or any
            // serializer exception, otherwise the JSON array text.
            string str = "";
            try
            {
                DataContractJsonSerializer ser =
                    new DataContractJsonSerializer(typeof(List<LogDevice>));
                if (list == null) { return str; }
                using (MemoryStream ms = new MemoryStream())
                {
                    ser.WriteObject(ms, list);
                    str = Encoding.UTF8.GetString(ms.ToArray());
                }
            }
            catch
            {
                return str;
            }

            return str;

        }

        /// <summary>
        /// ログのデータ数情報の文字列を取得
        /// </summary>
        private string GetJsonStrData(List<LogData> list)
        {
            string str = "";
            try
            {
                DataContractJsonSerializer ser =
                    new DataContractJsonSerializer(typeof(List<LogData>));
                if (list == null) { return str; }
                using (MemoryStream ms = new MemoryStream())
                {
                    ser.WriteObject(ms, list);
                    str = Encoding.UTF8.GetString(ms.ToArray());
                }
            }
            catch
            {
                return str;
            }

            return str;

        }

        /// <summary>
        /// ログの操作回数情報の文字列を取得
        /// </summary>
        private string GetJsonStrOperation(List<LogOperation> list)
        {
            string str = "";
            try
            {
                DataContractJsonSerializer ser =
                    new DataContractJsonSerializer(typeof(List<LogOperation>));
                if (list == null) { return str; }
                using (MemoryStream ms = new MemoryStream())
                {
                    ser.WriteObject(ms, list);
                    str = Encoding.UTF8.GetString(ms.ToArray());
                }
            }
            catch
            {
                return str;
            }

            return str;

        }

        /// <summary>
        /// ログの読込
        /// </summary>
        /// <returns>正常に読込めた場合にtrue、それ以外の場合にfalse</returns>
        private bool TryLoad()
        {
            // Reads the combined log file and, once deserialized, assigns the result to mLog in
            // place of the container in memory. A missing or empty file leaves mLog untouched and
            // returns false.
            try
            {
                var str = "";
                var filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_FILENAME);
                if (!File.Exists(filePath)) { return false; }

                using (StreamReader sr = new StreamReader(filePath, Encoding.UTF8))
                {
                    str = sr.ReadToEnd();
                }

                if (String.IsNullOrEmpty(str)) { return false; }

                //デシリアライズ
                using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(str)))
                {
                    var ser = new DataContractJsonSerializer(typeof(LogContainer));
                    mLog = ser.ReadObject(ms) as LogContainer;
                    if (mLog == null) { return false; }
                }

            }
            catch
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// ログの機器の情報を読込む
        /// </summary>
        /// <param name="list">機器情報</param>
        /// <returns>正常に読込めた場合にtrue、それ以外の場合にfalse</returns>
        private bool TryLoadDevice(out List<LogDevice> list)
        {
            // The list starts empty, so a missing file, an empty file or a ReadObject exception
            // all return false with an empty list. Only a failed cast after ReadObject leaves it
            // null.
            list = new List<LogDevice>();
            try
            {
                var str = "";
                var filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_DEVICE_FILENAME);
                // A missing file is normal before the first SaveDevice and simply reports false.
                if (!File.Exists(filePath)) { return false; }

                using (StreamReader sr = new StreamReader(filePath, Encoding.UTF8))
                {
                    str = sr.ReadToEnd();
                }

                // An empty file is what SaveDevice writes for null or empty input, so it reads
                // back as not loaded.
                if (string.IsNullOrEmpty(str)) { return false; }

                //デシリアライズ
                using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(str)))
                {
                    // The text is turned back into UTF-8 bytes because the serializer reads from a
                    // stream, not from a string.
                    var ser = new DataContractJsonSerializer(typeof(List<LogDevice>));
                    list = ser.ReadObject(ms) as List<LogDevice>;
                    if (list == null) { return false; }
                }

            }
            catch
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// ログのデータ数情報を読込む
        /// </summary>
        /// <param name="list">データ数情報</param>
        /// <returns>正常に読込めた場合にtrue、それ以外の場合にfalse</returns>
        private bool TryLoadData(out List<LogData> list)
        {
            // Takes the same steps as TryLoadDevice on the data-count file. Malformed JSON makes
            // ReadObject throw, which returns false with the list still empty.
            list = new List<LogData>();
            try
            {
                var str = "";
                var filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_DATA_FILENAME);
                if (!File.Exists(filePath)) { return false; }

                using (StreamReader sr = new StreamReader(filePath, Encoding.UTF8))
                {
                    str = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(str)) { return false; }

                //デシリアライズ
                using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(str)))
                {
                    var ser = new DataContractJsonSerializer(typeof(List<LogData>));
                    list = ser.ReadObject(ms) as List<LogData>;
                    if (list == null) { return false; }
                }

            }
            catch
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// ログの操作回数情報を読込む
        /// </summary>
        /// <param name="list">操作回数情報</param>
        /// <returns>正常に読込めた場合にtrue、それ以外の場合にfalse</returns>
        private bool TryLoadOperation(out List<LogOperation> list)
        {
            // Takes the same steps as TryLoadDevice on the operation-count file, with the same
            // empty-list and false results on every failure path.
            list = new List<LogOperation>();
            try
            {
                var str = "";
                var filePath = Path.Combine(SSUSetting.CommonAppDataPath, Constant.LOG_OPERATION_FILENAME);
                if (!File.Exists(filePath)) { return false; }

                using (StreamReader sr = new StreamReader(filePath, Encoding.UTF8))
                {
                    str = sr.ReadToEnd();
                }

                if (string.IsNullOrEmpty(str)) { return false; }

                //デシリアライズ
                using (MemoryStream ms = new MemoryStream(Encoding.UTF8.GetBytes(str)))
                {
                    var ser = new DataContractJsonSerializer(typeof(List<LogOperation>));
                    list = ser.ReadObject(ms) as List<LogOperation>;
                    if (list == null) { return false; }
                }

            }
            catch
            {
                return false;
            }

            return true;
        }


    }
}

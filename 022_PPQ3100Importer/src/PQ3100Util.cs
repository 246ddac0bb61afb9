/*
 * Sets the language for the importer's resource strings, turns an exception's HResult into hex
 * text, and writes timestamped trace lines. SetLang must run before any Resources string is read,
 * or those strings come from the default culture. LogWriter keeps no state; each PutLog call
 * writes one line.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.Threading;
using PPQ3100Importer.Properties;

namespace PPQ3100Importer
{
    public static class PQ3100Util
    {
        /// <summary>表示言語を設定する (ホストから渡される2文字の言語名)</summary>
        public static void SetLang(string _lang)
        {
            // A null or empty name returns at once and leaves the current culture as it is.
            if (string.IsNullOrEmpty(_lang))
            {
                return;
            }
            // An unknown culture name makes GetCultureInfo throw, and then neither culture below
            // is changed.
            CultureInfo culture = CultureInfo.GetCultureInfo(_lang);
            // Resources.Culture is static, so it affects every later string lookup on any thread.
            // The UI culture on the next line is set for the calling thread only.
            Resources.Culture = culture;
            Thread.CurrentThread.CurrentUICulture = culture;
        }

        public static string GetExceptionHresult(Exception _ex)
        {
            // X8 prints the int's two's-complement bits. For example, an HResult of -2146233088
            // becomes "0x80131500".
            return string.Format("0x{0:X8}", _ex.HResult);
        }
    }

    /// <summary>動作ログ (トレース出力)</summary>
    public static class LogWriter
    {
        public static void PutLog(string _msg, params object[] _args)
        {
            // With no arguments the message is used as it is, so braces in it are not read as
            // format items.
            string text = (_args == null || _args.Length == 0) ? _msg : string.Format(_msg, _args);
            Trace.WriteLine(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff ", CultureInfo.InvariantCulture) + "PPQ3100Importer: " + text);
        }
    }
}

/*
 * Holds process-wide static state that the commands share: a list of strings, the current
 * LogManager, and two dictionaries of string-to-count tallies for data and operation logging.
 * CommandSaveLog writes both dictionaries through LogManager and then replaces them with empty
 * ones. UpdateOperation is the counting path for operations.
 */
using MonitoringLibrary.XAccess;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    public static class AppGlobalVariable
    {
        /// <summary>
        /// Static for the whole process; no synchronization guards any of these fields.
        /// </summary>
        private static List<string> mBrilavelGennectFiles;
        private static LogManager mLogManager;
        private static Dictionary<string, long> mLogData;
        private static Dictionary<string, long> mLogOperation;
        public static List<string> BrilavelGennectFiles
        {
            get
            {
                return mBrilavelGennectFiles;
            }
            set
            {
                mBrilavelGennectFiles = value;
            }
        }
        public static LogManager LogManager
        {
            get
            {
                return mLogManager;
            }
            set
            {
                mLogManager = value;
            }
        }
        public static Dictionary<string, long> LogData
        {
            get
            {
                return mLogData;
            }
            set
            {
                mLogData = value;
            }
        }
        public static Dictionary<string, long> LogOperation
        {
            get
            {
                return mLogOperation;
            }
            set
            {
                mLogOperation = value;
            }
        }
        /// <summary>
        /// Counts one occurrence of the given key, creating the dictionary first if it is null so
        /// callers need no setup. The first call for a key stores 1, and a second call raises it to
        /// 2. A null key throws from the dictionary.
        /// </summary>
        public static void UpdateOperation(string operation)
        {
            if (LogOperation == null)
            {
                LogOperation = new Dictionary<string, long>();
            }
            if (LogOperation.ContainsKey(operation))
            {
                LogOperation[operation] = LogOperation[operation] + 1;
            }
            else
            {
                LogOperation[operation] = 1;
            }
        }
    }
}

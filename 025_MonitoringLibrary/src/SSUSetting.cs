/*
 * Uses the same per-application folder logic as GennectSettings: special folder, then company
 * name, then product name, created on first read. It also holds two static slots for a system
 * manager and a real-time logging controller that other code assigns and reads.
 */
using System;
using System.Windows.Forms;
using System.IO;
using Brilavel.SmartSite.MainObject;
using MonitoringLibrary.XController;

namespace MonitoringLibrary
{
    public class SSUSetting
    {
        private static readonly object locker = new object();

        /// <summary>
        /// Neither slot is initialized here, so both stay null until something assigns them.
        /// </summary>
        public static ClassSystemManager SystemManager { get; set; }

        public static RealTimeLoggingMainController RTLoggingMainController { get; set; }

        public static string CommonAppDataPath
        {
            get
            {
                return GetFileSystemPath(Environment.SpecialFolder.CommonApplicationData);
            }
        }

        public static string UserAppDataPath
        {
            get
            {
                return GetFileSystemPath(Environment.SpecialFolder.ApplicationData);
            }
        }

        public static string LocalUserAppDataPath
        {
            get
            {
                return GetFileSystemPath(Environment.SpecialFolder.LocalApplicationData);
            }
        }

        private static string GetFileSystemPath(Environment.SpecialFolder folder)
        {
            string path = string.Format("{0}\\{1}\\{2}",
                                        Environment.GetFolderPath(folder), Application.CompanyName, Application.ProductName);
            // This lock is separate from GennectSettings' lock. Both classes can build the same
            // path, which is harmless because CreateDirectory does nothing for an existing folder.
            lock (locker)
            {
                if (!System.IO.Directory.Exists(path))
                {
                    System.IO.Directory.CreateDirectory(path);
                }
            }
            return path;
        }

    }
}

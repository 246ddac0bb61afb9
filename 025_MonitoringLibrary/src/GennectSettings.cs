/*
 * Gives per-application folder paths under the common, roaming-user and local-user special folders
 * as Folder\CompanyName\ProductName. Each property read creates the folder if it is missing.
 */
using System;
using System.Windows.Forms;

namespace MonitoringLibrary
{
    public class GennectSettings
    {
        private static readonly object locker = new object();
        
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

        /// <summary>
        /// The lock serializes the exists-and-create step only among callers of this class.
        /// Directory.CreateDirectory also creates any missing parent folders.
        /// </summary>
        private static string GetFileSystemPath(Environment.SpecialFolder folder)
        {
            string path = string.Format("{0}\\{1}\\{2}",
                                        Environment.GetFolderPath(folder), Application.CompanyName, Application.ProductName);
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

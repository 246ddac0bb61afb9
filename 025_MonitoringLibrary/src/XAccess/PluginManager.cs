/*
 * Finds plugin assemblies in a plugin folder next to the executable with MEF and sorts their
 * exports into six typed lists. It then prepares per-plugin state and working directories.
 * AssemblePlugins fills the import lists and must run before anything reads them; it also rebuilds
 * the shared plugin repository through GetPluginNames. InitUpdatePlugins is the full start-up
 * path: it loads saved enable flags from settings, composes, builds one PluginItem per define
 * plugin that has plugin-specific data, hands that same item to import, viewer, device-setting,
 * setting and export plugins of the same name, and creates their folders. Both methods share the
 * enable-flag dictionaries.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using PluginContract;
using BRILAVEL.GENNECT.One.Common.Utilities;
using System.Drawing;

namespace MonitoringLibrary.XAccess
{
    public class PluginManager
    {
        /// <summary>
        /// Each ImportMany property stays null until ComposeParts fills it. MEF supplies Lazy
        /// wrappers, so Metadata.Name can be read without creating the plugin, while the first
        /// Value access creates it.
        /// </summary>
        [ImportMany]
        public IEnumerable<Lazy<IPDefine, IPDefineMetadata>> mPdefinePlugins { get; set; }
        [ImportMany]
        public IEnumerable<Lazy<IPImport, IPImportMetadata>> mPimportPlugins { get; set; }
        [ImportMany]
        public IEnumerable<Lazy<IPDeviceSetting, IPDeviceSettingMetadata>> mPdeviceSettingPlugins { get; set; }

        [ImportMany]
        public IEnumerable<Lazy<IPSetting, IPSettingMetadata>> mPsettingPlugins { get; set; }

        [ImportMany]
        public IEnumerable<Lazy<IPViewer, IPViewerMetaData>> mPviewerPlugins { get; set; }
        [ImportMany]
        public IEnumerable<Lazy<IPExport, IPExportMetadata>> mPexportPlugins { get; set; }

        /// <summary>
        /// Holds the PluginItem tables built by InitUpdatePlugins. DicDefine owns one item per
        /// qualifying define plugin, and the other tables point to those same objects under the
        /// plugin name.
        /// </summary>
        public PluginItemCollection mPluginItemCollection = new PluginItemCollection();
        /// <summary>
        /// Enable flags keyed by plugin metadata name. InitUpdatePlugins fills them from settings
        /// and then adds each plugin's own Valid value where no entry exists. AssemblePlugins
        /// copies them back onto plugins when validation is on.
        /// </summary>
        public Dictionary<string, bool> mPimportValid = new Dictionary<string, bool>();
        public Dictionary<string, bool> mPviewerValid = new Dictionary<string, bool>();
        public Dictionary<string, bool> mPexportValid = new Dictionary<string, bool>();

        public PluginItemCollection PluginItemCollection
        {
            get { return mPluginItemCollection; }
            set { mPluginItemCollection = value; }
        }

        /// <summary>
        /// Composes this object from the plugin DLLs and refreshes the shared plugin repository.
        /// When bValidation is true, it also copies the stored enable flag onto each import and
        /// viewer plugin whose name has an entry. Plugins without an entry keep their own Valid
        /// value.
        /// </summary>
        public void AssemblePlugins(bool bValidation = true)
        {
            try
            {

                string strFullName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "plugin");

                // Only files matching *.dll in that folder itself are cataloged; subfolders are
                // not searched.
                var dllDirCatalog = new DirectoryCatalog(strFullName, "*.dll");

                var container = new CompositionContainer(dllDirCatalog);
                // ComposeParts fills the ImportMany properties above. Any failure while loading or
                // composing the plugin assemblies goes to the catch block.
                container.ComposeParts(this);


                // Runs right after composition, so the shared repository matches the set of define
                // plugins just loaded.
                GetPluginNames(); // 뒤에 플러그인 이름에따라서 디렉터리를 만드는 부분에서 이름을 대입하기 위함
                if (bValidation == true)
                {
                    // Reading ii.Value here creates the plugin. A flag is applied only for names
                    // present in the dictionary: for example, a stored false for ImpA disables
                    // ImpA, while an unlisted ImpB keeps its own Valid value.
                    foreach (Lazy<IPImport, IPImportMetadata> ii in mPimportPlugins)
                    {
                        if (mPimportValid.ContainsKey(ii.Metadata.Name) == true)
                        {
                            ii.Value.Valid = mPimportValid[ii.Metadata.Name];
                        }
                    }

                    foreach (Lazy<IPViewer, IPViewerMetaData> ii in mPviewerPlugins)
                    {
                        if (mPviewerValid.ContainsKey(ii.Metadata.Name) == true)
                        {
                            ii.Value.Valid = mPviewerValid[ii.Metadata.Name];
                        }
                    }
                }
            }
            catch (System.Exception ex)
            {
                // Builds the message shown to the user. For a ReflectionTypeLoadException, each
                // loader exception message goes on its own line; for any other exception, its
                // Message is used.
                string strExceptionString = string.Empty;
                if (ex is ReflectionTypeLoadException)
                {
                    foreach (Exception exLi in (ex as ReflectionTypeLoadException).LoaderExceptions)
                    {
                        strExceptionString += exLi.Message;
                        strExceptionString += Environment.NewLine;
                    }
                }
                else
                {
                    strExceptionString = ex.Message;
                }

                MessageBox.Show(strExceptionString);
                // After the message box, the original exception is rethrown with its stack trace
                // intact, so callers still see the failure.
                throw;
            }
        }

        /// <summary>
        /// Start-up sequence: load saved flags, compose without applying them, then build
        /// PluginItems and folders. Because AssemblePlugins runs with bValidation false, the flags
        /// loaded here are not pushed onto plugins in this method; they only seed the dictionaries.
        /// </summary>
        public void InitUpdatePlugins()
        {
            // The key and value settings are parallel string collections paired by index, so the
            // value collection must have at least as many entries as the key collection. Example:
            // keys ImpA, ImpB with values true, yes give ImpA true and ImpB false, because yes
            // does not parse as a bool. A repeated key keeps its last value.
            List<string> listKeyString = Properties.Settings.Default.ImportPluginsKey.Cast<string>().ToList();
            List<string> listValueString = Properties.Settings.Default.ImportPluginsValue.Cast<string>().ToList();

            for (int indexKey = 0; indexKey < listKeyString.Count(); indexKey++)
            {
                bool boolValue = false;
                mPimportValid[listKeyString[indexKey]] = bool.TryParse(listValueString[indexKey], out boolValue)
                    ? boolValue
                    : false;
            }


            // Viewer flags use the same index pairing and parsing rules as the import flags.
            List<string> listViewKeyString = Properties.Settings.Default.ViewerPluginsKey.Cast<string>().ToList();
            List<string> listViewValueString = Properties.Settings.Default.ViewerPluginsValue.Cast<string>().ToList();

            for (int indexKey = 0; indexKey < listViewKeyString.Count(); indexKey++)
            {
                bool boolValue = false;
                mPviewerValid[listViewKeyString[indexKey]] = bool.TryParse(listViewValueString[indexKey], out boolValue)
                    ? boolValue
                    : false;
            }
            AssemblePlugins(false);


            // Only define plugins with non-empty PluginSpecificData get a PluginItem and folders;
            // one with null or empty data never appears in DicDefine. DicDefine.Add throws
            // ArgumentException if two define plugins share a name.
            foreach (Lazy<IPDefine, IPDefineMetadata> ii in mPdefinePlugins)
            {
                if (ii.Value.PluginSpecificData != null && ii.Value.PluginSpecificData.Count() > 0)
                {
                // 아이템에 플러그인 정보를 담음. 2016.12.08
                PluginItem pluginItem = new PluginItem();
                pluginItem.PluginName = ii.Metadata.Name;
                pluginItem.Name = ii.Value.GetResourceString(ii.Value.ResourceID_DataType);
                // The resource object is cast directly to Icon, so a resource of any other type
                // throws InvalidCastException, while null passes through.
                pluginItem.IconObj =(Icon) ii.Value.GetResourceObject(ii.Value.ResourceID_DeviceIcon);
                PluginItemCollection.DicDefine.Add(ii.Metadata.Name, pluginItem);
                    // Each data entry ensures two folder trees under the periphery plugin
                    // directory: Name itself and Name/Value. Example: plugin P with entry values A
                    // and B yields P, P/A and P/B, each with the configured subfolders. The root P
                    // is checked again for every entry, but only missing folders are ever created.
                    foreach (KeyValuePair<string, string> kvp in ii.Value.PluginSpecificData)
                    {
                        string strFolderRoot = Path.Combine(
                            CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_Periphery, false)
                          , ii.Metadata.Name);

                        string strFolderFromDLL = Path.Combine(
                            CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_Periphery, false)
                          , ii.Metadata.Name, kvp.Value);


                        // SetFullControl2Directory is applied only to directories created here;
                        // existing ones are left as they are.
                        if (Directory.Exists(strFolderRoot) == false)
                        {
                            Directory.CreateDirectory(strFolderRoot);
                            GennectOneUtility.SetFullControl2Directory(strFolderRoot);
                        }

                        if (Directory.Exists(strFolderFromDLL) == false)
                        {
                            Directory.CreateDirectory(strFolderFromDLL);
                            GennectOneUtility.SetFullControl2Directory(strFolderFromDLL);
                        }

                        CreatePluginSubFolders(strFolderFromDLL);

                        CreatePluginSubFolders(strFolderRoot);
                    }
                }
            }

            // Import plugins without a stored flag get their current Valid value recorded, so the
            // dictionary ends with an entry for every import plugin found. A PluginItem is
            // attached only when a define plugin of the same name produced one. DicImport.Add
            // throws if the name is already present.
            foreach (Lazy<IPImport, IPImportMetadata> ii in mPimportPlugins)
            {
                if (mPimportValid.ContainsKey(ii.Metadata.Name) == false)
                {
                    mPimportValid[ii.Metadata.Name] = ii.Value.Valid;
                }
                if (PluginItemCollection.DicDefine.Keys.Contains(ii.Metadata.Name) == true)
                {
                    PluginItemCollection.DicImport.Add(ii.Metadata.Name, PluginItemCollection.DicDefine[ii.Metadata.Name]);
                }
                // The import folder and its configured subfolders are created even when no
                // PluginItem was attached.
                string strFolderRoot = Path.Combine(
                    CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_Import, false)
                  , ii.Metadata.Name);

                // 폴더 생성
                if (Directory.Exists(strFolderRoot) == false)
                {
                    Directory.CreateDirectory(strFolderRoot);
                    GennectOneUtility.SetFullControl2Directory(strFolderRoot);
                }
                CreatePluginSubFolders(strFolderRoot);
            }

            // Same steps as the import loop, using mPviewerValid, DicViewer and the viewer plugin
            // directory.
            foreach (Lazy<IPViewer, IPViewerMetaData> ii in mPviewerPlugins)
            {
                if (mPviewerValid.ContainsKey(ii.Metadata.Name) == false)
                {
                    mPviewerValid[ii.Metadata.Name] = ii.Value.Valid;
                }

                // 아이템에 플러그인 정보를 담음. 2016.12.08
                if (PluginItemCollection.DicDefine.Keys.Contains(ii.Metadata.Name) == true)
                {
                    PluginItemCollection.DicViewer.Add(ii.Metadata.Name, PluginItemCollection.DicDefine[ii.Metadata.Name]);
                }

                string strFolderRoot = Path.Combine(
                    CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_Viewer, false)
                  , ii.Metadata.Name);

                // 폴더 생성
                if (Directory.Exists(strFolderRoot) == false)
                {
                    Directory.CreateDirectory(strFolderRoot);
                    GennectOneUtility.SetFullControl2Directory(strFolderRoot);
                }
                CreatePluginSubFolders(strFolderRoot);
            }

            // Device-setting plugins follow the import pattern but have no enable flag: attach the
            // shared PluginItem if one exists, then ensure the folder and its subfolders.
            foreach (Lazy<IPDeviceSetting, IPDeviceSettingMetadata> ii in mPdeviceSettingPlugins)
            {
                // 아이템에 플러그인 정보를 담음. 2016.12.08
                if (PluginItemCollection.DicDefine.Keys.Contains(ii.Metadata.Name) == true)
                {
                    PluginItemCollection.DicDeviceSetting.Add(ii.Metadata.Name, PluginItemCollection.DicDefine[ii.Metadata.Name]);
                }

                string strFolderRoot = Path.Combine(
                    CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_DeviceSetting, false)
                  , ii.Metadata.Name);

                // 폴더 생성
                if (Directory.Exists(strFolderRoot) == false)
                {
                    Directory.CreateDirectory(strFolderRoot);
                    GennectOneUtility.SetFullControl2Directory(strFolderRoot);
                }
                CreatePluginSubFolders(strFolderRoot);
            }
            // Same steps as the device-setting loop, using DicSetting and the setting plugin
            // directory.
            foreach (Lazy<IPSetting, IPSettingMetadata> ii in mPsettingPlugins)
            {
                // 아이템에 플러그인 정보를 담음. 2016.12.08
                if (PluginItemCollection.DicDefine.Keys.Contains(ii.Metadata.Name) == true)
                {
                    PluginItemCollection.DicSetting.Add(ii.Metadata.Name, PluginItemCollection.DicDefine[ii.Metadata.Name]);
                }
                string strFolderRoot = Path.Combine(
                    CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_Setting, false)
                  , ii.Metadata.Name);

                // 폴더 생성
                if (Directory.Exists(strFolderRoot) == false)
                {
                    Directory.CreateDirectory(strFolderRoot);
                    GennectOneUtility.SetFullControl2Directory(strFolderRoot);
                }
                CreatePluginSubFolders(strFolderRoot);
            }
            // Export plugins only get their PluginItem attached; no folder is created for them.
            foreach (Lazy<IPExport, IPExportMetadata> ii in mPexportPlugins)
            {
                // 아이템에 플러그인 정보를 담음. 2016.12.08
                if (PluginItemCollection.DicDefine.Keys.Contains(ii.Metadata.Name) == true)
                {
                    PluginItemCollection.DicExport.Add(ii.Metadata.Name, PluginItemCollection.DicDefine[ii.Metadata.Name]);
                }

            }
        }

        /// <summary>
        /// Creates each subfolder name listed in the PluginSubFolders setting under the given root,
        /// skipping any that already exist. An empty setting list creates nothing.
        /// </summary>
        private void CreatePluginSubFolders(string strFolderRoot)
        {
            foreach (string strSubFolder in Properties.Settings.Default.PluginSubFolders.Cast<string>().ToList())
            {
                string strFullPath = Path.Combine(strFolderRoot, strSubFolder);
                if (Directory.Exists(strFullPath) == false)
                {
                    Directory.CreateDirectory(strFullPath);
                    GennectOneUtility.SetFullControl2Directory(strFullPath);
                }
            }
        }


        /// <summary>
        /// Returns true when the given string matches one entry of the SupportLanguage setting
        /// exactly, including case, and false otherwise.
        /// </summary>
        private static bool CheckLanguageSupport(string str_os_lang)
        {
            bool supportOk = false;
            IEnumerable<string> supportedLanguages = Properties.Settings.Default.SupportLanguage.Cast<string>();

            if (supportedLanguages == null)
            {
                return supportOk;
            }

            foreach (var language in supportedLanguages)
            {
                if (str_os_lang == language)
                {
                    supportOk = true;
                    break;
                }
            }

            return supportOk;
        }
        /// <summary>
        /// Clears the shared plugin repository and adds one entry per define plugin: the metadata
        /// name plus the keys of PluginSpecificData, or null when that data is null.
        /// InitUpdatePlugins builds folders from the dictionary values, while this method passes
        /// the keys. Reading Value here creates every define plugin.
        /// </summary>
        public void GetPluginNames()
        {
            CommonHeaderUtility.PluginRepo.Clear();

            foreach (Lazy<IPDefine, IPDefineMetadata> pDefinePlugin in mPdefinePlugins)
            {
                string strName = pDefinePlugin.Metadata.Name;
                List<string> listFolderNames = pDefinePlugin.Value.PluginSpecificData == null
                    ? null
                    : pDefinePlugin.Value.PluginSpecificData.Keys.ToList();

                CommonHeaderUtility.PluginRepo.AddPlugin(strName, listFolderNames);
            }
        }
    }
}

using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using BRILAVEL.GENNECT.One.Common.Model;

namespace PluginContract
{
    /// <summary>Definition of a plug-in: names, icons and devices it shows in the host.</summary>
    public interface IPDefine
    {
        bool Valid { get; set; }
        string Assembly { get; }
        string ResourceID_Name { get; }
        string ResourceID_DataType { get; }
        string ResourceID_Instrument { get; }
        string ResourceID_PluginIcon { get; }
        string ResourceID_DeviceIcon { get; }
        string ResourceID_HelpFileDispName { get; }
        List<string> SupportDeviceName { get; }
        Dictionary<string, Icon> MapDeviceNameIcon { get; }
        Dictionary<string, string> PluginSpecificData { get; }
        string GetResourceString(string ID);
        object GetResourceObject(string ID);
    }

    /// <summary>Import plug-in: reads a file, a folder or a device into the data store.
    /// Returns 1 on success, 0 when nothing was done, -1 on an error.</summary>
    public interface IPImport
    {
        bool Valid { get; set; }
        Dictionary<EPluginInterface, List<InterfaceInfoBase>> InterfaceDevice { get; set; }
        int RunImport(string _file_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list);
        int RunImportFolder(string _folder_path, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list, out List<PMessagePlugin> _message_list);
        int RunImport(EPluginInterface _comm_interface, object _comm_obj, string _data_store, PCommonOpt _common_opt, out List<CommonHeader> _common_header_list);
    }

    /// <summary>Export plug-in: writes one data set to a file, or many into a folder.</summary>
    public interface IPExport
    {
        bool Valid { get; set; }
        int RunExport(CommonHeader _common_header, string _target_file, PCommonOpt _common_opt, out PMessagePlugin _message);
        int RunExport(List<CommonHeader> _list_common_header, string _target_folder, PCommonOpt _common_opt, out List<PMessagePlugin> _list_message);
    }

    /// <summary>Viewer plug-in: shows the data sets listed in a common-header file.</summary>
    public interface IPViewer
    {
        bool Valid { get; set; }
        void RunViewer(string _file_common_header, string _data_store, string _exe_path, PCommonOpt _common_opt);
    }

    /// <summary>Device-setting plug-in.</summary>
    public interface IPDeviceSetting
    {
        bool Valid { get; set; }
        /// <summary>Opens the plug-in's setting window for the device given (or none). Returns 1 when shown.</summary>
        int RunDeviceSetting(EPluginInterface _comm_interface, object _comm_obj, PCommonOpt _common_opt);
    }

    /// <summary>Setting plug-in.</summary>
    public interface IPSetting
    {
        bool Valid { get; set; }
    }

    // MEF metadata views: the keys of the plug-ins' ExportMetadata (arrays where IsMultiple).
    public interface IPDefineMetadata
    {
        string Name { get; }
    }

    public interface IPImportMetadata
    {
        [DefaultValue(null)] string Type { get; }
        string Name { get; }
        [DefaultValue(null)] string[] Extensions { get; }
        [DefaultValue(null)] EPluginInterface[] DvInterfaces { get; }
    }

    public interface IPExportMetadata
    {
        [DefaultValue(null)] string Type { get; }
        string Name { get; }
        [DefaultValue(null)] string[] Extensions { get; }
        [DefaultValue(null)] string[] ExtensionsEx { get; }
    }

    public interface IPViewerMetaData
    {
        [DefaultValue(null)] string Type { get; }
        string Name { get; }
        [DefaultValue(EExecutableType.Exe)] EExecutableType ExecutableType { get; }
        [DefaultValue(null)] string Executable { get; }
        [DefaultValue(null)] string InstallName { get; }
        [DefaultValue(null)] string[] MinExecutableVersion { get; }
        [DefaultValue(null)] string[] MinExecutableVersionGENNECT { get; }
        [DefaultValue(null)] string ExecutableID { get; }
        [DefaultValue(null)] string[] Support { get; }
    }

    public interface IPDeviceSettingMetadata
    {
        string Name { get; }
    }

    public interface IPSettingMetadata
    {
        string Name { get; }
    }

    /// <summary>How a viewer's executable is found and started.</summary>
    public enum EExecutableType
    {
        Exe,
        EXE_WINAPP,
        Common,
        LOC,
        FREE,
        GENNECT_ONE,
    }

    /// <summary>Interfaces an import plug-in reads from (combinable).</summary>
    [Flags]
    public enum EPluginInterface
    {
        File = 1,
        Folder = 2,
        USB = 4,
        LAN = 8,
    }

    /// <summary>A device an import plug-in supports over one interface.</summary>
    public class InterfaceInfoBase
    {
        public List<string> SupportDevicve { get; set; } = new List<string>();
    }

    /// <summary>Options the host hands to every plug-in call (Lang: two-letter ISO name, as CommonUtility.GetIsoLanguageName).</summary>
    public class PCommonOpt
    {
        public string Lang { get; set; } = "en";
        public string Decimal { get; set; } = ".";
        public string Separator { get; set; } = ",";
    }

    /// <summary>Base of every data content a plug-in reads or writes as JSON.</summary>
    [System.Runtime.Serialization.DataContract]
    public class StandardContent
    {
    }
}

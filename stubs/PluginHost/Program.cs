// Stands in for the host program that loads the suite's plug-ins (it is not in the tree); it does the
// host's part of a plug-in job and no more. It composes <exe dir>/plugin/*.dll with MEF as the host does
// (see 025 PluginManager.AssemblePlugins), lists the plug-ins with their metadata, and makes one plug-in
// call on the paths given, printing the headers and messages that come back. The data bank is
// CommonHeaderUtility's (GENNECT_COMMON_DIR); header files are JSON arrays of CommonHeader. A dialog a
// plug-in shows is printed and closed, so a run needs no one at the screen.
//
//   PluginHost list
//   PluginHost import       <import name> <file>   [<header file to add the new headers to>]
//   PluginHost importfolder <import name> <folder> [<header file to add the new headers to>]
//   PluginHost importlan    <import name> <ip> <port> [<header file to add the new headers to>]
//                           (a device on the LAN: the plug-in's import window is left to the user)
//   PluginHost importusb    <import name> <port> <model> [<header file to add the new headers to>]
//                           (a device on a USB virtual COM port: the import window is left to the user)
//   PluginHost devicesetting <setting name> [<port> <model>]   (its window is left to the user)
//   PluginHost export       <export name> <header file> <target file>      (the file's first header)
//   PluginHost exportfolder <export name> <header file> <target folder>    (all its headers)
//   PluginHost view         <viewer name> <header file>
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.ComponentModel.Composition.Hosting;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract;

namespace PluginHost
{
    public class Program
    {
        [ImportMany] public IEnumerable<Lazy<IPDefine, IPDefineMetadata>> mPdefinePlugins { get; set; }
        [ImportMany] public IEnumerable<Lazy<IPImport, IPImportMetadata>> mPimportPlugins { get; set; }
        [ImportMany] public IEnumerable<Lazy<IPDeviceSetting, IPDeviceSettingMetadata>> mPdeviceSettingPlugins { get; set; }
        [ImportMany] public IEnumerable<Lazy<IPSetting, IPSettingMetadata>> mPsettingPlugins { get; set; }
        [ImportMany] public IEnumerable<Lazy<IPViewer, IPViewerMetaData>> mPviewerPlugins { get; set; }
        [ImportMany] public IEnumerable<Lazy<IPExport, IPExportMetadata>> mPexportPlugins { get; set; }

        [STAThread]
        public static int Main(string[] args)
        {
            if (args.Length == 0)
            {
                Console.WriteLine("usage: PluginHost list | import|importfolder <name> <path> [<header file>] | importlan <name> <ip> <port> [<header file>] | importusb <name> <port> <model> [<header file>] | devicesetting <name> [<port> <model>] | export|exportfolder <name> <header file> <target> | view <name> <header file>");
                return 2;
            }
            var host = new Program();
            string dir = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "plugin");
            var container = new CompositionContainer(new DirectoryCatalog(dir, "*.dll"));
            container.ComposeParts(host);

            var opt = new PCommonOpt();
            string store = CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.GENNECT, true);
            Timer watcher = args[0] == "importlan" || args[0] == "importusb" || args[0] == "devicesetting" ? null : WatchDialogs();
            try
            {
                switch (args[0])
                {
                    case "list": host.List(); return 0;
                    case "import": return host.Import(args, store, opt, false);
                    case "importfolder": return host.Import(args, store, opt, true);
                    case "importlan": return host.ImportDevice(args, store, opt, EPluginInterface.LAN, new CommInfoLan { Ip = args[2], Port = int.Parse(args[3]) });
                    case "importusb": return host.ImportDevice(args, store, opt, EPluginInterface.USB, Usb(args));
                    case "devicesetting":
                        return Find(host.mPdeviceSettingPlugins, m => m.Name, args[1]).RunDeviceSetting(EPluginInterface.USB, args.Length > 3 ? Usb(args) : null, opt) > 0 ? 0 : 1;
                    case "export": return host.Export(args, opt, false);
                    case "exportfolder": return host.Export(args, opt, true);
                    case "view": return host.View(args, store, opt);
                }
                Console.WriteLine("unknown command: " + args[0]);
                return 2;
            }
            finally
            {
                watcher?.Stop();
            }
        }

        private void List()
        {
            foreach (var d in mPdefinePlugins)
            {
                IPDefine p = d.Value;
                Console.WriteLine("[define] {0} ({1}) valid={2} name={3} type={4} instrument={5} plugin-icon={6} device-icon={7} help={8}",
                    d.Metadata.Name, p.Assembly, p.Valid, Str(p, p.ResourceID_Name), Str(p, p.ResourceID_DataType), Str(p, p.ResourceID_Instrument),
                    Obj(p, p.ResourceID_PluginIcon), Obj(p, p.ResourceID_DeviceIcon), Str(p, p.ResourceID_HelpFileDispName));
                foreach (string dev in p.SupportDeviceName)
                {
                    Icon icon;
                    Console.WriteLine("    device {0} icon={1}", dev, p.MapDeviceNameIcon.TryGetValue(dev, out icon) ? Describe(icon) : "-");
                }
            }
            foreach (var i in mPimportPlugins)
                Console.WriteLine("[import] {0} type={1} extensions={2} interfaces={3}", i.Metadata.Name, i.Metadata.Type,
                    Join(i.Metadata.Extensions), Join(i.Metadata.DvInterfaces));
            foreach (var e in mPexportPlugins)
                Console.WriteLine("[export] {0} type={1} extensions={2} extensions-ex={3}", e.Metadata.Name, e.Metadata.Type,
                    Join(e.Metadata.Extensions), Join(e.Metadata.ExtensionsEx));
            foreach (var v in mPviewerPlugins)
            {
                IPViewerMetaData m = v.Metadata;
                Console.WriteLine("[viewer] {0} type={1} executable-type={2} executable={3} install={4} id={5} min-version={6} min-version-gennect={7} support={8}",
                    m.Name, m.Type, m.ExecutableType, m.Executable, m.InstallName, m.ExecutableID, Join(m.MinExecutableVersion),
                    Join(m.MinExecutableVersionGENNECT), Join(m.Support));
            }
            foreach (var s in mPdeviceSettingPlugins) Console.WriteLine("[devicesetting] {0}", s.Metadata.Name);
            foreach (var s in mPsettingPlugins) Console.WriteLine("[setting] {0}", s.Metadata.Name);
        }

        private int Import(string[] args, string store, PCommonOpt opt, bool folder)
        {
            IPImport plugin = Find(mPimportPlugins, m => m.Name, args[1]);
            List<CommonHeader> headers;
            List<PMessagePlugin> messages;
            int ret = folder ? plugin.RunImportFolder(args[2], store, opt, out headers, out messages)
                             : plugin.RunImport(args[2], store, opt, out headers, out messages);
            Console.WriteLine("result {0}", ret);
            PrintHeaders(headers);
            PrintMessages(messages);
            if (args.Length > 3) AppendHeaders(args[3], headers);
            return ret > 0 ? 0 : 1;
        }

        private int ImportDevice(string[] args, string store, PCommonOpt opt, EPluginInterface comm, object device)
        {
            IPImport plugin = Find(mPimportPlugins, m => m.Name, args[1]);
            List<CommonHeader> headers;
            int ret = plugin.RunImport(comm, device, store, opt, out headers);
            Console.WriteLine("result {0}", ret);
            PrintHeaders(headers);
            if (args.Length > 4) AppendHeaders(args[4], headers);
            return ret > 0 ? 0 : 1;
        }

        private int Export(string[] args, PCommonOpt opt, bool folder)
        {
            IPExport plugin = Find(mPexportPlugins, m => m.Name, args[1]);
            List<CommonHeader> headers = ReadHeaders(args[2]);
            int ret;
            if (folder)
            {
                List<PMessagePlugin> messages;
                ret = plugin.RunExport(headers, args[3], opt, out messages);
                Console.WriteLine("result {0}", ret);
                PrintMessages(messages);
            }
            else
            {
                PMessagePlugin message;
                ret = plugin.RunExport(headers[0], args[3], opt, out message);
                Console.WriteLine("result {0}", ret);
                PrintMessages(new List<PMessagePlugin> { message });
            }
            return ret > 0 ? 0 : 1;
        }

        private int View(string[] args, string store, PCommonOpt opt)
        {
            var viewer = mPviewerPlugins.First(v => v.Metadata.Name == args[1]);
            // The host hands a viewer a temporary copy of the headers; viewers may delete its folder.
            string tmp = Path.Combine(CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.ADD_WORKDIR, true),
                Guid.NewGuid().ToString(), "common_header.json");
            WriteHeaders(tmp, ReadHeaders(args[2]));
            Console.WriteLine("RunViewer {0} header={1} exe={2}", viewer.Metadata.Name, tmp, viewer.Metadata.Executable);
            viewer.Value.RunViewer(tmp, store, viewer.Metadata.Executable, opt);
            Console.WriteLine("viewer returned");
            return 0;
        }

        // A device on a USB virtual COM port: <port> <model> as the host hands it after asking its identity.
        private static CommInfoUsb Usb(string[] args)
        {
            return new CommInfoUsb { Com = args[2], BaudRate = 9600, Model = args[3] };
        }

        private static T Find<T, M>(IEnumerable<Lazy<T, M>> plugins, Func<M, string> name, string wanted)
        {
            return plugins.First(p => name(p.Metadata) == wanted).Value;
        }

        private static List<CommonHeader> ReadHeaders(string file)
        {
            List<CommonHeader> headers;
            if (!CommonHeaderUtility.GetHeader(file, out headers) || headers.Count == 0)
                throw new InvalidDataException("no headers in " + file);
            return headers;
        }

        private static void WriteHeaders(string file, List<CommonHeader> headers)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
            File.WriteAllText(file, JsonSerializer.Serialize(headers));
        }

        /// <summary>Adds the new headers to those the file holds (if any).</summary>
        private static void AppendHeaders(string file, List<CommonHeader> headers)
        {
            if (headers == null || headers.Count == 0) return;
            List<CommonHeader> all;
            if (!CommonHeaderUtility.GetHeader(file, out all)) all = new List<CommonHeader>();
            all.AddRange(headers);
            WriteHeaders(file, all);
            Console.WriteLine("headers written to {0}", file);
        }

        private static void PrintHeaders(List<CommonHeader> headers)
        {
            if (headers == null) return;
            foreach (CommonHeader h in headers)
                Console.WriteLine("header {0}", JsonSerializer.Serialize(h));
        }

        private static void PrintMessages(List<PMessagePlugin> messages)
        {
            if (messages == null) return;
            foreach (PMessagePlugin m in messages.Where(m => m != null && !string.IsNullOrEmpty(m.Message)))
                Console.WriteLine("message {0}: {1}: {2}", m.MessageType, m.Title, m.Message);
        }

        private static string Str(IPDefine p, string id)
        {
            return string.IsNullOrEmpty(id) ? "-" : p.GetResourceString(id);
        }

        private static string Obj(IPDefine p, string id)
        {
            return string.IsNullOrEmpty(id) ? "-" : Describe(p.GetResourceObject(id));
        }

        private static string Describe(object o)
        {
            Icon icon = o as Icon;
            return icon != null ? string.Format("icon {0}x{1}", icon.Width, icon.Height) : (o == null ? "(none)" : o.GetType().Name);
        }

        private static string Join(IEnumerable items)
        {
            return items == null ? "" : string.Join(" ", items.Cast<object>());
        }

        // Prints and closes every dialog a plug-in opens (the plug-ins report failures in message boxes).
        private static Timer WatchDialogs()
        {
            var timer = new Timer { Interval = 300 };
            timer.Tick += (s, e) =>
            {
                foreach (Form f in new ArrayList(Application.OpenForms))
                {
                    FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    Console.WriteLine("dialog [{0}] {1}", f.Text, text != null ? text.GetValue(f) : "");
                    f.Close();
                }
            };
            timer.Start();
            return timer;
        }
    }
}

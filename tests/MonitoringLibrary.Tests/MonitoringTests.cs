using System;
using System.Collections.Generic;
using System.ComponentModel.Composition;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using GENNECTXHelper;
using InstrumentStandIn;
using MonitoringLibrary;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XController;
using MonitoringLibrary.XHelper;
using PluginContract;
using Xunit;

namespace MonitoringLibrary.Tests
{
    /// <summary>The host window as 008's FormMDI is to the factories: it receives the controllers.</summary>
    public class HostView : Form, IView
    {
        /// <summary>
        /// Filled in call order, so the last entry of a type is the one the most recent factory
        /// call added.
        /// </summary>
        public List<IController> Controllers { get; } = new List<IController>();

        public void AddController(IController controller)
        {
            Controllers.Add(controller);
        }
    }

    /// <summary>A define plug-in with two specific data folders.</summary>
    [Export(typeof(IPDefine)), ExportMetadata("Name", "twofolders")]
    public class TwoFolderDefine : IPDefine
    {
        /// <summary>
        /// Exported through MEF under the metadata name twofolders; the first-run test copies this
        /// assembly into the plug-in folder and relies on this export being found there.
        /// </summary>
        public bool Valid { get; set; }
        public string Assembly => "";
        public string ResourceID_Name => "twofolders";
        public string ResourceID_DataType => "twofolders";
        public string ResourceID_Instrument => "";
        public string ResourceID_PluginIcon => "";
        public string ResourceID_DeviceIcon => "";
        public string ResourceID_HelpFileDispName => "";
        public List<string> SupportDeviceName => new List<string>();
        public Dictionary<string, Icon> MapDeviceNameIcon => new Dictionary<string, Icon>();
        /// <summary>
        /// The values, not the keys, name the folders the first-run test expects: a and b under the
        /// twofolders directory.
        /// </summary>
        public Dictionary<string, string> PluginSpecificData => new Dictionary<string, string> { { "first", "a" }, { "second", "b" } };
        public string GetResourceString(string ID) => ID;
        public object GetResourceObject(string ID) => null;
    }

    /// <summary>
    /// xUnit runs the tests of one collection one after another, which these tests need because
    /// they share the plug-in folder, static settings and a window.
    /// </summary>
    [Collection("ui")]
    public class MonitoringTests : IDisposable
    {
        /// <summary>
        /// The folder beside the running executable that the plug-in manager is expected to scan.
        /// </summary>
        private static readonly string PluginDir = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "plugin");
        /// <summary>
        /// Built plug-ins four directories above the test output, under out/plugin; when this
        /// folder is absent nothing is copied.
        /// </summary>
        private static readonly string SuitePluginDir = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../out/plugin"));

        private readonly InstrumentServer mInstrument;
        private readonly HostView mView;

        /// <summary>
        /// xUnit creates a new instance for each test, so every test gets its own server and
        /// window, and Dispose tears them down afterwards.
        /// </summary>
        public MonitoringTests()
        {
            // The plug-in folder beside the program, filled with the suite's built plug-ins.
            Directory.CreateDirectory(PluginDir);
            if (Directory.Exists(SuitePluginDir))
            {
                foreach (string dll in Directory.GetFiles(SuitePluginDir, "*.dll"))
                {
                    // Overwrites copies left by an earlier run, so the latest build is the one
                    // loaded.
                    File.Copy(dll, Path.Combine(PluginDir, Path.GetFileName(dll)), true);
                }
            }
            // The channel list sets what the monitor test expects: CH1 in unit V with a value near
            // 1.5. The port actually in use is read back from Port after Start.
            mInstrument = new InstrumentServer("LR8450", "250101001", "CH1:Voltage:V:1.5,CH2:Temperature:degC:25", 0);
            mInstrument.Start();
            // Scanning only the loopback address keeps the LAN scan on this machine, and the port
            // map tells it which port to try for this model.
            Settings_BrilavelCommunicationLib.Default.ScanAddresses = "127.0.0.1";
            Settings_BrilavelCommunicationLib.Default.jsonPortDefine = "{\"ports\":[{\"model\":\"LR8450\",\"port\":" + mInstrument.Port + "}]}";
            mView = new HostView();
        }

        public void Dispose()
        {
            // Stops the server after each test so the next constructor can start a new one.
            mInstrument.Stop();
            mView.Dispose();
        }

        /// <summary>
        /// Initialize can add several controllers to mView; the last MainViewController is the one
        /// this call created.
        /// </summary>
        private MainViewController CreateMainController()
        {
            new FactoryMainView().Initialize(mView);
            return mView.Controllers.OfType<MainViewController>().Last();
        }

        /// <summary>
        /// Returns on success or after 30 seconds without failing, so a timeout shows up as a
        /// failed assertion afterwards. DoEvents lets queued window messages run while the test
        /// thread waits.
        /// </summary>
        private static void WaitFor(Func<bool> done)
        {
            DateTime limit = DateTime.Now.AddSeconds(30);
            while (!done() && DateTime.Now < limit)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
        }

        [Fact]
        public void PluginManager_LoadsThePluginsOfThePluginFolder()
        {
            // Only plug-ins actually copied into the folder are expected, so the test still holds
            // on a machine where some of them were not built.
            var expected = new Dictionary<string, string> { { "PBattery.dll", "battery" }, { "PGeneral.dll", "general" }, { "PLogging.dll", "logging" }, { "PPDF.dll", "pdf" } }
                .Where(p => File.Exists(Path.Combine(PluginDir, p.Key))).Select(p => p.Value).ToList();
            var manager = new PluginManager();

            manager.InitUpdatePlugins();

            List<string> names = manager.mPdefinePlugins.Select(p => p.Metadata.Name).ToList();
            // xUnit's Subset takes the superset first: every expected name must be among the
            // loaded ones, and extra loaded plug-ins are allowed.
            Assert.Subset(new HashSet<string>(names), new HashSet<string>(expected));
            // Each define item must carry a name, whichever plug-ins were loaded.
            foreach (PluginItem item in manager.PluginItemCollection.DicDefine.Values)
            {
                Assert.False(string.IsNullOrEmpty(item.Name));
            }
        }

        [Fact]
        public void PluginManager_MakesTheFolderOfEverySpecificDataEntryOnFirstRun()
        {
            // Deleting the folder first makes this a first run for the plug-in.
            string root = Path.Combine(CommonHeaderUtility.GetProgramFilesCommonDir(ProgramFilesCommonDirType.Plugin_Periphery, false), "twofolders");
            if (Directory.Exists(root)) Directory.Delete(root, true);
            string dll = Path.Combine(PluginDir, "TwoFolderDefine.dll");
            // Copies this test assembly, which holds TwoFolderDefine, into the plug-in folder so
            // it gets loaded; the finally deletes it again so other tests do not load it.
            File.Copy(typeof(TwoFolderDefine).Assembly.Location, dll, true);

            try { new PluginManager().InitUpdatePlugins(); }
            finally { File.Delete(dll); }

            Assert.True(Directory.Exists(Path.Combine(root, "a")));
            Assert.True(Directory.Exists(Path.Combine(root, "b")));
        }

        [Fact]
        public void LanScan_FindsTheInstrumentOnThisMachine()
        {
            MainViewController controller = CreateMainController();
            bool updated = false;
            // Subscribed before the scan starts so the event cannot be missed.
            controller.Model.RepositoryInterface.LanUpdator.LanRepositoryUpdated += (s, e) => updated = true;

            controller.Execute(controller.CommandStartLanScan, new Dictionary<string, object> { { "isConsoleCall", false } }, null);
            WaitFor(() => updated);

            // The repository may hold empty entries; Single demands exactly one real entry, the
            // server found on loopback.
            LanInterface lan = controller.Model.RepositoryInterface.LanRepository.Single(l => !l.IsEmpty);
            Assert.Equal("LR8450", lan.Instrument);
            Assert.Equal("250101001", lan.Serial);
            Assert.Equal("127.0.0.1", lan.Ip);
            Assert.Equal(mInstrument.Port.ToString(), lan.Port);
            Assert.Equal(ELanReadyState.Discovered, lan.ReadyState);
        }

        [Fact]
        public void LanScan_ReplacesTheListedEntryOfTheInstrumentItFindsAgain()
        {
            // The entry describes the same instrument as the server, with the same serial,
            // address, port and MAC, but is marked not ready and unchecked.
            MainViewController controller = CreateMainController();
            // Added by address in an earlier pass; its last check did not reach it.
            controller.Model.RepositoryInterface.AddToTop(new LanInterface
            {
                Instrument = "LR8450", Serial = "250101001", Ip = "127.0.0.1", Port = mInstrument.Port.ToString(),
                Mac = mInstrument.Mac, IsManualTcp = true, Ready = false, ReadyState = ELanReadyState.Unchecked,
            });
            bool updated = false;
            controller.Model.RepositoryInterface.LanUpdator.LanRepositoryUpdated += (s, e) => updated = true;

            controller.Execute(controller.CommandStartLanScan, new Dictionary<string, object> { { "isConsoleCall", false } }, null);
            WaitFor(() => updated);

            // Single shows the scan updated the listed entry rather than adding a second one for
            // the same instrument.
            LanInterface lan = controller.Model.RepositoryInterface.LanRepository.Single(l => !l.IsEmpty);
            // Once found again, the entry turns ready and discovered.
            Assert.True(lan.Ready);
            Assert.Equal(ELanReadyState.Discovered, lan.ReadyState);
        }

        [Fact]
        public void ManualLanForImport_LoadsTheSavedInstrumentBack()
        {
            RepositoryInterface repository = CreateMainController().Model.RepositoryInterface;
            // No port is given; the round trip only checks that the serial comes back.
            repository.AddToTop(new LanInterface { Instrument = "LR8450", Serial = "250101009", Ip = "127.0.0.1", IsManualTcp = true });
            repository.SaveManualLanInstrumentsForImport();
            // Clearing the in-memory list makes the load the only possible source of the entry.
            repository.LanRepository.Clear();

            repository.LoadManualLanInstrumentsForImport();

            Assert.Equal("250101009", Assert.Single(repository.LanRepository, l => !l.IsEmpty).Serial);
        }

        [Fact]
        public void Monitor_DeliversTheValueOfTheSelectedChannel()
        {
            // The main controller goes both to the logging factory and to SetProducts.
            MainViewController main = CreateMainController();
            new FactoryRealTimeLogging().Initialize(mView, main);
            RealTimeLoggingMainController controller = mView.Controllers.OfType<RealTimeLoggingMainController>().Last();
            mView.Show();
            var products = new ProductList();
            // The channel map selects CH1 only, while the server offers both CH1 and CH2.
            products.AddProduct("BRILAVEL", "LR8450", "250101001", "V1.00",
                new ConnectionLan("127.0.0.1", mInstrument.Port.ToString(), Guid.NewGuid().ToString(), "", "LR8450", false),
                new Dictionary<string, object> { { "channels", new Dictionary<string, string> { { "CH1", "Voltage" } } } });
            var configuration = new Dictionary<string, object>
            {
                { "intervalMs", 1000 }, { "intervalMonitorMs", 200 }, { "duration", TimeSpan.Zero }, { "devideCount", 0L },
                { "timeoutConnect", 1000 }, { "timeoutReceive", 1000 },
            };
            List<Dictionary<string, object>> qmeas = null;
            // Keeps the list from the latest measurement notification; the wait below ends at the
            // first one.
            controller.MeasurementNotify += p => qmeas = ((QmeasCompletedEventArgs)p["QmeasCompletedEventArgs"]).Qmeas;

            controller.SetProducts(products, configuration, main);
            controller.QMeasStart();
            WaitFor(() => qmeas != null);
            // Stops once a result has arrived, so the assertions run on a fixed list.
            controller.QMeasStop(false);

            // Single shows that CH2 is not reported, although served, because it was not selected.
            Dictionary<string, object> ch1 = Assert.Single(qmeas);
            Assert.Equal("CH1", ((Dictionary<string, string>)ch1["sensor"])["ch"]);
            Assert.Equal("V", ch1["unit"]);
            // The value is 1.5 from the server's channel list, give or take ten percent: 1.35 to
            // 1.65. It arrives as text and is parsed with the invariant culture, so a culture that
            // uses a decimal comma does not break the parse.
            Assert.InRange(double.Parse((string)ch1["value"], CultureInfo.InvariantCulture), 1.35, 1.65);
        }

        [Fact]
        public void Monitor_GivesEachGraphANextDefaultColor()
        {
            var model = new RealTimeLoggingModel();

            // Each read of GetGraphColor hands out the next colour, so two reads in a row differ.
            Assert.NotEqual(model.GetGraphColor, model.GetGraphColor);
        }

        [Fact]
        public void SaveLog_WritesTheOperationsCountedSinceTheLastSave()
        {
            MainViewController controller = CreateMainController();
            // Clears counts left by earlier tests so only the two updates below are saved.
            AppGlobalVariable.LogOperation = null;
            AppGlobalVariable.UpdateOperation("function_map_editor");
            // Two updates of the same type add up to one summary entry with count 2, stored as the
            // text "2".
            AppGlobalVariable.UpdateOperation("function_map_editor");

            // productversion 1.0 matches the version the LogManager below is created with, so that
            // manager loads the log just written.
            controller.Execute(controller.CommandSaveLog, new Dictionary<string, object> { { "productversion", "1.0" } }, null);

            var log = new LogManager("1.0");
            log.Load();
            var operation = Assert.Single(log._Log.Log.LogOperationSummary);
            Assert.Equal("function_map_editor", operation.Type);
            Assert.Equal("2", operation.Count);
            // Saving empties the in-memory counts, so the next save starts from zero.
            Assert.Empty(AppGlobalVariable.LogOperation);
        }
    }
}

namespace MonitoringLibrary.Tests
{
    using Brilavel.SmartSite.LibBridge;
    using Brilavel.SmartSite.MainObject;

    /// <summary>
    /// Builds a configuration with one hub holding one measurement module, then checks that
    /// comments changed through SetSetting are what GetSetting returns.
    /// </summary>
    public class ClassHelperTests
    {
        [Fact]
        public void SetSetting_WritesWhatGetSettingReadsBack()
        {
            // A configuration under /SIM with one logger under a hub, made as 008 makes it.
            Brilavel.SmartSite.Lib.ModuleSystem.SetSIMULATION(true);
            ModuleAppSetting.InitSSUSetting();
            ClassLogEx.LogStart();
            // The bridge creators let the module manager build hub and measurement modules; they
            // are static and stay set after this test.
            ClassBridge.ComModuleCreator = (mm, type, id, isNew) => new Class_HUB((ClassModuleManager)mm, type, id);
            ClassBridge.MeasModuleCreator = (mm, type, id, com, isNew) => ModuleHelper.CreateMeasModule((ClassComModule)com, (ClassModuleManager)mm, type, id, isNew);
            // A random eight-character suffix keeps runs from sharing a configuration folder,
            // which the finally deletes.
            var manager = new ClassSystemManager("T" + Guid.NewGuid().ToString("N").Substring(0, 8), true, null);
            try
            {
                manager.InMapEditor = true;
                manager.SetChCountModel(1, 1, 2);
                manager.SetModuleChannel(new Dictionary<string, string>(), "LR8450", "250101001", new List<string> { "CH1", "CH2" },
                                         new List<string> { "Voltage", "Temperature" }, new List<string> { "V", "degC" });
                ClassModuleManager modules = manager.GetModuleManager;
                ClassComModule com = modules.AddModuleCom(SysDefine.MODULE_HUB, modules.GetRouteTreeNode());
                ClassMeasModule module = modules.AddModuleMeas(SysDefine.MODULE_LR8400, SysDefine.SearchTreeNode(modules.GetRouteTreeNode(), com));
                H2300.ClassRecord record = null;
                Module230x.ClassLowPower lowPower = null;
                ModuleMeasMember.ClassMeasMemberSetting[] members = null;

                // GetSetting fills the three refs from the module's current settings.
                ClassHelper.GetSetting(module, ref record, ref lowPower, ref members);
                lowPower.Comment = "monitored";
                members[0].Comment = "first channel";
                ClassHelper.SetSetting(module, record, lowPower, members, module.ModuleID);
                // Nulling the refs makes the second GetSetting supply fresh objects, so the
                // asserts cannot pass merely on the instances edited above.
                lowPower = null;
                members = null;
                ClassHelper.GetSetting(module, ref record, ref lowPower, ref members);

                Assert.Equal("monitored", lowPower.Comment);
                Assert.Equal("first channel", members[0].Comment);
            }
            finally
            {
                // Removes the folder the configuration was written to, even when an assertion
                // fails.
                Directory.Delete(manager.GetConfigurationPath(false), true);
            }
        }
    }
}

namespace MonitoringLibrary.Tests
{
    using BRILAVEL.GENNECT.One.Common.Utilities;
    using Brilavel.SmartSite.MainObject;

    public class MonitorBufferTests
    {
        /// <summary>
        /// Builds one measured sample in the shape the buffer reads: a sensor map of model, serial
        /// and channel, plus value, exponent and unit text, with empty datetime and si fields.
        /// </summary>
        private static Dictionary<string, object> Measured(string ch, string value)
        {
            return new Dictionary<string, object>
            {
                { "sensor", new Dictionary<string, string> { { "model", "LR8450" }, { "serial", "250101001" }, { "ch", ch } } },
                { "datetime", "" }, { "value", value }, { "exp", "E+00" }, { "unit", "V" }, { "si", "" },
            };
        }

        [Fact]
        public void Alarm_FilesTheBufferedValuesOfAChannelMissingFromTheFirstSample()
        {
            // A fresh temp folder per run, so the single logging.json found below can only come
            // from this test.
            string root = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            var buffer = new ClassFuncMonitorBuffer(root, "MonitoringLibrary.Tests", null, null);
            buffer.StartWatchAlarm(buffer.Interval, 8, 0);
            try
            {
                // CH2 gave no answer in the first round.
                DateTime time = new DateTime(2024, 5, 1, 10, 0, 0);
                // Two samples one second apart: the first holds CH1 only, the second CH1 and CH2.
                buffer.AddBuffer(new QmeasCompletedEventArgs(time, new List<Dictionary<string, object>> { Measured("CH1", "+1.5000E+00") }),
                                 CommonUtility.TimeResolutionAbs.Time0_1Sec);
                buffer.AddBuffer(new QmeasCompletedEventArgs(time.AddSeconds(1), new List<Dictionary<string, object>> { Measured("CH1", "+1.5100E+00"), Measured("CH2", "+2.5000E+00") }),
                                 CommonUtility.TimeResolutionAbs.Time0_1Sec);

                // One default alarm triggers filing of the buffered samples; the file does not
                // appear at once, so the loop below polls for it for up to 10 seconds.
                buffer.TriggerBuffer(new[] { new ClassAlarmData() });
                DateTime limit = DateTime.Now.AddSeconds(10);
                while (!(Directory.Exists(root) && Directory.GetFiles(root, "logging.json", SearchOption.AllDirectories).Any()) && DateTime.Now < limit)
                {
                    Thread.Sleep(20);
                }

                // Exactly one logging.json must exist anywhere under root; the empty array makes
                // the assert fail plainly when root was never created.
                string file = Assert.Single(Directory.Exists(root) ? Directory.GetFiles(root, "logging.json", SearchOption.AllDirectories) : new string[0]);
                // Channel keys join model, serial and channel with '#', so this key shows CH2's
                // values were filed even though CH2 was missing from the first sample.
                Assert.Contains("LR8450#250101001#CH2", File.ReadAllText(file));
            }
            finally
            {
                // Stops the alarm watch before deleting the folder it writes to.
                buffer.StopWatchAlarm();
                if (Directory.Exists(root))
                {
                    Directory.Delete(root, true);
                }
            }
        }
    }
}

/*
 * Runs the PQ3100 importer plug-in against a local simulator that serves a temporary SD card tree.
 * The constructor builds PQ3100/DATA1 with two files plus an empty DATA2, then starts
 * PQ3100Server. Some tests call the command wrapper directly. Others run the whole LAN import
 * through MEF on one shared UI thread, where a timer plays the user: it records and closes message
 * boxes, answers the folder dialog, and steps through the import window. Dispose stops the
 * simulator and deletes the tree, including the bank and copy folders the import writes.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel.Composition.Hosting;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using PluginContract;
using PPQ3100Importer;
using PQ3100Sim;
using Xunit;

public class PQ3100ImportTests : IDisposable
{
    /// <summary>
    /// A unique temp folder per test instance, holding the device tree, the bank and the copy
    /// target.
    /// </summary>
    private readonly string mDir = Path.Combine(Path.GetTempPath(), "pq3100-" + Guid.NewGuid().ToString("N"));
    private readonly PQ3100Server mSim;
    /// <summary>
    /// 70000 bytes of i*7 cut to a byte, so the download can be compared byte for byte and its size
    /// checked.
    /// </summary>
    private readonly byte[] mItv = Enumerable.Range(0, 70000).Select(i => (byte)(i * 7)).ToArray();

    public PQ3100ImportTests()
    {
        string data1 = Path.Combine(mDir, "device", "SD", "PQ3100", "DATA1");
        Directory.CreateDirectory(data1);
        Directory.CreateDirectory(Path.Combine(mDir, "device", "SD", "PQ3100", "DATA2"));
        File.WriteAllText(Path.Combine(data1, "A.SET"), "FREQ=50");
        File.WriteAllBytes(Path.Combine(data1, "B.ITV"), mItv);
        // The simulator is given port 0, and the tests connect afterwards through mSim.Port.
        mSim = new PQ3100Server(Path.Combine(mDir, "device"), 0);
        mSim.Start();
    }

    public void Dispose()
    {
        mSim.Stop();
        Directory.Delete(mDir, true);
    }

    [Fact]
    public void Wrapper_lists_the_folders_and_files_of_the_instrument()
    {
        var wrap = new PQ3100CommandWrapper("127.0.0.1", mSim.Port);
        Assert.Equal(ESDExist.ON, wrap.GetSDExist());
        // Folder queries take a path without a leading backslash, and an empty path lists the
        // root. GetFileList below takes one that starts with a backslash.
        Assert.Equal(new[] { "PQ3100" }, wrap.GetChildFolder("", EMEDIA.SDCard));
        Assert.Equal(new[] { "DATA1", "DATA2" }, wrap.GetChildFolder("PQ3100", EMEDIA.SDCard));
        Dictionary<string, int> files = wrap.GetFileList("\\PQ3100\\DATA1", EMEDIA.SDCard);
        // Files come back as name to size, in the order A.SET, B.ITV. B.ITV reports the 70000
        // bytes written.
        Assert.Equal(new[] { "A.SET", "B.ITV" }, files.Keys.ToArray());
        Assert.Equal(70000, files["B.ITV"]);
    }

    [Fact]
    public void Import_downloads_the_folder_into_the_bank_with_its_header()
    {
        List<string> shown;
        List<CommonHeader> headers;
        // The device path uses backslashes, and UseImportWindow splits it to walk the folder tree.
        int ret = RunImport("PQ3100\\DATA1", out headers, out shown);

        Assert.Equal(1, ret);
        CommonHeader h = headers.Single();
        Assert.Equal("PQ3100", h.Type);
        Assert.Equal(new[] { "PQ3100" }, h.Model);
        Assert.Equal(new[] { mSim.Serial }, h.Serial);
        // The download is stored under the header's Folder in the bank, mirroring SD/PQ3100/DATA1.
        // It is also stored in the copy folder chosen in the folder dialog.
        Assert.Equal(mItv, File.ReadAllBytes(Path.Combine(mDir, "bank", h.Folder, "SD", "PQ3100", "DATA1", "B.ITV")));
        Assert.Equal(mItv, File.ReadAllBytes(Path.Combine(mDir, "copy", "DATA1", "B.ITV")));
        // No message box appeared.
        Assert.Empty(shown);
    }

    [Fact]
    public void Import_refuses_the_folder_being_recorded()
    {
        // The simulator reports that it is recording into DATA1, the folder being imported.
        mSim.State = "RUN";
        mSim.SaveFolder = "DATA1";
        List<string> shown;
        List<CommonHeader> headers;
        int ret = RunImport("PQ3100\\DATA1", out headers, out shown);

        Assert.Equal(0, ret);
        Assert.Empty(headers);
        // The only message shown is the recording-folder error from the plug-in's resources.
        Assert.Equal(new[] { PPQ3100Importer.Properties.Resources.Msg_Error_Dl_RecordingFolder }, shown);
        Assert.False(Directory.Exists(Path.Combine(mDir, "copy", "DATA1", "B.ITV")));
    }

    [Fact]
    public void A_lost_connection_is_a_CommandException()
    {
        var wrap = new PQ3100CommandWrapper("127.0.0.1", mSim.Port);
        // One successful query first shows the connection worked before the server stops.
        Assert.Equal("PQ3100", wrap.GetIdnInfo().Model);
        mSim.Stop();
        Assert.Throws<CommandException>(() => wrap.GetFileList("\\PQ3100\\DATA1", EMEDIA.SDCard));
    }

    /// <summary>One thread for the windows of every test (Mono's forms keep to the first thread that shows one).</summary>
    private static readonly Lazy<Control> UiThread = new Lazy<Control>(() =>
    {
        // The thread creates a control, signals ready, then runs a message loop with no form. That
        // loop pumps every later window and the work sent through the control.
        Control marshal = null;
        Exception failed = null;
        var ready = new ManualResetEvent(false);
        var t = new Thread(() =>
        {
            try
            {
                marshal = new Control();
                // CreateControl forces the handle to exist, which BeginInvoke from other threads
                // needs.
                marshal.CreateControl();
            }
            catch (Exception e)
            {
                // On failure the thread ends without a loop. Setting ready in finally lets the
                // waiting thread go on and rethrow the error.
                failed = e;
                return;
            }
            finally
            {
                ready.Set();
            }
            Application.Run();
        }) { IsBackground = true };
        // Single-threaded apartment, as Windows Forms dialogs need.
        t.SetApartmentState(ApartmentState.STA);
        t.Start();
        ready.WaitOne();
        if (failed != null) throw failed;
        return marshal;
    });

    /// <summary>
    /// Runs the plug-in's LAN import as the host does (MEF), doing the user's part in its window: Display,
    /// select the folder, Import, the copy folder, Close. Returns the message boxes shown.
    /// </summary>
    private int RunImport(string devicePath, out List<CommonHeader> headers, out List<string> shown)
    {
        var msgs = new List<string>();
        List<CommonHeader> result = null;
        int ret = 0;
        // The whole import runs on the UI thread, while the test thread only waits for it to
        // finish.
        IAsyncResult run = UiThread.Value.BeginInvoke((Action)(() =>
        {
            // Loads the plug-in assembly into a MEF container, as the host does, and takes the one
            // import whose metadata Name is PQ3100.
            IPImport import = new CompositionContainer(new AssemblyCatalog(typeof(PImportPQ3100).Assembly))
                .GetExports<IPImport, IPImportMetadata>().Single(e => e.Metadata.Name == "PQ3100").Value;
            // Every 200 ms the timer looks at the open forms while RunImport sits in its modal
            // windows.
            var timer = new System.Windows.Forms.Timer { Interval = 200 };
            bool started = false;
            timer.Tick += (s, e) =>
            {
                // Copies OpenForms into an ArrayList first, since closing a form inside the loop
                // changes that collection.
                foreach (Form f in new ArrayList(Application.OpenForms))
                {
                    // A form with a private msgbox_text field is taken as a message box. Its text
                    // is recorded and the form is closed.
                    FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    if (text != null)
                    {
                        msgs.Add((string)text.GetValue(f));
                        f.Close();
                    }
                    else if (f.GetType().GetField("owner", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(f) is FolderBrowserDialog dlg)
                    {
                        // A form owned by a FolderBrowserDialog gets the copy folder as its path,
                        // then its OK button is clicked.
                        dlg.SelectedPath = Path.Combine(mDir, "copy");
                        f.Controls.OfType<Button>().First(b => b.DialogResult == DialogResult.OK || b.Text == "OK").PerformClick();
                    }
                    else if (f.Name == "FrmCommandImport" && f.Visible && !started)
                    {
                        started = true;
                        // started makes the import window be driven only once. The steps are
                        // posted, so this tick returns before the modal windows they open.
                        f.BeginInvoke((Action)(() => UseImportWindow(f, devicePath)));
                    }
                }
            };
            timer.Start();
            // The copy folder has to exist before the folder dialog picks it.
            Directory.CreateDirectory(Path.Combine(mDir, "copy"));
            ret = import.RunImport(EPluginInterface.LAN, new CommInfoLan { Ip = "127.0.0.1", Port = mSim.Port },
                Path.Combine(mDir, "bank"), new PCommonOpt(), out result);
            timer.Stop();
        }));
        // Fails the test if the import has not finished within 60 s.
        Assert.True(run.AsyncWaitHandle.WaitOne(60000));
        headers = result;
        shown = msgs;
        return ret;
    }

    /// <summary>The user's part in the import window (posted: the clicks open modal windows).</summary>
    private static void UseImportWindow(Form f, string devicePath)
    {
        // Display fills the folder tree that the path is then walked through.
        Click(f, "btnDisplay");
        var tv = (TreeView)f.Controls.Find("tvFolder", true)[0];
        TreeNodeCollection nodes = tv.Nodes;
        TreeNode node = null;
        foreach (string part in devicePath.Split('\\'))
        {
            // Each parent is expanded before its children are searched. The first part has no
            // parent, so the null node is skipped.
            node?.Expand();
            node = nodes.Cast<TreeNode>().First(n => n.Text == part);
            nodes = node.Nodes;
        }
        // The last node of the path is selected, then Download runs and the window is closed.
        tv.SelectedNode = node;
        Click(f, "btnDownLoad");
        Click(f, "btnClose");
    }

    private static void Click(Form f, string name)
    {
        ((Button)f.Controls.Find(name, true)[0]).PerformClick();
    }
}

// Stand-in for the viewer programs the suite starts and does not hold: SmartSiteViewer.exe (record
// data .hrp, 008 Form2354ReadCF / Rec>Viewer), SSWv.exe (alarm waves, 014 ClassAlarmManager /
// ClassControlSSSWv) and SSGraph.exe (trend graph, 014 ClassFileMapTG). It shows the arguments it
// was started with and, for each one naming a file, the file's size and its first bytes as text.
using System;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace ViewerStandIn
{
    static class Program
    {
        const int ShowBytes = 4096;

        [STAThread]
        static void Main(string[] args)
        {
            string name = Path.GetFileName(Environment.GetCommandLineArgs()[0]);
            var text = new StringBuilder();
            text.AppendLine(args.Length == 0 ? "(no file given)" : "Arguments: " + string.Join(" ", args));
            foreach (string a in args)
            {
                string f = a.Replace('\\', Path.DirectorySeparatorChar);
                if (!File.Exists(f)) continue;
                byte[] data = File.ReadAllBytes(f);
                text.AppendLine().AppendLine(f + " (" + data.Length + " bytes)");
                text.AppendLine(Encoding.Default.GetString(data, 0, Math.Min(data.Length, ShowBytes)).Replace("\0", "."));
            }
            var box = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, Text = text.ToString() };
            var form = new Form { Text = name, Width = 640, Height = 400 };
            form.Controls.Add(box);
            Application.Run(form);
        }
    }
}

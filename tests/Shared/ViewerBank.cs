using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;

/// <summary>A data bank in a new temporary folder (GENNECT_COMMON_DIR points at it), removed on Dispose.</summary>
public sealed class ViewerBank : IDisposable
{
    public readonly string Root = Path.Combine(Path.GetTempPath(), "viewer-bank-" + Guid.NewGuid().ToString("N"));

    public ViewerBank()
    {
        Directory.CreateDirectory(Root);
        Environment.SetEnvironmentVariable("GENNECT_COMMON_DIR", Root);
    }

    public void Dispose()
    {
        Directory.Delete(Root, true);
    }

    /// <summary>A data set in the bank (&lt;bank&gt;/&lt;guid&gt;/&lt;file&gt;) and the header file the plug-in hands the viewer.</summary>
    public string HeaderFileOf(CommonHeader header, string file, string content)
    {
        header.Folder = Guid.NewGuid().ToString();
        Directory.CreateDirectory(Path.Combine(Root, header.Folder));
        File.WriteAllText(Path.Combine(Root, header.Folder, file), content);
        string path = Path.Combine(Root, "work", Guid.NewGuid().ToString(), "common_header.json");
        Directory.CreateDirectory(Path.GetDirectoryName(path));
        File.WriteAllText(path, JsonSerializer.Serialize(new List<CommonHeader> { header }));
        return path;
    }

    /// <summary>Runs a call and returns the texts of the message boxes it shows (each closed at once).</summary>
    public static List<string> Dialogs(Action run)
    {
        var texts = new List<string>();
        using (var timer = new Timer { Interval = 200 })
        {
            timer.Tick += (s, e) =>
            {
                foreach (Form f in new ArrayList(Application.OpenForms))
                {
                    FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    if (text == null) continue;
                    texts.Add((string)text.GetValue(f));
                    f.Close();
                }
            };
            timer.Start();
            run();
        }
        return texts;
    }
}

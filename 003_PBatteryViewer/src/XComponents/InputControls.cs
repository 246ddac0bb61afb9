/*
 * Small control subclasses: two only add a settable property, and the rich text box lists headings
 * with their values.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace PBatteryViewer.XComponents
{
    /// <summary>読み取り専用でも選択を変えられないコンボボックス</summary>
    public class ComboBoxEx : ComboBox
    {
        public bool ReadOnly { get; set; }

    }

    /// <summary>空の時にウォーターマークを表示するテキストボックス</summary>
    public class WatermarkTextBox : TextBox
    {
        public string WatermarkText { get; set; }
    }

    /// <summary>ヘッダの項目と値を一覧表示するリッチテキストボックス</summary>
    public class RichTextBoxEx : RichTextBox
    {
        public void UpdatePropertyValues(Dictionary<string, List<string>> property_values)
        {
            // Clears first, then writes each key in bold with its values indented on the lines
            // below. For example, {"Title": ["a", "b"]} gives "Title", "  a", "  b".
            Clear();
            foreach (var kv in property_values)
            {
                SelectionFont = new Font(Font, FontStyle.Bold);
                AppendText(kv.Key + "\n");
                SelectionFont = Font;
                foreach (string v in kv.Value) AppendText("  " + v + "\n");
            }
        }
    }
}

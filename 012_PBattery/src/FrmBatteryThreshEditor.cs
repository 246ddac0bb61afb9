/*
 * Edits a threshold table in a grid and, on Save, writes the whole table as JSON to the given
 * file. The grid is bound to the table's threshold list, so edits change the table object itself.
 * Close leaves those changes in memory but does not touch the file.
 */
using System;
using System.IO;
using System.Text;
using System.Windows.Forms;
using BRILAVEL.GENNECT.One.Common.Utilities.Serializer;
using PluginContract;
using PluginContract.Helper;

namespace PBattery
{
    /// <summary>
    /// しきい値テーブルの編集フォーム: 表を編集し、保存でテーブルのJSONファイルに書き戻す
    /// </summary>
    public class FrmBatteryThreshEditor : Form
    {
        private readonly BatteryThreshTable mTable;
        private readonly string mFilepath;

        public FrmBatteryThreshEditor(BatteryThreshTable table, string filepath, bool is_device, CommInfoUsb usb)
        {
            mTable = table;
            mFilepath = filepath;
            Text = Properties.Resources.Txt_ThreshEditor;
            ClientSize = new System.Drawing.Size(720, 480);
            StartPosition = FormStartPosition.CenterParent;

            // Rows cannot be added or deleted, so the number of thresholds stays as given.
            DataGridView dgv = new DataGridView { Dock = DockStyle.Fill, AllowUserToAddRows = false, AllowUserToDeleteRows = false };
            dgv.DataSource = new BindingSource { DataSource = mTable.Thresholds };
            Button btnSave = new Button { Text = "Save", Dock = DockStyle.Right };
            Button btnClose = new Button { Text = "Close", DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
            btnSave.Click += btnSave_Click;
            Panel pnl = new Panel { Dock = DockStyle.Bottom, Height = 28 };
            pnl.Controls.Add(btnSave);
            pnl.Controls.Add(btnClose);
            Controls.Add(dgv);
            Controls.Add(pnl);
            // Escape triggers Close, which returns Cancel.
            CancelButton = btnClose;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                // The file is overwritten, not appended to, and written as UTF-8.
                using (StreamWriter sw = new StreamWriter(mFilepath, false, Encoding.UTF8))
                {
                    sw.Write(JsonSerializer.Serialize<BatteryThreshTable>(mTable, (Encoding)null));
                }
                // Setting DialogResult closes the form when it is shown as a dialog, reporting OK
                // to the caller.
                DialogResult = DialogResult.OK;
            }
            catch (Exception ex)
            {
                // Any failure shows its message and leaves the form open for another try.
                MessageHelper.ShowMsgErrorEx(ex.Message, this);
            }
        }
    }
}

/*
 * Modal dialog that asks for one line of text and exposes it through Title. Enter and Escape are
 * mapped to the OK and Cancel buttons, and each button closes the dialog by setting DialogResult,
 * so the caller checks for OK before trusting Title.
 */
using System.Windows.Forms;

namespace PBattery
{
    /// <summary>
    /// 新規しきい値テーブルのタイトル入力フォーム
    /// </summary>
    public class FrmBatteryTitleInput : Form
    {
        private readonly TextBox tbxTitle = new TextBox { Dock = DockStyle.Top };

        /// <summary>入力されたタイトル</summary>
        public string Title
        {
            // Title is read live from the text box, so it holds whatever was typed, including an
            // empty string, even when the dialog was cancelled.
            get { return tbxTitle.Text; }
        }

        public FrmBatteryTitleInput()
        {
            Text = Properties.Resources.Txt_TitleInput;
            ClientSize = new System.Drawing.Size(320, 60);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            Button btnOk = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Right };
            Button btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
            Panel pnl = new Panel { Dock = DockStyle.Bottom, Height = 28 };
            pnl.Controls.Add(btnOk);
            pnl.Controls.Add(btnCancel);
            Controls.Add(pnl);
            Controls.Add(tbxTitle);
            AcceptButton = btnOk;
            CancelButton = btnCancel;
        }
    }
}

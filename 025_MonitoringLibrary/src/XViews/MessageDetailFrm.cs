/*
 * Fixed dialog titled with the application's product name. It shows a message, a read-only
 * scrolling detail text, and buttons built from a MessageBoxButtons value. Each button closes the
 * dialog with its own DialogResult.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MonitoringLibrary.XViews
{
    /// <summary>
    /// メッセージと詳細(複数行)を表示するメッセージボックス
    /// </summary>
    public class MessageDetailFrm : Form
    {
        public MessageDetailFrm(string message, string detail, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            SuspendLayout();
            Text = Application.ProductName;
            ClientSize = new Size(420, 260);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            var lblMessage = new Label { Text = message, Location = new Point(12, 12), Size = new Size(396, 40) };
            var txtDetail = new TextBox { Text = detail, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, Location = new Point(12, 56), Size = new Size(396, 150) };
            var pnlButtons = new FlowLayoutPanel { FlowDirection = FlowDirection.RightToLeft, Dock = DockStyle.Bottom, Height = 40, Padding = new Padding(6) };
            // Buttons are added in the order GetResults lists them, and the right-to-left panel
            // puts the first one at the far right.
            foreach (DialogResult result in GetResults(buttons))
            {
                var button = new Button { Text = result.ToString(), DialogResult = result };
                pnlButtons.Controls.Add(button);
                // When several buttons match, the last Cancel or No in the list becomes
                // CancelButton. For YesNoCancel that is No, since Cancel comes first.
                if (result == DialogResult.Cancel || result == DialogResult.No) CancelButton = button;
                // AcceptButton takes the first button added, the one shown rightmost.
                if (AcceptButton == null) AcceptButton = button;
            }
            Controls.Add(lblMessage);
            Controls.Add(txtDetail);
            Controls.Add(pnlButtons);
            ResumeLayout(false);
        }

        /// <summary>
        /// ボタンの並び(右から)
        /// </summary>
        private static DialogResult[] GetResults(MessageBoxButtons buttons)
        {
            // Each array lists buttons right to left as displayed; YesNoCancel therefore reads
            // Yes, No, Cancel from the left. OK and any unlisted value give a single OK button.
            switch (buttons)
            {
                case MessageBoxButtons.OKCancel: return new[] { DialogResult.Cancel, DialogResult.OK };
                case MessageBoxButtons.YesNo: return new[] { DialogResult.No, DialogResult.Yes };
                case MessageBoxButtons.YesNoCancel: return new[] { DialogResult.Cancel, DialogResult.No, DialogResult.Yes };
                case MessageBoxButtons.RetryCancel: return new[] { DialogResult.Cancel, DialogResult.Retry };
                case MessageBoxButtons.AbortRetryIgnore: return new[] { DialogResult.Ignore, DialogResult.Retry, DialogResult.Abort };
                default: return new[] { DialogResult.OK };
            }
        }
    }
}

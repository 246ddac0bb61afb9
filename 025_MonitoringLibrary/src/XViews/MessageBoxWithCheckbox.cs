/*
 * Dialog showing a message, one check box preset from a state value, and either OK alone or OK
 * with Cancel. Callers read IsChecked once it has closed.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MonitoringLibrary
{
    /// <summary>
    /// チェックボックス付きのメッセージボックス
    /// </summary>
    public class MessageBoxWithCheckbox : Form
    {
        public enum MessageCheckBoxState
        {
            Unchecked,
            Checked,
        }

        private readonly CheckBox chkOption;

        public MessageBoxWithCheckbox(string text, string caption, string checkboxText, MessageCheckBoxState state, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            SuspendLayout();
            Text = caption;
            ClientSize = new Size(380, 130);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            var lblText = new Label { Text = text, Location = new Point(12, 12), Size = new Size(356, 40) };
            chkOption = new CheckBox { Text = checkboxText, Checked = state == MessageCheckBoxState.Checked, Location = new Point(12, 56), Size = new Size(356, 24) };
            var pnlButtons = new FlowLayoutPanel { FlowDirection = FlowDirection.RightToLeft, Dock = DockStyle.Bottom, Height = 40, Padding = new Padding(6) };
            // Only OKCancel adds a Cancel button; every other button set gets OK alone.
            bool hasCancel = buttons == MessageBoxButtons.OKCancel;
            if (hasCancel)
            {
                // Cancel is added first because the right-to-left panel places the first control
                // at the far right, leaving OK to its left.
                var btnCancel = new Button { Text = DialogResult.Cancel.ToString(), DialogResult = DialogResult.Cancel };
                pnlButtons.Controls.Add(btnCancel);
                // CancelButton makes Esc close with Cancel; AcceptButton below makes Enter close
                // with OK.
                CancelButton = btnCancel;
            }
            var btnOk = new Button { Text = DialogResult.OK.ToString(), DialogResult = DialogResult.OK };
            pnlButtons.Controls.Add(btnOk);
            AcceptButton = btnOk;
            Controls.Add(lblText);
            Controls.Add(chkOption);
            Controls.Add(pnlButtons);
            ResumeLayout(false);
        }

        public bool IsChecked
        {
            // Reads the check box live, so the value is available after ShowDialog returns, as
            // long as the form has not been disposed.
            get { return chkOption.Checked; }
        }
    }
}

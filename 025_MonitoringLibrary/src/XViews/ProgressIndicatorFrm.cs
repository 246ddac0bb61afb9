/*
 * Small busy window with a centred message above a marquee progress bar. It has no control box or
 * taskbar entry, and its text can be changed through Message while shown.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MonitoringLibrary.XViews
{
    /// <summary>
    /// 処理中であることを示す小さな画面(メッセージと進捗アニメーション)
    /// </summary>
    public class ProgressIndicatorFrm : Form
    {
        private readonly Label lblMessage;
        private readonly ProgressBar pgbIndicator;

        public ProgressIndicatorFrm(string message)
        {
            lblMessage = new Label { Text = message, AutoSize = false, Dock = DockStyle.Top, Height = 40, TextAlign = ContentAlignment.MiddleCenter };
            pgbIndicator = new ProgressBar { Style = ProgressBarStyle.Marquee, Dock = DockStyle.Top, Height = 20 };
            SuspendLayout();
            ClientSize = new Size(320, 72);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            // Without a control box the title bar offers no close button, so the owning code has
            // to close the window.
            ControlBox = false;
            ShowInTaskbar = false;
            Padding = new Padding(6);
            // Top-docked controls stack in reverse order of adding, so adding the bar first puts
            // the label above it.
            Controls.Add(pgbIndicator);
            Controls.Add(lblMessage);
            ResumeLayout(false);
        }

        public string Message
        {
            get { return lblMessage.Text; }
            set { lblMessage.Text = value; }
        }
    }
}

/*
 * Shows the suite's standard message boxes as extension methods on the message text, each
 * captioned with the application's product name. Every public method picks the buttons and icon
 * and calls the private Show, which uses the owner window when one is given. The method name tells
 * the icon and buttons, and Ex means an owner is passed. PluginMessageBox folds a title and a
 * run's messages into one error box.
 */
using System.Windows.Forms;

namespace PluginContract.Helper
{
    /// <summary>The suite's standard message boxes; the Ex variants take the owner window.</summary>
    public static class MessageHelper
    {
        private static string Caption
        {
            get { return Application.ProductName; }
        }

        /// <summary>
        /// A null owner falls back to the overload with no owner, so the methods without Ex behave
        /// like an Ex call given null.
        /// </summary>
        private static DialogResult Show(IWin32Window owner, string msg, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return owner == null
                ? MessageBox.Show(msg, Caption, buttons, icon)
                : MessageBox.Show(owner, msg, Caption, buttons, icon);
        }

        public static DialogResult ShowMsgError(this string msg)
        {
            return Show(null, msg, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        public static DialogResult ShowMsgErrorEx(this string msg, IWin32Window owner)
        {
            return Show(owner, msg, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// The result tells whether Yes or No was clicked.
        /// </summary>
        public static DialogResult ShowMsgErrorEx_YesNo(this string msg, IWin32Window owner)
        {
            return Show(owner, msg, MessageBoxButtons.YesNo, MessageBoxIcon.Error);
        }

        public static DialogResult ShowMsgInformation_Ok(this string msg)
        {
            return Show(null, msg, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        public static DialogResult ShowMsgInformationEx_Ok(this string msg, IWin32Window owner)
        {
            return Show(owner, msg, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        public static DialogResult ShowMsgInformationEx_OkCancel(this string msg, IWin32Window owner)
        {
            return Show(owner, msg, MessageBoxButtons.OKCancel, MessageBoxIcon.Information);
        }

        public static DialogResult ShowMsgWarning_Ok(this string msg)
        {
            return Show(null, msg, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        public static DialogResult ShowMsgWarningEx_Ok(this string msg, IWin32Window owner)
        {
            return Show(owner, msg, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        public static DialogResult ShowMsgWarningEx_OkCancel(this string msg, IWin32Window owner)
        {
            return Show(owner, msg, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning);
        }
    }

    /// <summary>Shows the messages gathered during a run under one title.</summary>
    public static class PluginMessageBox
    {
        /// <summary>
        /// The title is the first line, and each message adds a line with its ToString: "title:
        /// text", or only the text, with no details. A null collection shows only the title, and
        /// the box uses the error icon whatever the message types are.
        /// </summary>
        public static DialogResult Show(IWin32Window owner, string title, PMessageCollection messages)
        {
            var text = new System.Text.StringBuilder(title ?? "");
            if (messages != null)
            {
                foreach (PMessagePlugin m in messages)
                {
                    text.AppendLine();
                    text.Append(m.ToString());
                }
            }
            return MessageHelper.ShowMsgErrorEx(text.ToString(), owner);
        }
    }
}

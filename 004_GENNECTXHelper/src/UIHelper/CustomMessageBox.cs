/*
 * Passes owner, text, caption, buttons and icon straight to MessageBox.Show and returns the button
 * the user chose.
 */
using System.Windows.Forms;

namespace GENNECTXHelper.UIHelper.CustomMessageBoxHelper
{
    /// <summary>
    /// 親ウィンドウの中央に表示するメッセージボックスのヘルパークラスです。
    /// </summary>
    public static class CustomMessageBox
    {
        /// <summary>
        /// メッセージボックスを表示します。
        /// </summary>
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return MessageBox.Show(owner, text, caption, buttons, icon);
        }
    }
}

using System;
using System.Runtime.InteropServices;

namespace GENNECTXHelper
{
    /// <summary>
    /// プラットフォーム呼び出し用のメソッドライブラリです。
    /// </summary>
    internal static class NativeMethods
    {
        /// <summary>
        /// 指定したメッセージを指定のウィンドウに送信し、そのウィンドウのウィンドウプロシージャがメッセージを処理するまで戻りません。
        /// </summary>
        /// <param name="hWnd">Handle引数</param>
        /// <param name="msg">message</param>
        /// <param name="wParam">wordParam</param>
        /// <param name="lParam">lonParam</param>
        /// <returns>メッセージ処理の結果</returns>
        [DllImport("user32.dll", EntryPoint = "SendMessage")]
        internal static extern IntPtr SendMessage(HandleRef hWnd, int msg, IntPtr wParam, IntPtr lParam);
    }
}

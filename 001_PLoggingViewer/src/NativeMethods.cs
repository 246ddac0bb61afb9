/*
 * Declares a P/Invoke binding to the Win32 SendMessage function that passes its lParam as an
 * integer array.
 */
using System;
using System.Runtime.InteropServices;

namespace PLoggingViewer
{
    internal static class NativeMethods
    {
        [DllImport("User32.dll", EntryPoint = "SendMessage")]
        internal static extern IntPtr SendMessage(IntPtr hWnd, int msg, int wParam, int[] lParam);
    }
}

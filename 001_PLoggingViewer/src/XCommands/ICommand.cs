/*
 * Execute receives named parameters in a dictionary and hands a result object to a completion
 * callback.
 */
using System;
using System.Collections.Generic;

namespace PLoggingViewer.XCommands
{
    public interface ICommand
    {
        // 実行処理
        void Execute(Dictionary<string, object> parameter, Action<object> completion);
    }
}

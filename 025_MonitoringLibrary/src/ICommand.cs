using System;
using System.Collections.Generic;

namespace MonitoringLibrary
{
    /// <summary>
    /// MainViewControllerが実行するコマンドのインターフェイス
    /// </summary>
    public interface ICommand
    {
        /// <summary>
        /// コマンドを実行する
        /// </summary>
        /// <param name="parameter">パラメータ</param>
        /// <param name="completion">完了時のコールバック</param>
        void Execute(Dictionary<string, object> parameter, Action<object> completion);
    }
}

/*
 * Base class for the commands. It holds the controller that every derived command reads and
 * updates in its Execute.
 */
namespace PLoggingViewer.XCommands
{
    using BRILAVEL.GENNECT.One.Common;
    using BRILAVEL.GENNECT.One.Common.Model;
    using BRILAVEL.GENNECT.One.Common.Utilities;
    using PLogging;
    using PLoggingViewer.XController;

    /// <summary>
    /// RealtimeLoggingControllerの共通クラス
    /// </summary>
    internal class CommandRTLoggingCommon
    {
        #region メンバ変数
        /// <summary>
        /// 実時間ロギングコントローラー
        /// </summary>
        protected RealTimeLoggingMainController RTLoggingMainController;
        #endregion

        #region コンストラクタ
        /// <summary>
        /// 基本コンストラクタ
        /// </summary>
        /// <param name="realTimeLoggingMainController">実時間ロギングコントローラー</param>
        public CommandRTLoggingCommon(RealTimeLoggingMainController realTimeLoggingMainController)
        {
            // The controller is stored as given, without a null check, and each derived command
            // uses it, so callers must pass a live controller.
            RTLoggingMainController = realTimeLoggingMainController;
        }
        #endregion
    }
}

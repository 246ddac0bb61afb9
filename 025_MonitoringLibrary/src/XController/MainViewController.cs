/*
 * Mediates between a Windows Forms view and a DataViewerModel. Initiate stores both; after that,
 * the view gets command objects from the lazily built properties and runs them through Execute,
 * which passes the optional parameter dictionary and completion callback straight to the command.
 * Each command is constructed with this controller, so it reaches the view, model and real-time
 * logging controller through it. Before monitoring or map work starts,
 * IsExternalCommunicationRunning checks shared communication state through CommFeatureManager and
 * tells the user when another feature holds the connection. Initiate must run before View or Model
 * are read, because only Initiate assigns them.
 */
using GENNECTXHelper;
using BRILAVEL.GENNECT.Communication;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.XCommon;
using MonitoringLibrary.XViews;
using PluginContract.Helper;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;

namespace MonitoringLibrary.XController
{
    /// <summary>
    /// MonitorView, MapViewの共通コントローラ(調整中)
    /// </summary>
    public class MainViewController : IController
    {
        /// <summary>
        /// 運用対象のビュー
        /// </summary>
        private Form mView;

        /// <summary>
        /// Set only by Initiate; GetMapModelDeviceIcon dereferences it through Model, so calling
        /// that method before Initiate throws NullReferenceException.
        /// </summary>
        private DataViewerModel mModel;
        private RealTimeLoggingMainController mRTMainController;

        public Form View { get => mView; }
        public DataViewerModel Model { get => mModel; }
        /// <summary>
        /// Unlike View and Model this is settable from outside, and nothing in this class reads it;
        /// commands hold the controller and can reach it through this property.
        /// </summary>
        public RealTimeLoggingMainController RTMainController { get => mRTMainController; set => mRTMainController = value; }

        #region 各コマンドクラスを返すプロパティ
        private CommandCheckLanConnectionAll mCommandCheckLanConnectionAll;
        /// <summary>
        /// Each command property creates its command on first read, passing this controller, and
        /// caches it in the backing field, so later reads return the same instance.
        /// </summary>
        public ICommand CommandCheckLanConnectionAll => mCommandCheckLanConnectionAll ?? (mCommandCheckLanConnectionAll = new CommandCheckLanConnectionAll(this));

        private CommandCheckLanConnectionFinalize mCommandCheckLanConnectionFinalize;
        public ICommand CommandCheckLanConnectionFinalize => mCommandCheckLanConnectionFinalize ?? (mCommandCheckLanConnectionFinalize = new CommandCheckLanConnectionFinalize(this));

        private CommandDeleteManualLan mCommandDeleteManualLan;
        public ICommand CommandDeleteManualLan => mCommandDeleteManualLan ?? (mCommandDeleteManualLan = new CommandDeleteManualLan(this));

        private CommandRunMonitor mCommandRunMonitor;
        public ICommand CommandRunMonitor => mCommandRunMonitor ?? (mCommandRunMonitor = new CommandRunMonitor(this));

        private CommandSaveLog mCommandSaveLog;
        public ICommand CommandSaveLog => mCommandSaveLog ?? (mCommandSaveLog = new CommandSaveLog(this));

        private CommandSettingMonitor mCommandSettingMonitor;
        public ICommand CommandSettingMonitor => mCommandSettingMonitor ?? (mCommandSettingMonitor = new CommandSettingMonitor(this));

        private CommandStartChannelSelection mCommandStartChannelSelection;
        public ICommand CommandStartChannelSelection => mCommandStartChannelSelection ?? (mCommandStartChannelSelection = new CommandStartChannelSelection(this));

        private CommandStartCheckLanConnection mCommandStartCheckLanConnection;
        public ICommand CommandStartCheckLanConnection => mCommandStartCheckLanConnection ?? (mCommandStartCheckLanConnection = new CommandStartCheckLanConnection(this));

        private CommandExitMapEditor mCommandExitMapEditor;
        public ICommand CommandExitMapEditor => mCommandExitMapEditor ?? (mCommandExitMapEditor = new CommandExitMapEditor(this));

        private CommandStartLanManualConnection mCommandStartLanManualConnection;
        public ICommand CommandStartLanManualConnection => mCommandStartLanManualConnection ?? (mCommandStartLanManualConnection = new CommandStartLanManualConnection(this));

        private CommandStartLanScan mCommandStartLanScan;
        public ICommand CommandStartLanScan => mCommandStartLanScan ?? (mCommandStartLanScan = new CommandStartLanScan(this));

        private CommandStartLanScanPort mCommandStartLanScanPort;
        public ICommand CommandStartLanScanPort => mCommandStartLanScanPort ?? (mCommandStartLanScanPort = new CommandStartLanScanPort(this));

        private CommandStartMapEditor mCommandStartMapEditor;
        public ICommand CommandStartMapEditor => mCommandStartMapEditor ?? (mCommandStartMapEditor = new CommandStartMapEditor(this));

        private CommandStopMonitor mCommandStopMonitor;
        public ICommand CommandStopMonitor => mCommandStopMonitor ?? (mCommandStopMonitor = new CommandStopMonitor(this));

        #endregion

        /// <summary>
        /// コマンドを実行する
        /// </summary>
        public void Execute(ICommand _command)
        {
            // Runs the command with no parameter dictionary and no completion callback.
            Execute(_command, null, null);
        }

        public void Execute(ICommand command, Dictionary<string, object> parameter, Action<Object> completion)
        {
            command.Execute(parameter, completion);
        }

        /// <summary>
        /// コントローラを初期化する
        /// </summary>
        public void Initiate(Form view, IModel model)
        {
            // A null model also fails the is-check and throws here before anything is stored, so a
            // failed call leaves any earlier view and model in place.
            if (!(model is DataViewerModel)) throw new InvalidCastException("Only DataViewerModel is required as IModel initiation.");
            mView = view;
            mModel = (DataViewerModel)model;
        }

        public void Initiate(IView view, IModel model)
        {
            // The double cast compiles for any IView, but at run time it throws
            // InvalidCastException unless the object really is a Form.
            this.Initiate((Form)(object)view, model);
        }

        /// <summary>
        /// マップモデルの機器アイコンの一覧を取得します。
        /// </summary>
        /// <returns>Key-機種名、Value-アイコン</returns>
        public Dictionary<string, Icon> GetMapModelDeviceIcon()
        {
            return Model.GetMapModelDeviceIcon();
        }

        /// <summary>
        /// 他GENNECTアプリケーション動作中の場合true, GENNECTアプリケーション間連携動作中の場合falseを返す
        /// </summary>
        public bool IsExternalCommunicationRunning(CommSubFeatureType subType)
        {
            string sfeatureName = string.Empty;
            // Picks the feature name inserted into the first message line; any other value leaves
            // the name as initialised.
            switch (subType)
            {
                case CommSubFeatureType.Monitor:
                    sfeatureName = Properties.Resources.Txt_Function_Monitor;
                    break;
                case CommSubFeatureType.Map:
                    sfeatureName = Properties.Resources.Txt_Function_Map;
                    break;
                default:
                    break;
            }

            var commFeatureManager = CommFeatureManager.Load();

            // If Load returns null, the ?. yields null, the == true test fails in both branches
            // and the method returns false. Logging is checked first, so when both features are
            // communicating only the logging message is shown.
            if (commFeatureManager?.IsCommunicating(CommFeatureType.CommFeaturettype_Logging) == true)
            {
                StringBuilder sb = new StringBuilder();
                sb.AppendLine(string.Format(Properties.Resources.Msg_Info_Cant_Start, sfeatureName));
                sb.AppendLine(Properties.Resources.Msg_Info_Gennect_Communicating);
                sb.AppendLine(string.Format(Properties.Resources.Msg_Info_Stop_Function, Properties.Resources.Txt_Function_Logging));
                // This message tells the user to stop the logging feature, while the second branch
                // asks them to stop the linked communication instead.
                MessageHelper.ShowMsgInformationEx_Ok(sb.ToString(), View);
                return true;
            }
            else if (commFeatureManager?.IsCommunicating(CommFeatureType.CommFeaturettype_MonitorMapRealtime) == true)
            {
                StringBuilder sb = new StringBuilder();
                sb.AppendLine(string.Format(Properties.Resources.Msg_Info_Cant_Start, sfeatureName));
                sb.AppendLine(Properties.Resources.Msg_Info_Gennect_Communicating);
                sb.AppendLine(Properties.Resources.Msg_Info_Stop_Gennect_Communicating);
                MessageHelper.ShowMsgInformationEx_Ok(sb.ToString(), View);
                return true;
            }
            return false;
        }
        /// <summary>
        /// Unlike the overload above, this shows no message and checks one given feature against a
        /// manager the caller supplies; a null manager counts as not communicating.
        /// </summary>
        public bool IsExternalCommunicationRunning(CommFeatureType type, CommFeatureManager commFeatureManager)
        {
            bool status = false;
            if (commFeatureManager == null)
            {
                return status;
            }

            status = commFeatureManager.IsCommunicating(type);
            return status;

        }

        /// <summary>
        /// 機能の種類
        /// </summary>
        public enum CommSubFeatureType
        {
            Monitor,
            Map
        }


    }
}

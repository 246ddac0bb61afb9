/*
 * Coordinates the real-time logging viewer by holding one model and several form views, and it
 * drives both through lazily created command objects that take a parameter dictionary. The main
 * form and model are bound in Initiate, and the graph, monitor, data and data-list forms register
 * themselves later through the StartUp methods. Channel check, colour and name changes from the
 * monitor are written to the model first, then CommandUpdateContentView redraws the graph through
 * BindDataView and UpdateGraph. UpdateGraph assigns a fresh OxyPlot model and controller and hooks
 * the axes' change events. When an axis changes, the zoom is clamped, the visible time span is
 * turned into sample indices for the track bar, and a hold timer is started that later refreshes
 * the data list. The track bar and the graph cursor report back through the TrackBar_ValueChanged
 * and CursorData_Changed events.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using PLogging;
using PLogging.Helper;
using static PLogging.LoggingEx;
using GENNECTXHelper;
using GENNECTXHelper.Controller;
using GENNECTXHelper.UIHelper.CustomMessageBoxHelper;
using OxyPlot;
using OxyPlot.Axes;
using OxyPlot.WindowsForms;
using PLoggingViewer.Properties;
using PLoggingViewer.XAccess;
using PLoggingViewer.XCommands;
using PLoggingViewer.XHelper;
using PLoggingViewer.XViews;


namespace PLoggingViewer.XController
{
    /// <summary>
    /// Most members read mModel or mView, which stay null until Initiate runs. The graph, monitor
    /// and list views stay null until their StartUp method is called, which is why many graph
    /// helpers begin with null checks on mGraphView.
    /// </summary>
    public class RealTimeLoggingMainController : GENNECTXHelper.IController
    {
        #region メンバ

        /// <summary>
        /// Backing fields for the command properties in the ICommand region. Each one is created
        /// the first time its property is read, is given this controller, and is then reused.
        /// </summary>
        private CommandAddCommonHeaders mCommandAddCommonHeaders;
        private CommandInitializeContentView mCommandInitializeContentView;
        private CommandLoadContent mCommandLoadContent;

        private CommandSetCommonHeaders mCommandSetCommonHeaders;

        private CommandUpdateContentView mCommandUpdateContentView;
        private CommandUpdateDataManager mCommandUpdateDataManager;

        private CommandUpdateDataSelection mCommandUpdateDataSelection;
        private CommandUpdateInformation mCommandUpdateInformation;
        private CommandUpdateMonitor mCommandUpdateMonitor;
        private CommandUpdateLoggingDataList mCommandUpdateDataList;

        private CommandRTLoggingMeas2Repository mCommandRTLoggingMeas2Repository;
        
        /// <summary>
        /// Set only by Initiate, which accepts only a FrmViewerEx. UpdateDataCount writes to its
        /// DataViewer, and the data-list timer handler uses it to get onto the UI thread.
        /// </summary>
        private FrmViewerEx mView;
        private RealTimeLoggingModel mModel;

        public FrmViewerEx View
        {
            get { return mView; }
        }

        public RealTimeLoggingModel Model
        {
            get { return mModel; }
        }

        #endregion

        #region Form

        /// <summary>
        /// The form views below are assigned by PLoggingViewerMainStartUp, RealTimeMonitorStartUp,
        /// RealTimeGraphStartUp and LoggingDataListStartUp. They stay null until then.
        /// </summary>
        private RealTimeLoggingMain mDataView;
        private RealTimeMonitorFrm mMonitorView;
        private RealTimeGraphFrm mGraphView;
        private LoggingDataListFrm mLoggingDataListView;

        #endregion

        public RealTimeMonitorFrm MonitorView
        {
            get { return mMonitorView; }
        }

        public RealTimeLoggingMain DataView
        {
            get { return mDataView; }
            set { mDataView = value; }
        }

        public RealTimeGraphFrm GraphView
        {
            get { return mGraphView; }
        }

        public LoggingDataListFrm LoggingDataListView
        {
            get { return this.mLoggingDataListView; }
        }

        /// <summary>
        /// Exposes the binding source that LoggingDataListStartUp attaches to the data-list grid,
        /// so other code can change the grid's rows through this source.
        /// </summary>
        public BindingSource LoggingDataListBindingSource
        {
            get { return this.mLoggingDataListBindingSource; }
        }
        /// <summary>
        /// グラフパネルの初期表示を行うための定数
        /// </summary>
        public const int DISPLAY_DATAPOINT = 1024;

        /// <summary>
        /// Created together with the controller, so it exists before any list form is registered.
        /// LoggingDataListStartUp assigns it as the grid's DataSource.
        /// </summary>
        private BindingSource mLoggingDataListBindingSource = new BindingSource();

        /// <summary>
        /// Field initializers run before the constructor body, so the hold timer already exists
        /// here. Subscribing once means every tick of the timer reaches
        /// DataListUpdatingTimer_Elapsed for the controller's whole lifetime.
        /// </summary>
        public RealTimeLoggingMainController()
        {
            this.DataListUpdatingTimer.Elapsed += DataListUpdatingTimer_Elapsed;
        }

        #region IController メンバ

        #region 汎用系

        #region パラメータ及びハンドル系

        /// <summary>
        /// The selection and dictionary properties below pass straight through to the model, so
        /// using them before Initiate throws a NullReferenceException on the null mModel.
        /// </summary>
        public string SelectedKey
        {
            get { return mModel.SelectedKey; }
            set { mModel.SelectedKey = value; }
        }

        public LoggingEx SelectedLoggingEx
        {
            get { return mModel.SelectedLoggingEx; }
            set { mModel.SelectedLoggingEx = value; }
        }

        public Dictionary<string, InstrumentChannelItems> DicInstrumentChannelItems
        {
            get { return mModel.DicInstrumentChannelItems; }
            set { mModel.DicInstrumentChannelItems = value; }
        }

        public Dictionary<string, Image> DicImages
        {
            get { return mModel.DicImages; }
            set { mModel.DicImages = value; }
        }

        /// <summary>
        /// Starts at TimeSpan.Zero. UpdateRealTimeLoggingInformation treats a zero duration as
        /// continuous logging, with no stop time and no remaining time.
        /// </summary>
        private TimeSpan m_duration = TimeSpan.Zero;

        public bool IsCursorVisible
        {
            get { return mIsCursorVisible; }
            set { mIsCursorVisible = value; }
        }

        public bool IsPanning
        {
            get { return mIsPanning; }
            set { mIsPanning = value; }
        }

        public TimeSpan Duration
        {
            get { return m_duration; }
        }

        /// <summary>
        /// Hold timer that delays the data-list refresh, constructed with 100. OnAxisChanged stops
        /// it and starts it again with the newest visible time range in its Data, and the elapsed
        /// handler reads that range back.
        /// </summary>
        DataHoldingTimer mDataListUpdatingTimer = new DataHoldingTimer(100);

        public DataHoldingTimer DataListUpdatingTimer
        {
            get { return mDataListUpdatingTimer; }
        }

        #endregion
        /// <summary>
        /// TrackBarがダブりで呼ばれないように、フラグを持つ
        /// </summary>
        public bool TrackBar_invalidateflag = false;

        #endregion

        #region リアルタイムロギング用
        /// <summary>
        /// Lock object shared with the plot builder: UpdateGraph passes it in the parameter
        /// dictionary under "SyncRootObject". It is public, so other code can synchronize on the
        /// same instance.
        /// </summary>
        public readonly object SyncRootObject = new object();

        private bool m_IsGraphDispChanged = false;

        #endregion
        #region CursorVisible
        /// <summary>
        /// Starts true. SetAllResetRange sets it back to true, and UpdateGraph passes it to both
        /// the plot parameters and the new plot controller.
        /// </summary>
        private bool mIsCursorVisible = true; //Cursor表示ON/OFF
        #endregion
        #region Panning
        /// <summary>
        /// Starts true, but BindDataView with isResetDisplayRange and SetAllResetRange both set it
        /// to false before the graph is rebuilt.
        /// </summary>
        private bool mIsPanning = true; //Panning ON/OFF
        #endregion

        #region グラフ更新系

        #region その他

        /// <summary>
        /// Set to true by the display-toggle and channel-name handlers. Within this class it is
        /// cleared only through this setter, so whoever reads it must reset it.
        /// </summary>
        public bool IsGraphDispChanged
        {
            get { return m_IsGraphDispChanged; }
            set { m_IsGraphDispChanged = value; }
        }

        #endregion


        #region GraphView系


        /// <summary>
        /// Handles a channel's graph-display checkbox; a null sender means the change applies to
        /// all channels at once. Both paths update the model's visibility before they run
        /// CommandUpdateContentView, so the redraw sees the new state.
        /// </summary>
        public void ItemCh_GraphDispChanged(object sender)
        {
            // Selection limit: when the model counts more than 32 checked channels, the user is
            // warned and the sender is unchecked again, so nothing is redrawn and the flag stays
            // unchanged.
            if (GetUCOneCHMeasData_GraphDisp_CheckedCount() > 32)
            {
                MessageBox.Show(Resources.Txt_Limit_SelectedChannels);
                ((UCOneCHMeasData)sender).IsGraphDisp = false;

            }
            else
            {
                #region チャンネル全体表示に変更された場合
                // Null sender means the all-channels mode. Every channel is first marked hidden in
                // the model, and the visibility map is then read back for the redraw.
                if (sender == null)
                {
                    //MonitorViewもこのタイミングで更新
                    this.SetChannelAllVisibility(isVisible: false);
                    // The map is read after the model change so the content view gets the new
                    // visibilities. isResetDisplayRange false keeps the user's current zoom, and
                    // isUpdateChannelVisibility true asks for the series visibility to be applied.
                    var visibilities = this.GetChannelVisibility();
                    this.Execute(this.CommandUpdateContentView, new Dictionary<string, object>()
                    {
                        { "indexVisibilities", visibilities },
                        { "isResetDisplayRange", false },
                        { "isUpdateChannelVisibility", true }
                    }, null);
                    // Marks that the graph display settings changed, for any code that polls
                    // IsGraphDispChanged.
                    m_IsGraphDispChanged = true;
                }
                #endregion

                else
                {
                    UCOneCHMeasData channel = (UCOneCHMeasData)sender;
                    // The identifier is the view's CH_Index. The next call passes the Name of the
                    // control four levels up the parent chain as the instrument, so this depends
                    // on how deeply the channel view is nested inside the monitor.
                    int channelIdentifier = GetChannelIdentifier(channel);


                    //パネル表示チェックボックスの変更はこのタイミングでモデルに反映
                    this.SetChannelVisibility(channelIdentifier: channelIdentifier, isVisible: channel.IsGraphDisp, instrument: channel.Parent.Parent.Parent.Parent.Name);
                    //MonitorViewもこのタイミングで更新
                    var visibilities = this.GetChannelVisibility();
                    // Same redraw as in the all-channels branch. The display range is kept and
                    // only the channel visibility is updated.
                    this.Execute(this.CommandUpdateContentView, new Dictionary<string, object>()
                    {
                        { "indexVisibilities", visibilities },
                        { "isResetDisplayRange", false },
                        { "isUpdateChannelVisibility", true }
                    }, null);
                    m_IsGraphDispChanged = true;
                }
            }
        }

     

        /// <summary>
        /// Converts the picked colour to six lowercase hex digits without a '#', for example R=255,
        /// G=128, B=0 gives "ff8000", and passes it on with the channel's identifier.
        /// </summary>
        public void ItemCh_GraphColorChanged(object sender)
        {
            UCOneCHMeasData channel = (UCOneCHMeasData)sender;
            int channelIdentifier = GetChannelIdentifier(channel);
            string color = string.Format("{0:x2}{1:x2}{2:x2}", channel.GraphColor.R, channel.GraphColor.G, channel.GraphColor.B);
            SetInstrumentChannel_GraphColorChanged(_ChannelIdentifier: channelIdentifier, _Color: color);
        }

        /// <summary>
        /// Passes the channel's new display name on and raises the graph-changed flag so the new
        /// name can be shown.
        /// </summary>
        public void ItemCh_DispCHNameChanged(object sender)
        {
            UCOneCHMeasData channel = (UCOneCHMeasData)sender;
            int channelIdentifier = GetChannelIdentifier(channel);
            SetInstrumentChannel_ChannelNameChanged(_ChannelIdentifier: channelIdentifier, _ChName: channel.ChItemName);
            m_IsGraphDispChanged = true;
        }

        #endregion

        #region RealTimeMonitorView系

        /// <summary>
        /// Registers the monitor form. RealTimeMonitorRefresh checks it for null, but
        /// RealTimeMonitor_SetDefaultInfo does not, so that method needs this call first.
        /// </summary>
        public void RealTimeMonitorStartUp(RealTimeMonitorFrm _Monitor)
        {
            mMonitorView = _Monitor;
        }

        /// <summary>
        /// Repaints the monitor and then pushes the model's current instrument channel items into
        /// it. It does nothing if no monitor has been registered.
        /// </summary>
        public void RealTimeMonitorRefresh()
        {
            if (mMonitorView == null)
                return;
            mMonitorView.Refresh();
            mMonitorView.UpdateChannels(GetInstrumentChannelItems());
        }

        /// <summary>
        /// Copies each channel's colour and index from the selected logging data onto the matching
        /// channel control in the monitor, walking sensor panels and then the channel controls
        /// inside each panel.
        /// </summary>
        public void RealTimeMonitor_SetDefaultInfo()
        {
            foreach (UCProductMeasData sensor_view in mMonitorView.GetControlCollection)
            {
                foreach (UCOneCHMeasData channel_view in sensor_view.GetControlCollection)
                {
                    // These checks sit inside the loops, but a return leaves the whole method. If
                    // the graph view, the selection or the channel list is missing, no control at
                    // all is updated, including the ones after the first.
                    if (mGraphView == null) { return; }
                    if (string.IsNullOrEmpty(SelectedKey)) { return; };
                    LoggingEx loggingDataEx = this.GetLoggingEx();
                    if (loggingDataEx.Channels == null) { return; }
                    
                    int channelIdentifier = this.GetChannelIdentifier(channel_view);
                    // Matches on LChannel.Index against the control's CH_Index. The stored colour
                    // is a hex string without '#', so "ff8000" becomes "#ff8000" before
                    // ColorTranslator.FromHtml parses it.
                    var channel = loggingDataEx.Channels.Find(ch => ch.Index == channelIdentifier);
                    channel_view.SetColor(ColorTranslator.FromHtml(string.Format("#{0}", channel.Color)));
                    channel_view.CH_Index = channel.Index;
                }
            }
        }

        /// <summary>
        /// Public entry point for the monitor filter. Defaults show every channel when there is no
        /// text and checked-only is off.
        /// </summary>
        public void UpdateUCOneCHMeasDataVisible(string filterText = "", bool isCheckedOnly = false)
        {
            this.FilterUCOneCHMeasDataVisible(filterText, isCheckedOnly);
        }

        public int GetUCOneCHMeasData_GraphDisp_CheckedCount()
        {
            return mModel.GetUCOneCHMeasData_GraphDisp_CheckedCount();
        }

        /// <summary>
        /// Works in two passes: it first sets the base visibility (only checked channels, or all),
        /// then narrows it by text. With isCheckedOnly true and filter "temp", only checked
        /// channels that also pass the model's text filter stay visible.
        /// </summary>
        void FilterUCOneCHMeasDataVisible(string filterText, bool isCheckedOnly)
        {
            if (isCheckedOnly)
            {
                mModel.CheckedOnlyOneChMeasDataVisible();
            }
            else
            {
                mModel.AllOneChMeasDataVisible();
            }
            // Blank or whitespace-only text skips the text filter, leaving just the base
            // visibility from the first pass.
            if (!string.IsNullOrWhiteSpace(filterText))
                mModel.FilterTextMeasDataVisible(filterText);

           
        }
        #endregion
        
        #region グラフコントロール系

        /// <summary>
        /// The channel identifier used throughout the controller is simply the control's CH_Index,
        /// the same value RealTimeMonitor_SetDefaultInfo sets from the logging channel's Index.
        /// </summary>
        private int GetChannelIdentifier(UCOneCHMeasData channel)
        {
            return channel.CH_Index;
        }
        #endregion
        #region CursorData機能

        /// <summary>
        /// Helper that builds the graph's plot models in UpdateGraph and holds the cursor hit
        /// results that PlotModelHitResults exposes.
        /// </summary>
        private PlotModelLogging m_plot_model_logging = new PlotModelLogging();
        /// <summary>
        /// Signature for CursorData_Changed, which hands listeners the measurement found for each
        /// channel at the cursor time.
        /// </summary>
        public delegate void CursorData_ChangedEventhandler(object sender, List<LoggingEx.LMChannel> tracker_hit_items);


        /// <summary>
        /// Keyed by channel index. GetCursorData_fromTrackerTime replaces the whole dictionary, and
        /// CursorData_ValueChanged sends its values to listeners.
        /// </summary>
        public Dictionary<int, LoggingEx.LMChannel> PlotModelHitResults
        {
            get { return m_plot_model_logging.HitResults; }
            set { m_plot_model_logging.HitResults = value; }
        }

        /// <summary>
        /// Raises CursorData_Changed with the current hit results in the dictionary's enumeration
        /// order.
        /// </summary>
        public void CursorData_ValueChanged(object sender)
        {
            CursorData_Changed(sender, PlotModelHitResults.Values.ToList());
        }

        /// <summary>
        /// Raised from CursorData_ValueChanged.
        /// </summary>
        public event CursorData_ChangedEventhandler CursorData_Changed;

        /// <summary>
        /// Handler for the plot controller's ShowAll. It reuses the graph form's display-all button
        /// logic, but only while the graph form is shown.
        /// </summary>
        private void RealTimeLoggingMainController_ShowAll(object parameter)
        {
            if (mGraphView == null)
                return;
            if (!mGraphView.Visible)
                return;
            mGraphView.tsBtnDisplayAll_Click(null, null);
        }
        #endregion

        #region 選択データ系
        /// <summary>
        /// Signature for TrackBar_ValueChanged, which reports the time range chosen on the track
        /// bar.
        /// </summary>
        public delegate void TrackBar_ValueChangedEventhandler(object sender, DateTime minDt, DateTime maxDt);
        public event TrackBar_ValueChangedEventhandler TrackBar_ValueChanged;

        /// <summary>
        /// Arms the one-shot flag at the start of a track-bar drag. Only the first
        /// TrackBar_BarChanged after this call raises TrackBar_ValueChanged.
        /// </summary>
        public void TrackBar_BarChangedStart(object sender)
        {
            if (!TrackBar_invalidateflag)
            {
                this.TrackBar_invalidateflag = true;
            }
        }

        /// <summary>
        /// Converts the track-bar sample indices to times and raises TrackBar_ValueChanged once per
        /// armed drag, saving the indices as the current data range first.
        /// </summary>
        public void TrackBar_BarChanged(object sender, int PointIndex_Min, int PointIndex_Max, bool isTrackBarLeft, bool isTrackBarRight)
        {
            DateTime minDt = DateTime.MinValue;
            DateTime maxDt = DateTime.MaxValue;

            // GetListMeas_DateTime returns true even when the indices are out of range. In that
            // case minDt and maxDt stay at DateTime.MinValue and MaxValue, and listeners receive
            // those values.
            if (this.GetListMeas_DateTime(PointIndex_Min, PointIndex_Max, out minDt, out maxDt))
            {

                if (TrackBar_ValueChanged != null)
                {
                    //最初のみの実行に制限
                    if (this.TrackBar_invalidateflag)
                    {
                        //中身が更新された場合はイベントは起こらない
                        this.m_Loggingex_MaxDataIndex = PointIndex_Max;
                        // Saving the indices here keeps the values later passed to the track bar's
                        // PointNumChanged in step with what the user selected.
                        this.m_Loggingex_MinDataIndex = PointIndex_Min;


                        // The flag is cleared before the event is raised, so a track-bar change
                        // made by a handler doesn't raise the event a second time.
                        this.TrackBar_invalidateflag = false;
                        TrackBar_ValueChanged.Invoke(sender, minDt, maxDt);
                    }
                }
            }
        }

        /// <summary>
        /// DataGridView Item 選択によるTracker移動を行う。
        /// </summary>
        public void TrackerChanged_fromDataGridView()
        {
            // Moves the graph tracker to match the row selected in the data grid. It reads
            // mGraphView without a null check, so the graph form must already be registered.
            m_plot_model_logging.RModel_TrackerChanged_fromDataGridView(mGraphView.PltvGraph.ActualModel);
        }

        /// <summary>
        /// Tick handler of the hold timer. It does nothing unless the main view exists and is
        /// visible; otherwise its work is marshalled onto the view's thread with Invoke, because
        /// the list command updates controls.
        /// </summary>
        public void DataListUpdatingTimer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            if (this.View == null) { return; }
            if (!this.View.Visible) { return; }

            this.View.Invoke(new MethodInvoker(() =>
                {
                    var timer = sender as DataHoldingTimer;
                    if (timer == null) { return; }
                    timer.ElapsedCount++;
                    // The refresh happens only when ElapsedCount goes above 5, that is on the
                    // sixth tick the handler counts. The time range comes from the timer's Data,
                    // which OnAxisChanged filled.
                    if (timer.ElapsedCount > 5)
                    {
                        DateTime minDt = (DateTime)timer.Data["minDateTime"];
                        DateTime maxDt = (DateTime)timer.Data["maxDateTime"];

                        this.Execute(this.CommandUpdateLoggingDataList, new Dictionary<string, object>()
                        {
                            {"minDateTime", minDt}, 
                            {"maxDateTime", maxDt}
                        }, null);

                        // Stopping the timer after the refresh means one settled axis change leads
                        // to exactly one list update.
                        timer.Stop();
                    }

                }));
        }

            #endregion

        #region グラフ系

        #region Frm系
        /// <summary>
        /// Registers the graph form. Most graph members return early or return false while this has
        /// not been called.
        /// </summary>
        public void RealTimeGraphStartUp(RealTimeGraphFrm _Graph)
        {
            mGraphView = _Graph;
        }


        /// <summary>
        /// Shows or hides the graph's track bar and does nothing before the graph form is
        /// registered.
        /// </summary>
        public void UpdateTrackbarVisibility(bool isVisible)
        {
            if (GraphView == null) { return; }
            GraphView.UpdateTrackbarVisibility(isVisible);
        }


        #endregion
        #endregion
        #endregion


        #region LoggingEx系

        #region 範囲系

        /// <summary>
        /// Maps a pair of sample indices to timestamps using the channel with the most
        /// measurements. It returns false only when there are no channels; for out-of-range indices
        /// it still returns true but leaves the out values at DateTime.MinValue and
        /// DateTime.MaxValue.
        /// </summary>
        private bool GetListMeas_DateTime(int PointIndex_Min, int PointIndex_Max, out DateTime minDt, out DateTime maxDt)
        {
            minDt = DateTime.MinValue;
            maxDt = DateTime.MaxValue;

            var loggingDataEx = this.GetLoggingEx();
            if (loggingDataEx.Channels == null) { return false; }

            int MeasCountCHIndex = 0;   //データ数の多いロギングデータが格納されているChIndex
            int MeasCount = 0;  //データの総数
            int MeasCount_Temp = 0; //データの総数 一次保管
            // Finds the longest channel. The strict comparison keeps the first one on ties: with
            // counts 100, 250, 250 the chosen index is 1 and MeasCount is 250.
            for (int i = 0; i < loggingDataEx.Channels.Count; i++)
            {
                MeasCount_Temp = loggingDataEx.Channels[i].ListMeas.Count;
                if (MeasCount < MeasCount_Temp)
                {
                    MeasCount = MeasCount_Temp;
                    MeasCountCHIndex = i;
                }
            }


            // Both indices must lie within 0..MeasCount-1. With 250 samples, indices 10 and 249
            // give the two timestamps, while 10 and 250 leave the defaults.
            if (!(PointIndex_Min < 0 || PointIndex_Max >= MeasCount))
            {
                minDt = loggingDataEx.Channels[MeasCountCHIndex].ListMeas[PointIndex_Min].Datetime;
                maxDt = loggingDataEx.Channels[MeasCountCHIndex].ListMeas[PointIndex_Max].Datetime;
            }

            return true;
        }

        /// <summary>
        /// select 系
        /// </summary>
        public bool GetDateTime_ListMeas(DateTime? minDt, DateTime? maxDt, out int PointIndex_Min, out int PointIndex_Max, string str_key = "")
        {
            // Sentinel values meaning "not found yet". They stay in the out parameters if no
            // sample reaches a bound, and the method still returns true.
            PointIndex_Min = int.MinValue;
            PointIndex_Max = int.MaxValue;

            if (minDt.HasValue == false || maxDt.HasValue == false)
            {
                return false;
            }

            var loggingDataEx = this.GetLoggingEx();
            if (loggingDataEx.Channels == null) { return false; }
            if (loggingDataEx.Channels.Count == 0) { return false; }

            // The index range comes from RealTimeLoggingHelper.GetDataCount, but the times are
            // read from channel 0 only, so channel 0's list is treated as the time base.
            int MeasCount = RealTimeLoggingHelper.GetDataCount(loggingDataEx);

            // Each bound becomes the first sample whose time is at or after it. For samples at
            // 10:00:00, :01, :02, :03, a min of 10:00:00.5 and a max of 10:00:02 give 1 and 2.
            for (int i = 0; i < MeasCount; i++)
            {
                // The scan continues only while a bound is still missing. An exact match
                // overwrites the stored index, and a later sample sets it only if it is still the
                // sentinel.
                if (PointIndex_Min == int.MinValue || PointIndex_Max == int.MaxValue)
                {
                    //ピッタリあった検出
                    if (minDt == loggingDataEx.Channels[0].ListMeas[i].Datetime)
                    {
                        PointIndex_Min = i;
                    }
                    else if (minDt < loggingDataEx.Channels[0].ListMeas[i].Datetime)
                    {
                        if (PointIndex_Min == int.MinValue)
                        {
                            PointIndex_Min = i;
                        }
                    }



                    if (maxDt == loggingDataEx.Channels[0].ListMeas[i].Datetime)
                    {
                        PointIndex_Max = i;
                    }
                    else if (maxDt < loggingDataEx.Channels[0].ListMeas[i].Datetime)
                    {
                        if (PointIndex_Max == int.MaxValue)
                        {
                            PointIndex_Max = i;
                        }
                    }

                }
                else
                {
                    // Once both bounds have been found, the remaining samples are skipped.
                    break;
                }
            }

            return true;
        }
        #endregion

        #region グラフdisp系

        /// <summary>
        /// 枠が固定かどうか
        /// </summary>
        public bool IsRectangleFixed()
        {
            // The same guard chain appears in every axis helper below: it needs a registered graph
            // form, a live model, and at least two axes.
            if (mGraphView == null) { return false; }
            if (mGraphView.PltvGraph == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes.Count < 2) { return false; }

            // These helpers expect axis 0 to be the time axis and axis 1 the value axis. If either
            // cast fails, they give the "not available" answer.
            var timeAxis = mGraphView.PltvGraph.ActualModel.Axes[0] as OxyPlot.Axes.DateTimeAxis;
            var valueAxis = mGraphView.PltvGraph.ActualModel.Axes[1] as OxyPlot.Axes.LinearAxis;

            if (timeAxis == null || valueAxis == null) { return false; }
            if (double.IsNaN(timeAxis.ActualMinimum) || double.IsNaN(timeAxis.ActualMaximum)) { return false; }
            if (double.IsNaN(valueAxis.ActualMinimum) || double.IsNaN(valueAxis.ActualMaximum)) { return false; }


            //上限上限がAbsolute値と同じであれば縮小表示されていない⇒スクロールされていないと判定できる。
            return timeAxis.ActualMaximum != timeAxis.AbsoluteMaximum;
        }

        /// <summary>
        /// プロットエリアが拡大されているかどうか
        /// </summary>
        public bool IsPlotViewZoomed()
        {
            // Checks whether the plot shows anything other than its full extent: any actual bound
            // on either axis that differs from its absolute bound counts as zoomed. It returns
            // false when the axes are missing or NaN.
            if (mGraphView == null) { return false; }
            if (mGraphView.PltvGraph == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes.Count < 2) { return false; }

            var timeAxis = mGraphView.PltvGraph.ActualModel.Axes[0] as OxyPlot.Axes.DateTimeAxis;
            var valueAxis = mGraphView.PltvGraph.ActualModel.Axes[1] as OxyPlot.Axes.LinearAxis;

            if (timeAxis == null || valueAxis == null) { return false; }
            if (double.IsNaN(timeAxis.ActualMinimum) || double.IsNaN(timeAxis.ActualMaximum)) { return false; }
            if (double.IsNaN(valueAxis.ActualMinimum) || double.IsNaN(valueAxis.ActualMaximum)) { return false; }


            //上限下限値が最大値と同じであれば縮小表示されていない⇒拡大表示されていないと判定できる。
            return !(timeAxis.ActualMinimum == timeAxis.AbsoluteMinimum && timeAxis.ActualMaximum == timeAxis.AbsoluteMaximum &&
                     valueAxis.ActualMinimum == valueAxis.AbsoluteMinimum && valueAxis.ActualMaximum == valueAxis.AbsoluteMaximum);
        }


        /// <summary>
        /// 拡大時のイベント追加
        /// </summary>
        /// <returns></returns>
        public bool AddPlotViewZoomedEvent()
        {
            // Hooks OnAxisChanged to both axes of the current plot model. UpdateGraph calls this
            // after every rebuild, and each call adds one more handler to whatever axes the model
            // has at that moment.
            if (mGraphView == null) { return false; }
            if (mGraphView.PltvGraph == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes.Count < 2) { return false; }

            var timeAxis = mGraphView.PltvGraph.ActualModel.Axes[0] as OxyPlot.Axes.DateTimeAxis;
            var valueAxis = mGraphView.PltvGraph.ActualModel.Axes[1] as OxyPlot.Axes.LinearAxis;

            if (timeAxis == null || valueAxis == null) { return false; }

            timeAxis.AxisChanged += OnAxisChanged;
            valueAxis.AxisChanged += OnAxisChanged;

            return true;
        }



        /// <summary>
        /// Runs whenever the user pans or zooms. On the time axis it keeps the visible span between
        /// one logging interval and DISPLAY_DATAPOINT samples, then syncs the track bar and
        /// schedules a data-list refresh. On the value axis it pins the visible range or resets it.
        /// </summary>
        private void OnAxisChanged(object sender, AxisChangedEventArgs e)
        {
            var timeAxis = sender as OxyPlot.Axes.DateTimeAxis;
            var valueAxis = sender as OxyPlot.Axes.LinearAxis;

            var loggingDataEx = this.GetLoggingEx();
            // The interval is read in milliseconds and then divided as an integer, so 1000 ms
            // gives 1 second and 2500 ms gives 2.
            int loggingInterval = RealTimeLoggingHelper.GetIntervalMs(loggingDataEx);
            int loggingIntervalSeconds = loggingInterval / 1000;

            if (timeAxis != null)
            {
                // Stopping the timer here and starting it at the end means rapid axis changes keep
                // postponing the data-list refresh until they stop.
                this.DataListUpdatingTimer.Stop();

                //スクロールバー移動中に枠がおかしくなってきたのでの対処
                if (double.IsNaN(timeAxis.ActualMaximum) || double.IsNaN(timeAxis.ActualMinimum))
                {
                    // ResetWithoutNotification is used everywhere in this handler because, unlike
                    // Reset, it does not raise AxisChanged again, which prevents this handler from
                    // calling itself.
                    timeAxis.ResetWithoutNotification();
                }
                else
                {
                    // Both the visible range and the configured Minimum/Maximum are captured, so
                    // the visible span can be compared with the span the axis was last set to.
                    DateTime before_actual_min_time = DateTimeAxis.ToDateTime(timeAxis.ActualMinimum);
                    DateTime before_actual_max_time = DateTimeAxis.ToDateTime(timeAxis.ActualMaximum);
                    DateTime before_min_time = DateTimeAxis.ToDateTime(timeAxis.Minimum);
                    DateTime before_max_time = DateTimeAxis.ToDateTime(timeAxis.Maximum);

                    // actual_dt is what is on screen and dt is the configured span. A positive
                    // difference means the view is wider than the configured range.
                    TimeSpan actual_dt = before_actual_max_time - before_actual_min_time;
                    TimeSpan dt = before_max_time - before_min_time;


                    #region もし、タイムスパンが、ロギングインターバルの設定未満なら
                    //マウスのドラッグスクロールによっては、ロギングインターバル以下になることがあるので。

                    if(actual_dt.TotalMilliseconds >= loggingInterval)
                    {
                        #region もし、タイムスパンが、1024データ以上になるようなら。
                        {
                            // Spans are compared in seconds. With a 1 s interval, a visible span
                            // of 2000 s holds about 2000 samples, which is more than 1024, so the
                            // axis is reset to its configured range.
                            double ts_diff = dt.TotalSeconds;
                            double actual_diff = actual_dt.TotalSeconds;

                            if (actual_diff - ts_diff > 0)
                            {
                                Console.WriteLine("拡大中");

                                if ((actual_diff / loggingIntervalSeconds) > DISPLAY_DATAPOINT)
                                {
                                    timeAxis.ResetWithoutNotification();
                                }
                            }
                            else if (actual_diff - ts_diff == 0)
                            {
                                //移動
                                Console.WriteLine("移動中");
                            }
                            else
                            {
                                Console.WriteLine("縮小中");
                            }

                        }
                        #endregion
                    }
                    else
                    {
                        // A span shorter than one interval (for example 0.4 s with a 1 s interval)
                        // is widened to one interval starting at the configured minimum, so that
                        // at least one sample step stays visible.
                        timeAxis.Minimum = DateTimeAxis.ToDouble(before_min_time);
                        timeAxis.Maximum = DateTimeAxis.ToDouble(before_min_time.AddSeconds(loggingIntervalSeconds));
                        timeAxis.ResetWithoutNotification();
                    }


                    // The range is read again after any reset, so the track bar and the data list
                    // see what is actually displayed.
                    before_actual_min_time = DateTimeAxis.ToDateTime(timeAxis.ActualMinimum);
                    before_actual_max_time = DateTimeAxis.ToDateTime(timeAxis.ActualMaximum);

                    #endregion

                    // Turns the visible time range into sample indices and stores them in the
                    // shared min/max fields that the track bar handlers also write.
                    GetDateTime_ListMeas(before_actual_min_time, before_actual_max_time, out m_Loggingex_MinDataIndex, out m_Loggingex_MaxDataIndex, this.SelectedKey);
                    // Moves the track bar markers to the new indices, out of the total sample
                    // count. GraphView is used without a null check, which is fine here because
                    // this handler is only attached once a graph exists.
                    GraphView.customTrackBar1.PointNumChanged(this.GetLoggingExDataCount(), m_Loggingex_MinDataIndex, m_Loggingex_MaxDataIndex);
               
                    // Gives the timer the visible range it will hand to
                    // CommandUpdateLoggingDataList once it has ticked enough times.
                    this.DataListUpdatingTimer.Start(new Dictionary<string,object>()
                    {
                        {"minDateTime",before_actual_min_time},
                        {"maxDateTime",before_actual_max_time},
                    });
                }
            }
            // The value axis is never clamped by a sample count. A NaN range, or one that goes
            // past the absolute limits, is reset; otherwise the visible range becomes the new
            // Minimum/Maximum, so the zoom holds when the axis is reset.
            if (valueAxis != null)
            {
                if (double.IsNaN(valueAxis.ActualMinimum) || double.IsNaN(valueAxis.ActualMaximum))
                {
                    valueAxis.ResetWithoutNotification();
                }
                else if ((valueAxis.AbsoluteMaximum < valueAxis.ActualMaximum) ||
                         (valueAxis.AbsoluteMinimum > valueAxis.ActualMinimum))
                {
                    valueAxis.ResetWithoutNotification();
                }
                else
                {
                    valueAxis.Minimum = valueAxis.ActualMinimum;
                    valueAxis.Maximum = valueAxis.ActualMaximum;
                    valueAxis.ResetWithoutNotification();
                }
            }
        }

        #endregion
        /// <summary>
        /// The accessors below delegate to the model for the selected logging data, its visible
        /// subset, its data count and its instrument channel items.
        /// </summary>
        public int GetLoggingExDataCount()
        {
            return mModel.GetLoggingExDataCount();
        }

        public LoggingEx GetLoggingEx()
        {
            return mModel.GetLoggingEx();
        }

        public LoggingEx GetVisibleLoggingEx()
        {
            return mModel.GetVisibleLoggingEx();
        }

        public InstrumentChannelItems GetInstrumentChannelItems()
        {
            return mModel.GetInstrumentChannelItems();
        }
 
        #endregion

        #region その他系

        /// <summary>
        /// Pairs each stored image with the common header that has the same key, replacing null
        /// header fields with empty strings. Images with no header, or with a null image or header,
        /// are skipped. Any missing or empty dictionary gives an empty list.
        /// </summary>
        public List<ImageEntry> GetImageEntries()
        {
            var returnEntries = new List<ImageEntry>();

            if (this.Model == null) { return returnEntries; }
            if (this.Model.DicImages == null) { return returnEntries; }
            if (this.Model.DicCommonHeader == null) { return returnEntries; }
            if (this.Model.DicImages.Count == 0) { return returnEntries; }
            if (this.Model.DicCommonHeader.Count == 0) { return returnEntries; }

            foreach (var kv in this.Model.DicImages)
            {
                var imageKey = kv.Key;
                // A null key would make ContainsKey throw, so it is turned into "" before the
                // lookup.
                imageKey = string.IsNullOrEmpty(imageKey) ? "" : imageKey;

                if (this.Model.DicCommonHeader.ContainsKey(imageKey))
                {
                    var image = kv.Value;
                    var imageHeader = this.Model.DicCommonHeader[imageKey];
                    if (image == null) { continue; }
                    if (imageHeader == null) { continue; }


                    // Header text fields are copied with null turned into "", so consumers never
                    // see a null Title, Date, Time, Type or Comment.
                    returnEntries.Add(new ImageEntry
                    {
                        ImageObject = image,
                        Title = string.IsNullOrEmpty(imageHeader.Title) ? "" : imageHeader.Title,
                        Date = string.IsNullOrEmpty(imageHeader.Date) ? "" : imageHeader.Date,
                        Time = string.IsNullOrEmpty(imageHeader.Time) ? "" : imageHeader.Time,
                        Type = string.IsNullOrEmpty(imageHeader.Type) ? "" : imageHeader.Type,
                        Comment = string.IsNullOrEmpty(imageHeader.Comment) ? "" : imageHeader.Comment
                    });
                }
            }
            return returnEntries;
        }

        /// <summary>
        /// Both type-string lookups are plain pass-throughs to the model.
        /// </summary>
        public string GetTypeString(string type)
        {
            return mModel.GetTypeString(type);
        }

        public Dictionary<string, string> GetTypeStringDictionary()
        {
            return mModel.GetTypeStringDictionary();
        }

        #region グラフ取得と再設定系
        /// <summary>
        /// 現在のプロットモデル表示範囲取得
        /// </summary>
        /// <param name="minDateTime">最小DateTime</param>
        /// <param name="maxDateTime">最大DateTime</param>
        /// <param name="minValue">最小Value</param>
        /// <param name="maxValue">最大Value</param>
        /// <returns></returns>
        bool GetPlotModelDisplayRange(out DateTime minDateTime, out DateTime maxDateTime, out double minValue, out double maxValue)
        {
            // The out values default to the current time and zero, and callers must ignore them
            // when the method returns false.
            minDateTime = DateTime.Now;
            maxDateTime = DateTime.Now;
            minValue = 0;
            maxValue = 0;
            if (mGraphView == null) { return false; }
            if (mGraphView.PltvGraph == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes.Count < 2) { return false; }

            var timeAxis = mGraphView.PltvGraph.ActualModel.Axes[0] as OxyPlot.Axes.DateTimeAxis;
            var valueAxis = mGraphView.PltvGraph.ActualModel.Axes[1] as OxyPlot.Axes.LinearAxis;
            if (timeAxis == null || valueAxis == null) { return false; }

            if (double.IsNaN(timeAxis.ActualMinimum) || double.IsNaN(timeAxis.ActualMaximum)) { return false; }
            if (double.IsNaN(valueAxis.ActualMinimum) || double.IsNaN(valueAxis.ActualMaximum)) { return false; }
            // A range of exactly zero on all four bounds is treated as a plot that has not been
            // laid out yet, so no range is reported and UpdateGraph falls back to the default
            // scale.
            if (timeAxis.ActualMinimum.Equals(0) && timeAxis.ActualMaximum.Equals(0) && valueAxis.ActualMinimum.Equals(0) && valueAxis.ActualMaximum.Equals(0)) { return false; }

            // Axis doubles are converted back to DateTime with OxyPlot's DateTimeAxis.ToDateTime.
            minDateTime = DateTimeAxis.ToDateTime(timeAxis.ActualMinimum);
            maxDateTime = DateTimeAxis.ToDateTime(timeAxis.ActualMaximum);
            minValue = valueAxis.ActualMinimum;
            maxValue = valueAxis.ActualMaximum;

            return true;
        }

        /// <summary>
        /// プロットモデル表示範囲設定
        /// </summary>
        /// <param name="minDateTime">最小DateTime</param>
        /// <param name="maxDateTime">最大DateTime</param>
        /// <param name="minValue">最小Value</param>
        /// <param name="maxValue">最大Value</param>
        /// <returns></returns>
        public bool SetPlotModelDisplayRange(DateTime minDateTime, DateTime maxDateTime, double minValue, double maxValue)
        {
            // Applies a time range to the graph; minValue and maxValue are accepted but the value
            // axis is left unchanged.
            if (mGraphView == null) { return false; }
            if (mGraphView.PltvGraph == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes == null) { return false; }
            if (mGraphView.PltvGraph.ActualModel.Axes.Count < 2) { return false; }

            var timeAxis = mGraphView.PltvGraph.ActualModel.Axes[0] as OxyPlot.Axes.DateTimeAxis;
            var valueAxis = mGraphView.PltvGraph.ActualModel.Axes[1] as OxyPlot.Axes.LinearAxis;

            if (timeAxis == null || valueAxis == null) { return false; }

            if (double.IsNaN(timeAxis.ActualMinimum) || double.IsNaN(timeAxis.ActualMaximum)) { return false; }
            if (double.IsNaN(valueAxis.ActualMinimum) || double.IsNaN(valueAxis.ActualMaximum)) { return false; }

            // DateTime.MaxValue and DateTime.MinValue act as "keep the current bound": the axis's
            // visible limit is used instead of a converted date.
            if (maxDateTime == DateTime.MaxValue)
            {
                timeAxis.Maximum = timeAxis.ActualMaximum;
            }
            else
            {
                timeAxis.Maximum = DateTimeAxis.ToDouble(maxDateTime);
            }

            if (minDateTime == DateTime.MinValue)
            {
                timeAxis.Minimum = timeAxis.ActualMinimum;
            }
            else
            {
                timeAxis.Minimum = DateTimeAxis.ToDouble(minDateTime);
            }

            // Reset, unlike the no-notification variant, raises AxisChanged, so if
            // AddPlotViewZoomedEvent has hooked this axis, OnAxisChanged runs and may clamp the
            // range again.
            timeAxis.Reset();


            return true;
        }
        #endregion


        #endregion

        #region ICommand

        /// <summary>
        /// Lazy properties with null-coalescing assignment: the first read creates the command
        /// bound to this controller, and later reads return the same instance.
        /// </summary>
        public ICommand CommandAddCommonHeaders
        {
            get { return mCommandAddCommonHeaders ?? (mCommandAddCommonHeaders = new CommandAddCommonHeaders(this)); }
        }

        public ICommand CommandInitializeContentView
        {
            get { return mCommandInitializeContentView ?? (mCommandInitializeContentView = new CommandInitializeContentView(this)); }
        }

        public ICommand CommandLoadContent
        {
            get { return mCommandLoadContent ?? (mCommandLoadContent = new CommandLoadContent(this)); }
        }

        public ICommand CommandSetCommonHeaders
        {
            get { return mCommandSetCommonHeaders ?? (mCommandSetCommonHeaders = new CommandSetCommonHeaders(this)); }
        }

        public ICommand CommandUpdateContentView
        {
            get { return mCommandUpdateContentView ?? (mCommandUpdateContentView = new CommandUpdateContentView(this)); }
        }

        public ICommand CommandUpdateDataManager
        {
            get { return mCommandUpdateDataManager ?? (mCommandUpdateDataManager = new CommandUpdateDataManager(this)); }
        }


        public ICommand CommandUpdateDataSelection
        {
            get { return mCommandUpdateDataSelection ?? (mCommandUpdateDataSelection = new CommandUpdateDataSelection(this)); }
        }

        public ICommand CommandUpdateInformation
        {
            get { return mCommandUpdateInformation ?? (mCommandUpdateInformation = new CommandUpdateInformation(this)); }
        }

        public ICommand CommandUpdateMonitor
        {
            get { return mCommandUpdateMonitor ?? (mCommandUpdateMonitor = new CommandUpdateMonitor(this)); }
        }

        public ICommand CommandUpdateLoggingDataList
        {
            get { return mCommandUpdateDataList ?? (mCommandUpdateDataList = new CommandUpdateLoggingDataList(this)); }
        }


        /// <summary>
        /// Same lazy pattern; note this property is named with a leading underscore.
        /// </summary>
        public ICommand _CommandRTLoggingMeas2Repository
        {
            get { return mCommandRTLoggingMeas2Repository ?? (mCommandRTLoggingMeas2Repository = new CommandRTLoggingMeas2Repository(this)); }
        }


        #endregion

        /// <summary>
        /// Must run before nearly every other member. It rejects the wrong view or model types with
        /// InvalidCastException, so a half-initialized controller is never left behind.
        /// </summary>
        public void Initiate(GENNECTXHelper.IView view, IModel model)
        {
            if (!(view is FrmViewerEx))
            {
                throw new InvalidCastException("Only RealTimeLoggingMain is required as IView initiation.");
            }
            if (!(model is RealTimeLoggingModel))
            {
                throw new InvalidCastException("Only RealTimeLoggingModel is required as IModel initiation.");
            }

            mView = (FrmViewerEx)view;
            mModel = (RealTimeLoggingModel)model;
        }

        /// <summary>
        /// The Execute overloads just forward to the command. The parameterless form passes an
        /// empty dictionary, and the two-argument form passes no completion callback.
        /// </summary>
        public void Execute(ICommand command, Dictionary<string, object> parameter, Action<object> completion)
        {
            command.Execute(parameter, completion);
        }

        public void Execute(ICommand command)
        {
            command.Execute(new Dictionary<string, object>(), null);
        }

        public void Execute(ICommand command, Dictionary<string, object> parameter)
        {
            command.Execute(parameter, null);
        }

        /// <summary>
        /// Registers the data view. BindDataView writes to its BsLoggingEx without a null check, so
        /// this must come before any content update.
        /// </summary>
        public void PLoggingViewerMainStartUp(RealTimeLoggingMain dataView)
        {
            mDataView = dataView;
        }

        /// <summary>
        /// The channel visibility and channel-info members below forward directly to the model.
        /// </summary>
        public void SetChannelAllVisibility(bool isVisible)
        {
            Model.SetChannelAllVisibility(isVisible);
        }

        public void SetChannelVisibility(int channelIdentifier, bool isVisible, string instrument)
        {
            Model.SetChannelVisibility(channelIdentifier, isVisible, instrument);
        }

        public Dictionary<int, bool> GetChannelVisibility()
        {
            return Model.GetChannelVisibility();
        }

        public Dictionary<int, string> GetIndexChannelNames()
        {
            return Model.GetIndexChannelNames();
        }

        public void UpdateChannelInformationsToLoggingEx()
        {
            Model.UpdateChannelInformationsToLoggingEx();
        }

        public void SetInstrumentChannel_GraphColorChanged(int _ChannelIdentifier, string _Color)
        {
        }

        public void SetInstrumentChannel_ChannelNameChanged(int _ChannelIdentifier, string _ChName)
        {
        }

        /// <summary>
        /// Same longest-channel search as GetListMeas_DateTime, exposed publicly. It returns zeros
        /// when there are no channels, and on ties keeps the first channel with the highest count.
        /// </summary>
        public void GetLoggingExMeasCount(out int MeasCount, out int MeasCountCHIndex)
        {
            MeasCount = 0;
            MeasCountCHIndex = 0;

            var loggingDataEx = this.GetLoggingEx();
            if (loggingDataEx.Channels == null) { return; }

            for (int i = 0; i < loggingDataEx.Channels.Count; i++)
            {
                int count = loggingDataEx.Channels[i].ListMeas.Count;
                if (MeasCount < count)
                {
                    MeasCount = count;
                    MeasCountCHIndex = i;
                }
            }
        }

        #endregion


        #region RealTimeLoggingView系

        #region 全データ反映系

        /// <summary>
        /// Re-entry guard for BindDataView, set while a bind is running; it is also exposed as
        /// IsUpdateGraphControl.
        /// </summary>
        private bool m_UpdateGraphControl = false;

        public bool IsUpdateGraphControl
        {
            get { return m_UpdateGraphControl; }
            set { m_UpdateGraphControl = value; }
        }

        /// <summary>
        /// DataGridViewにキー与えたバインド
        /// </summary>
        /// <param name="indexVisibilities"></param>
        /// <param name="isResetDisplayRange"></param>
        /// <param name="isUpdateChannelVisibility"></param>
        /// <param name="channelIndex"></param>
        public void BindDataView(Dictionary<int, bool> indexVisibilities = null, bool isResetDisplayRange = true, bool isUpdateChannelVisibility = false, int channelIndex = -1)
        {

            // While another bind is in progress, the call only logs to the console and does no
            // work.
            if (!m_UpdateGraphControl)
            {
                m_UpdateGraphControl = true;
                // A null map is replaced by an empty one. UpdateGraph reads visibilities from the
                // model rather than from this argument.
                if (indexVisibilities == null) { indexVisibilities = new Dictionary<int, bool>(); }

                var loggingDataEx = this.GetLoggingEx();
                // The data view is bound to the selected logging data before the channel
                // information is refreshed and the graph is rebuilt.
                mDataView.BsLoggingEx.DataSource = loggingDataEx;
                this.UpdateChannelInformationsToLoggingEx(); //BindDataViewでLoggingDataExを更新する前に最新のセンサー情報を取り込むタイミングがここ。

                // On a full display reset, panning is turned off and the graph form is told so
                // before the new controller is built, because UpdateGraph creates the controller
                // from mIsPanning.
                if (isResetDisplayRange)
                {
                    //表示初回起動時
                    mIsPanning = false;
                    UpdatePanningOnOff();
                }

                // The graph is redrawn first and then the sample count label is updated from the
                // same logging data.
                UpdateGraph(loggingDataEx, isResetDisplayRange, isUpdateChannelVisibility, channelIndex);
                UpdateDataCount(loggingDataEx);
            }
            else
            {
                Console.WriteLine("BindDataView実行中に再度BindDataViewがよばれました。");
            }

            // The flag is cleared on both paths, so the next BindDataView call can run.
            this.m_UpdateGraphControl = false;
        }


        /// <summary>
        /// Graph更新
        /// </summary>
        /// <param name="loggingEx"></param>
        /// <param name="isResetDisplayRange"></param>
        /// <param name="isUpdateChannelVisibility"></param>
        /// <param name="channelIndex"></param>
        public void UpdateGraph(LoggingEx loggingEx, bool isResetDisplayRange, bool isUpdateChannelVisibility, int channelIndex = -1)
        {
            // Rebuilds the plot for the given logging data. It returns without changes if there is
            // no graph form, no channels, or if every channel's measurement list is empty or null.
            if (mGraphView == null) { return; }
            if (loggingEx == null) { return; }
            if (loggingEx.Channels == null) { return; }
            if (loggingEx.Channels.Count == 0) { return; }

            // Channels with a null list are skipped, so one non-empty channel is enough to go on.
            bool chAllNullCounter = true;
            foreach (LoggingEx.LChannel channel in loggingEx.Channels)
            {
                if (channel.ListMeas == null) { continue; }
                if (channel.ListMeas.Count > 0) { chAllNullCounter = false; }
            }
            //データリストがカラの場合は何もしない
            if (chAllNullCounter) { return; }

            // All plot options travel to the builder in one dictionary. The visibilities always
            // come from the model, and channelIndex is added only when it is not the -1 default.
            var parameter = new Dictionary<string, object>()
            {
                {"isCursorVisible", this.mIsCursorVisible},
                {"isResetDisplayRange", isResetDisplayRange},
                {"isUpdateChannelVisibility", isUpdateChannelVisibility},
                {"displayDatapoint",DISPLAY_DATAPOINT},
                {"indexVisibilities", this.GetChannelVisibility()}

            };

            if (channelIndex != -1)
            {
                parameter["channelIndex"] = channelIndex;
            }

            // When the range is being kept, the current axis limits are captured before the model
            // is replaced, so the new plot can restore them.
            if (!isResetDisplayRange)
            {
                parameter["isResetDisplayRange"] = isResetDisplayRange;

                DateTime minDT, maxDT;
                double minValue, maxValue;

                if (this.GetPlotModelDisplayRange(out minDT, out maxDT, out minValue, out maxValue))
                {
                    //表示範囲は前回表示状態を引き継ぐ
                    var xDisplayRangeList = new List<string> {minDT.ToString ("yyyy-MM-dd HH:mm:ss"), maxDT.ToString ("yyyy-MM-dd HH:mm:ss")};
                    // The time range is sent as "min,max" with second precision, so milliseconds
                    // in the current view are dropped when it is restored.
                    parameter ["xDisplayRange"] = string.Join (",", xDisplayRangeList);

                    var yDisplayRangeList = new List<string> {
                        minValue.ToString (CultureInfo.InvariantCulture), maxValue.ToString(CultureInfo.InvariantCulture)
                    };
                    // Invariant culture keeps '.' as the decimal mark, so "0.5,12.25" still splits
                    // on the comma where the current culture would use ',' for decimals.
                    parameter ["yDisplayRange"] = string.Join (",", yDisplayRangeList);
                }
                else
                {
                    //表示範囲が取得出来なかったので、デフォルトのスケールを見えるようにする
                    parameter["isResetDisplayRange"] = true;
                }

            }
            // Hands the shared lock object to the plot builder along with the other options.
            parameter["SyncRootObject"] = this.SyncRootObject;

            //プロットモデル更新
            //UIスレッドでNewを作る
            mGraphView.PltvGraph.Model = m_plot_model_logging.GetLoggingPlotModelEx(loggingEx, mGraphView, parameter);

            //パネニング機能
            mGraphView.PltvGraph.Controller = new PlotControllerLogging(m_isPanning: mIsPanning, m_isCursorVisible: mIsCursorVisible);
            if (mGraphView.PltvGraph.Controller != null)
            {
                // Reads the non-public MouseDownManipulators property from the controller's base
                // class through reflection. An empty list means no mouse bindings were registered,
                // and the controller is then rebuilt with the ShowAll handler attached.
                var manipulatorList = ClassStaticMethod.GetSuperClassInvokeMember(mGraphView.PltvGraph.Controller.GetType(),
                                                                                  "MouseDownManipulators",
                                                                                  System.Reflection.BindingFlags.DeclaredOnly | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic,
                                                                                  System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.GetProperty,
                                                                                  null,
                                                                                  mGraphView.PltvGraph.Controller, null) as IList<OxyPlot.ManipulatorBase<OxyPlot.OxyMouseEventArgs>>;
                if (manipulatorList == null || manipulatorList.Count == 0)
                {
                    //新しくPlotControllerを作る。
                    mGraphView.PltvGraph.Controller = new PlotControllerLogging(m_isPanning: mIsPanning, m_isCursorVisible: mIsCursorVisible);
                    ((PlotControllerLogging)mGraphView.PltvGraph.Controller).ShowAll += RealTimeLoggingMainController_ShowAll;
                }

            }
            else
            {
                //新しくPlotControllerを作る。
                mGraphView.PltvGraph.Controller = new PlotControllerLogging(m_isPanning: mIsPanning, m_isCursorVisible: mIsCursorVisible);
                ((PlotControllerLogging)mGraphView.PltvGraph.Controller).ShowAll += RealTimeLoggingMainController_ShowAll;
            }



            // The new plot model's axes need their own handlers, so OnAxisChanged is attached
            // after every rebuild.
            AddPlotViewZoomedEvent(); // Graphに拡大のEventHandlerを設定する

        }

        /// <summary>
        /// Restores the default interaction mode, cursor shown and panning off, and pushes both
        /// settings to the graph form.
        /// </summary>
        public void SetAllResetRange()
        {
            this.mIsCursorVisible = true;
            UpdateCursorOnOff();

            this.mIsPanning = false;
            UpdatePanningOnOff();
        }

        /// <summary>
        /// リアルタイムロギングをタイトル表示
        /// </summary>
        /// <param name="loggingDataEx"></param>
        public void UpdateTitleInformation(LoggingEx loggingDataEx)
        {
            // Builds the graph title from the start and stop stamps and the interval. Interval
            // parts equal to "0" are left out, so Hh "1", Mm "0", Ss "30" gives "1" plus the hour
            // suffix followed by "30" plus the second suffix.
            if (loggingDataEx == null) { return; }
            if (loggingDataEx.Channels == null) { return; }
            if (loggingDataEx.Channels.Count == 0) { return; }

            string intervalstr = "";
            if (loggingDataEx.Interval.Hh != "0")
                intervalstr += string.Format("{0}{1}", loggingDataEx.Interval.Hh, Resources.Txt_Hour_Short);
            if (loggingDataEx.Interval.Mm != "0")
                intervalstr += string.Format("{0}{1}", loggingDataEx.Interval.Mm, Resources.Txt_Minute_Short);
            if (loggingDataEx.Interval.Ss != "0")
                intervalstr += string.Format("{0}{1}", loggingDataEx.Interval.Ss, Resources.Txt_Second_Short);

            // The format is "start date and time～stop date and time (interval label：interval)",
            // using full-width separators.
            string loggingExTitle = string.Format("{0} {1}～{2} {3} ({4}：{5})",
                                                  loggingDataEx.Start.Date, loggingDataEx.Start.Time,
                                                  loggingDataEx.Stop.Date, loggingDataEx.Stop.Time,
                                                  Resources.Txt_Logging_Interval, intervalstr);

            string key = this.SelectedKey;
            CommonHeader headerEx = null;

            if (!string.IsNullOrEmpty(key))
            {
                // The title box shows the selected header's Title, or an empty string when nothing
                // is selected or the key is unknown.
                headerEx = !Model.DicCommonHeader.ContainsKey(key) ? null : Model.DicCommonHeader[key];
            }

            // mGraphView is used without a null check, so the graph form must already be
            // registered.
            mGraphView.LabelTitle.Text = loggingExTitle;
            mGraphView.TextboxTitle.Text = (null == headerEx) ? "" : headerEx.Title;
        }


        /// <summary>
        /// Common Header情報のTitle更新
        /// </summary>
        /// <param name="header"></param>
        public void UpdateTitle(CommonHeader header)
        {
            // Puts the header's Title into the graph's title box, or clears the box for a null
            // header or an empty title.
            DateTime dt = new DateTime();
            string jikoku = "";
            string msg = "";
            if (header == null)
            {
                mGraphView.TextboxTitle.Text = msg;
            }
            else
            {
                if (DateTime.TryParse(header.Datetime, out dt))
                {
                    jikoku = string.Format("{0}:{1}", dt.Hour.ToString("00"), dt.Minute.ToString("00"));
                }
                msg = (string.IsNullOrEmpty(header.Title)) ? "" : header.Title;

                mGraphView.TextboxTitle.Text = msg;
            }

        }



        /// <summary>
        /// Keeps the model's run summary up to date. Interval, start and mode are set once, until
        /// parsing succeeds; the stop time and remaining time are recomputed on every call.
        /// </summary>
        public void UpdateRealTimeLoggingInformation(LoggingEx loggingDataEx)
        {
            if (loggingDataEx == null) { return; }
            if (loggingDataEx.Channels == null) { return; }
            if (loggingDataEx.Channels.Count == 0) { return; }

            if (mModel.RtLoggingInformation.IsInitialize == false)
            {

                // The interval parts are joined as "h:m:s" and parsed with TimeSpan, so "0:0:30"
                // gives 30 seconds. If parsing fails, IsInitialize stays false and the whole
                // first-time block runs again next call.
                string intervalString = string.Format("{0}:{1}:{2}",
                                                      loggingDataEx.Interval.Hh,
                                                      loggingDataEx.Interval.Mm,
                                                      loggingDataEx.Interval.Ss);


                TimeSpan TS = TimeSpan.Zero;
                if (TimeSpan.TryParse(intervalString, out TS))
                {
                    mModel.RtLoggingInformation.Interval = TS;
                    mModel.RtLoggingInformation.IsInitialize = true;
                }
                else
                {
                    mModel.RtLoggingInformation.IsInitialize = false;
                }

                // DateTime.Parse throws if the start date and time strings are not valid dates.
                mModel.RtLoggingInformation.Start = DateTime.Parse(string.Format("{0} {1}", loggingDataEx.Start.Date, loggingDataEx.Start.Time));
                // A zero m_duration means continuous logging; otherwise the run ends at Start plus
                // the duration.
                mModel.RtLoggingInformation.IsLoggingTypeContinuous = (m_duration == TimeSpan.Zero);
            }

            if (mModel.RtLoggingInformation.IsLoggingTypeContinuous == true)
            {
              mModel.RtLoggingInformation.Stop = DateTime.MaxValue;
              mModel.RtLoggingInformation.RemainTime = TimeSpan.MaxValue;
            }
            else
            {
              // For a fixed run, the stop is Start plus the duration, and the remaining time is
              // measured against the newest sample's stamp. Start 10:00, duration 1 h and a last
              // sample at 10:20 give 40 minutes remaining.
              mModel.RtLoggingInformation.Stop = mModel.RtLoggingInformation.Start + m_duration;
              DateTime currentTime = DateTime.Parse(string.Format("{0} {1}", loggingDataEx.Stop.Date, loggingDataEx.Stop.Time));
              mModel.RtLoggingInformation.RemainTime = (mModel.RtLoggingInformation.Start + m_duration) - currentTime;
            }
        }

        public string GetRealTimeLoggingInformation()
        {
            string information = "";
            // Fills the localized resource formats with the summary fields and ends each line with
            // CRLF. Continuous runs use the fixed "continuous" texts, with no end time and no
            // countdown.
            information = string.Format(Resources.Txt_LoggingInterval + "\r\n", mModel.RtLoggingInformation.Interval.Hours, mModel.RtLoggingInformation.Interval.Minutes, mModel.RtLoggingInformation.Interval.Seconds);
            information += string.Format(Resources.Txt_LoggingStartTime + "\r\n", mModel.RtLoggingInformation.Start.ToString("yyyy-MM-dd"), mModel.RtLoggingInformation.Start.ToString("HH:mm:ss"));
            if (mModel.RtLoggingInformation.IsLoggingTypeContinuous == true)
            {
                information += string.Format(Resources.Txt_LoggingEndTime_Continuous + "\r\n");
                information += string.Format(Resources.Txt_LoggingRemainTime_Continuous + "\r\n");
            }
            else
            {
                information += string.Format(Resources.Txt_LoggingEndTime_Specified + "\r\n", mModel.RtLoggingInformation.Stop.ToString("yyyy-MM-dd"), mModel.RtLoggingInformation.Stop.ToString("HH:mm:ss"));
                information += string.Format(Resources.Txt_LoggingRemainTime_Specified + "\r\n", mModel.RtLoggingInformation.RemainTime.Days, mModel.RtLoggingInformation.RemainTime.Hours, mModel.RtLoggingInformation.RemainTime.Minutes, mModel.RtLoggingInformation.RemainTime.Seconds);
            }
            return information;
        }
        #endregion

        #region Helpder

        /// <summary>
        /// Refreshes every view in order: data manager, monitor, graph with a full display reset,
        /// then the information panel. Commands that take no options get a null parameter.
        /// </summary>
        public void UpdateViewAll()
        {
            this.Execute(this.CommandUpdateDataManager, null, null);
            this.Execute(this.CommandUpdateMonitor, null, null);
            this.Execute(this.CommandUpdateContentView, new Dictionary<string, object>()
            {
                { "indexVisibilities", null },
                { "isResetDisplayRange", true },
                { "isUpdateChannelVisibility", false }
            }, null);
            this.Execute(this.CommandUpdateInformation, null, null);
        }
        #endregion

        #endregion

        #region Non public


        /// <summary>
        /// Shows the model's sample count in the data viewer's label. It does nothing without data
        /// or before Initiate.
        /// </summary>
        private void UpdateDataCount(LoggingEx loggingDataEx)
        {
            if (loggingDataEx == null) { return; }
            if (loggingDataEx.Channels == null) { return; }
            if (mView == null) { return; }

            mView.DataViewer.LblDataCount.Text = mModel.GetLoggingExDataCount().ToString();
        }


        /// <summary>
        /// Both toggles push the controller's current flag to the graph form and do nothing if no
        /// graph form is registered.
        /// </summary>
        public void UpdateCursorOnOff()
        {
            if (mGraphView == null) { return; }

            mGraphView.UpdateCursorOnOff(mIsCursorVisible);
        }

        public void UpdatePanningOnOff()
        {
            if (mGraphView == null) { return; }

            mGraphView.UpdatePanningOnOff(mIsPanning);
        }

        #endregion

        #region 機能メソッド

        #region [ヘッダ付きファイル読み込み]
        /// <summary>
        /// Reads every common header in filePath and keeps only those whose type is accepted, whose
        /// data files can be listed, and that are either "logging" or in the image group. It
        /// returns true when at least one header is kept.
        /// </summary>
        public bool GetLoggingOrImageHeaders(string filePath, out List<CommonHeader> commonHeaders)
        {
            var result = false;
            commonHeaders = new List<CommonHeader>();

            List<CommonHeader> allInterfaceCommonHeaders; //お試しですべてのインターフェースのヘッダを保存

            if (!CommonHeaderUtility.GetHeader(filePath, out allInterfaceCommonHeaders)) { return result; }

            foreach (var item in allInterfaceCommonHeaders)
            {
                // Each header gets a Uuid: its Folder when that is set, otherwise a new GUID. The
                // Uuid is assigned even to headers that are later filtered out.
                item.Uuid = !string.IsNullOrEmpty(item.Folder) ? item.Folder : Guid.NewGuid().ToString();

                EFileGroup aFileGroup;
                string dir_path;
                List<string> dataFileFullPaths;

                // Unsupported types are dropped here; aFileGroup then chooses which data-file
                // group the next check looks for.
                if (!PLoggingHelper.IsAcceptableFormat(item.Type, out aFileGroup)) { continue; } //対象のfileで無ければ処理しない

                // A header whose data files cannot be listed is skipped; the directory and file
                // list are not used further.
                if (!CommonHeaderUtility.GetDataFileList(
                    fileGroup: CommonHeaderUtility.ConvertFileGroup2DataGroup(aFileGroup), 
                    commonHeaderFolder:item.Folder, 
                    dirPath: out dir_path,
                    dataFiles: out dataFileFullPaths))
                { continue; }

                // Other accepted data types are discarded, so only logging data and images reach
                // the caller.
                if (item.Type == "logging" || aFileGroup == EFileGroup.IMAGE)
                {
                    commonHeaders.Add(item);
                }
                else
                {
                    continue;
                }
            }

            // An empty result also returns false, the same value as a failed header read.
            result = commonHeaders.Count > 0;
            return result;
        }



        #endregion

        #region [未登録データ抽出]
        /// <summary>
        /// すでに表示済みのOnDemandデータとの差分を取り出す
        /// </summary>
        /// <param name="commonHeaders"></param>
        /// <returns></returns>
        public List<CommonHeader> GetNewHeaders(List<CommonHeader> commonHeaders)
        {
            // Delegates the comparison with the headers already loaded to the model.
            return mModel.GetNewHeaders(commonHeaders);
        }
        #endregion

        #region [データ操作]

        /// <summary>
        /// Clears every loaded header, image and channel item, and the selection. It then refreshes
        /// all views and clears the plot, so mGraphView must already be registered.
        /// </summary>
        public void ClearData()
        {
            mModel.DicCommonHeader.Clear();
            DicImages.Clear();
            DicInstrumentChannelItems.Clear();

            SelectedLoggingEx = null;
            SelectedKey = "";

            UpdateViewAll();
            mGraphView.ClearPltvGraph();
        }

        /// <summary>
        /// Removes one entry's header and image; channel items stay. Dictionary.Remove ignores a
        /// missing key, but a null key would throw, hence the guard.
        /// </summary>
        public void RemoveData(string key)
        {
            if (string.IsNullOrEmpty(key)) { return; }

            mModel.DicCommonHeader.Remove(key);
            mModel.DicImages.Remove(key);

            UpdateViewAll();
        }

        #endregion
        #endregion

        #region Lgging DataList

        /// <summary>
        /// Registers the data-list form and binds its grid to the shared binding source.
        /// </summary>
        public void LoggingDataListStartUp(LoggingDataListFrm _LoggingDataList)
        {
            mLoggingDataListView = _LoggingDataList;
            mLoggingDataListView.customDataGridView1.DataSource = this.mLoggingDataListBindingSource;
        }

        /// <summary>
        /// Grid rows kept in time order using the SortRule_DateTime comparer.
        /// </summary>
        private SortedDictionary<DateTime, DataGridViewRow> m_DataGridViewRows = new SortedDictionary<DateTime, DataGridViewRow>(new SortRule_DateTime());
        int m_FirstDispRowIndex = 0;
        bool m_ScrollingDataGridView = false;

        public int FirstDispRowIndex
        {
            get { return m_FirstDispRowIndex; }
            set { m_FirstDispRowIndex = value; }
        }

        public bool ScrollingDataGridView
        {
            get { return m_ScrollingDataGridView; }
            set { m_ScrollingDataGridView = value; }
        }




        /// <summary>
        /// Current visible data range as sample indices, with -1 until first set. OnAxisChanged and
        /// TrackBar_BarChanged both write them, and OnAxisChanged passes them to the track bar.
        /// </summary>
        private int m_Loggingex_MaxDataIndex = -1;
        private int m_Loggingex_MinDataIndex = -1;






        bool m_IsLoggingDataListFrm_Update = false;



        /// <summary>
        /// OxyPlotから引っ張ってきたトラッカーから、時刻を引っ張ってきて、
        /// その時刻をListMeas[0]から検出する、
        /// 最終的に、uCLoggingVIEXChUnits.CursorData_Visible も更新する
        /// こっちからの更新は、PlotModel.PlotModelWriteOperation のイベントでのGraph->更新。
        /// </summary>
        /// <param name="targetDt"></param>
        public void GetCursorData_fromTrackerTime(DateTime targetDt)
        {
            // Builds cursor results for the given tracker time. Every channel position first gets
            // a placeholder with a NaN value and empty text, then real measurements whose time
            // exactly equals targetDt replace it.
            Dictionary<int, LoggingEx.LMChannel> hit_list = new Dictionary<int, LoggingEx.LMChannel>();
            var loggingDataEx = this.GetLoggingEx();
            for (int i = 0, Len = loggingDataEx.Channels.Count(); i < Len; i++)
            {
                hit_list[i] = new LoggingEx.LMChannel()
                {
                    CH_Index = i,
                    Index = 0,
                    Datetime = DateTime.MinValue,
                    Date = "",
                    Time = "",
                    Value = "",
                    Si = "",
                    Unit = "",
                    DoubleValue = double.NaN,
                    Exp = "",
                };
            }

            foreach (var channel in loggingDataEx.Channels)
            {
                // Equals on DateTime compares ticks, so a tracker time that differs by even a
                // millisecond from a stored stamp finds nothing, and the placeholder stays.
                var hit_measure = channel.ListMeas.FirstOrDefault(lm => lm.Datetime.Equals(targetDt));
                if (hit_measure == null) { continue; }
                // Hits are stored under the measurement's own CH_Index, not the channel's position
                // in the list, so the placeholder replaced is the one with that index.
                hit_list[hit_measure.CH_Index] = hit_measure;
            }
            // Replaces the hit results in the plot helper. Listeners see them only when
            // CursorData_ValueChanged raises CursorData_Changed.
            this.PlotModelHitResults = hit_list;
        }

        #endregion
    }
}

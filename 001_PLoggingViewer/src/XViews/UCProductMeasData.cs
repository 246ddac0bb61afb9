/*
 * Groups the channel rows of one instrument into a collapsible panel: a header with the instrument
 * name, an expand/collapse toggle and a connection warning icon sits above a flow panel holding
 * one UCOneCHMeasData per channel. The expanded height is the 30-pixel header plus the splitter
 * width plus the heights of the rows. It is computed on construction and recomputed in
 * UpdateUCProductMeasDataHeight. Setting IsExpanded, from code or by clicking the header, resizes
 * the control and then raises ExpandCollapse. Connection status is marshalled onto the UI thread
 * before the warning icon changes.
 */
using PLoggingViewer.XAccess;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace PLoggingViewer.XViews
{
    /// <summary>
    /// ユーザーコントロールが拡大したか、縮小したかを 
    /// クライアントに知らせるために使用する引数を提供します。
    /// </summary>
    public class ExpandCollapseEventArgs : EventArgs
    {
        /// <summary>
        /// Carries the state after the change; IsExpanded cannot be changed once constructed.
        /// </summary>
        public ExpandCollapseEventArgs(bool isExpanded)
        {
            IsExpanded = isExpanded;
        }

        /// <summary>
        /// ユーザーコントロールの状態を表します。
        /// trueの場合、拡大した状態
        /// falseの場合、縮小した状態
        /// </summary>
        public bool IsExpanded
        {
            get;
            private set;
        }
    }
    /// <summary>
    /// 一測定器に対して、複数CHの計測結果を表示するクラス
    /// </summary>
    public partial class UCProductMeasData : UserControl
    {
        #region initialize method
        /// <summary>
        /// constructure
        /// </summary>
        public UCProductMeasData()
        {
            // Without a channel list no rows exist, _expandedHeight stays 0 and IsExpanded starts
            // false, while the size stays at the designer value.
            InitializeComponent();
        }

        /// <summary>
        /// Initialize
        /// </summary>
        public UCProductMeasData(string instrument, List<InstrumentChannelItems.ChannelItem> channelItems)
        {
            InitializeComponent();
            // Rows are built and the control resized before _isExpanded is set;
            // InitializeUserControlList expands by calling Expand directly, so the flag only needs
            // to be true for later height updates.
            InitializeUserControlList(instrument, channelItems);
            _isExpanded = true;

            // Both the arrow button and the header label flip IsExpanded, and each flip runs the
            // resize and raises ExpandCollapse.
            cbxExpandCollapse.Click += (object sender, EventArgs args) => this.IsExpanded = !this.IsExpanded;
            lblExpandCollapsHeader.Click += (object sender, EventArgs args) => this.IsExpanded = !this.IsExpanded;
            lblExpandCollapsHeader.Text = instrument;

            // The control's Name becomes the instrument name, matching the header text.
            this.Name = instrument;
        }


        // 縮小状態コントロールの高さ
        private readonly int _collapsedHeight = 30;

        // 拡大状態コントロールの高さ
        private int _expandedHeight;
        #endregion

        #region Brawsable Properties

        // 拡大しているか、縮小しているか状態を保持する変数
        private bool _isExpanded;

        /// <summary>
        /// コントロールが拡大状態（<see langword="true"/>）縮小状態（<see langword="false"/>）かを取得または設定します。
        /// </summary>
        [Browsable(true)]
        [Category("ExpandCollapse")]
        [Description("拡大 または　縮小の取得、設定")]
        public bool IsExpanded
        {
            get { return _isExpanded; }
            set
            {
                // There is no equality check, so setting the same value still resizes and raises
                // ExpandCollapse again.
                _isExpanded = value;

                OnExpandCollapse();
            }
        }

        [Browsable(true)]
        [Category("ExpandCollapse")]
        [Description("拡大・縮小発生時")]
        public event EventHandler<ExpandCollapseEventArgs> ExpandCollapse;

        /// <summary>
        /// コントロールが拡大している場合の最大の高さを取得または設定します。
        /// </summary>
        [Browsable(true)]
        [Category("ExpandCollapseDisplay")]
        [Description("拡大時の高さ")]
        public int ExpandedHeight
        {
            get { return _expandedHeight; }
            set
            {
                _expandedHeight = value;

                // While collapsed, the new height is only stored and takes effect on the next
                // Expand.
                if (IsExpanded)
                {
                    this.Height = _expandedHeight;
                }
            }
        }


        /// <summary>
        /// コントロールが縮小している場合の最大の高さを取得または設定します。
        /// </summary>
        [Browsable(true)]
        [Category("ExpandCollapseDisplay")]
        [DefaultValue(typeof(int), "25")]
        [Description("縮小時の高さ")]
        public int CollapsedHeight
        {
            get { return _collapsedHeight; }
        }
        #endregion

        #region public methods
        /// <summary>
        /// Builds a new list on each read, in current child order; every child of the flow panel is
        /// cast to UCOneCHMeasData, so a child of another type throws InvalidCastException.
        /// </summary>
        public List<UCOneCHMeasData> GetControlCollection
        {
            get
            {
                var cc = new List<UCOneCHMeasData>();
                foreach (UCOneCHMeasData _ctrl in this.fpnlUCOneCHData.Controls)
                {
                    cc.Add(_ctrl);
                }
                return cc;
            }
        }

        public void UpdateUCProductMeasDataHeight()
        {
            // Starts from the header height plus splitter width and adds only rows whose IsVisible
            // flag is set; e.g. a 4-pixel splitter and two visible 58-pixel rows give 30 + 4 + 116
            // = 150.
            _expandedHeight = _collapsedHeight + this.splitContainerHeaderMain.SplitterWidth;

            foreach (UCOneCHMeasData _ctrl in fpnlUCOneCHData.Controls)
            {
                if (_ctrl.IsVisible)
                    _expandedHeight += _ctrl.Height;
            }


            // A collapsed control keeps its 30-pixel height, and the new value waits for the next
            // expand.
            if (_isExpanded)
            {
                this.Expand();
            }
        }

        /// <summary>
        /// ソート
        /// </summary>
        public void SortControl(bool IsVisibleOnly)
        {
            var _visibleControls = new List<UCOneCHMeasData>();
            var _hideControls = new List<UCOneCHMeasData>();

            // With IsVisibleOnly false every row counts as visible, so the whole set is reordered
            // by DefaultIndex.
            foreach (UCOneCHMeasData _ctrl in this.fpnlUCOneCHData.Controls)
            {
                if (IsVisibleOnly == false || (IsVisibleOnly == true && _ctrl.IsVisible == true))
                {
                    _visibleControls.Add(_ctrl);
                }
                else
                {
                    _hideControls.Add(_ctrl);
                }

            }

            var index = 0;

            if (_visibleControls.Count > 0)
            {
                // DefaultIndex values come from a counter in InitializeUserControlList, so they
                // are distinct and the subtraction comparer gives an ascending order.
                _visibleControls.Sort((a, b) => a.DefaultIndex - b.DefaultIndex);
                foreach (var _ctrl in _visibleControls)
                {
                    // SetChildIndex sets the flow panel's layout order; e.g. visible rows with
                    // DefaultIndex 2 and 0 plus a hidden row 1 end up ordered 0, 2, 1.
                    this.fpnlUCOneCHData.Controls.SetChildIndex(_ctrl, index);
                    index++;
                }
            }

            if (_hideControls.Count > 0)
            {
                // Hidden rows continue from the index the visible ones left off at, so they always
                // sit after them.
                _hideControls.Sort((a, b) => a.DefaultIndex - b.DefaultIndex);
                foreach (var _ctrl in _hideControls)
                {
                    this.fpnlUCOneCHData.Controls.SetChildIndex(_ctrl, index);
                    index++;
                }


            }

        }

        /// <summary>
        /// Suspends this control and its two layout containers; each call must be matched by
        /// UCProductMeasData_ResumeLayout, which resumes them innermost first.
        /// </summary>
        public void UCProductMeasData_SuspendLayout()
        {
            this.SuspendLayout();
            this.splitContainerHeaderMain.SuspendLayout();
            this.fpnlUCOneCHData.SuspendLayout();
        }

        public void UCProductMeasData_ResumeLayout()
        {
            this.fpnlUCOneCHData.ResumeLayout();
            this.splitContainerHeaderMain.ResumeLayout();
            this.ResumeLayout();
        }


        public void SetConnectStatus(BRILAVEL.GENNECT.Communication.HTcpClient.EndStatus sts)
        {
            // Invoke runs the change on the UI thread and blocks until it is done; any status
            // other than SUCCESSFULL shows the warning icon.
            this.Invoke(new MethodInvoker( ()=> 
            { 
                if (BRILAVEL.GENNECT.Communication.HTcpClient.EndStatus.SUCCESSFULL!= sts)
                {
                    picConnectionError.Visible = true;
                }
                else
                {
                    picConnectionError.Visible = false;
                }
            }));
        }

        #endregion public methods

        #region private methods
        private void InitializeUserControlList(string instrument, List<InstrumentChannelItems.ChannelItem> channelItems)
        {

            // A null list leaves the control without rows and without a computed expanded height.
            if (null == channelItems)
                return;

            _expandedHeight = _collapsedHeight + this.splitContainerHeaderMain.SplitterWidth;

            UCProductMeasData_SuspendLayout();
            // The warning icon starts hidden until SetConnectStatus reports a failure.
            picConnectionError.Visible = false;

            var _index = 0;
            foreach (InstrumentChannelItems.ChannelItem _siObject in channelItems)
            {
                // The running _index gives each row its DefaultIndex in list order (0, 1, 2 and so
                // on), the device's ChannelIndex becomes CH_Index, and the display name fills both
                // names.
                var _ctrl = new UCOneCHMeasData(_index++, _siObject.ChannelIndex, _siObject.ChannelDisplayName);
                this.fpnlUCOneCHData.Controls.Add(_ctrl);
                // Every new row is counted here, since each starts with IsVisible true.
                this._expandedHeight += _ctrl.Height;
            }

            // Resizes to the expanded height directly; the constructor sets IsExpanded only after
            // this returns.
            this.Expand();

            UCProductMeasData_ResumeLayout();

        }

        /// <summary>
        /// IsExpandedプロパティ値による拡大・縮小処理
        /// </summary>
        private void OnExpandCollapse()
        {
            // Image 0 is the down arrow shown when expanded, and image 1 the right arrow shown
            // when collapsed.
            cbxExpandCollapse.ImageIndex = _isExpanded ? 0 : 1 ;

            if (_isExpanded)
            {
                this.Expand();
            }
            else
            {
                this.Collapse();
            }

            // クライアントにコントロールの状態が変化したことを通知する。
            ExpandCollapse?.Invoke(this, new ExpandCollapseEventArgs(_isExpanded));
        }

        /// <summary>
        /// コントロールを拡大する。
        /// </summary>
        protected virtual void Expand()
        {
            // Only the height changes; the width is kept.
            this.Size = new Size(this.Size.Width, _expandedHeight);
        }

        /// <summary>
        /// コントロールを縮小する。
        /// </summary>
        protected virtual void Collapse()
        {
            // Records the current height first, so a later Expand restores whatever height the
            // control had, including changes made outside UpdateUCProductMeasDataHeight.
            _expandedHeight = this.Size.Height;
            this.Size = new Size(this.Size.Width, _collapsedHeight);
        }

        #endregion private methods
    }
}

/*
 * Holds the viewer state that controllers and views read: headers keyed by UUID, the selected
 * logging record, per-key channel settings, images, and a channel-index-to-visibility map.
 * Visibility is written first to DicChannelIndexVisibility and mirrored into the selected key's
 * InstrumentChannelItems; UpdateChannelInformationsToLoggingEx then copies it onto the record's
 * channels, where GetVisibleLoggingEx reads it. GetLoggingDataList instead filters by a map passed
 * in. The monitor-panel methods reach the UCOneCHMeasData controls through the controller given to
 * AddController and do nothing until one is set.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using BRILAVEL.GENNECT.One.Common.Model;
using GENNECTXHelper;
using MonitoringLibrary.XAccess;
using PLogging;
using PLoggingViewer.Properties;
using PLoggingViewer.XController;
using PLoggingViewer.XHelper;
using PLoggingViewer.XViews;

namespace PLoggingViewer.XAccess
{
    /// <summary>
    /// ロギングビューワのモデル: 読み込んだヘッダ、選択中のロギングデータ、チャンネルの表示設定、画像
    /// </summary>
    public class RealTimeLoggingModel : IModel
    {
        /// <summary>
        /// Set by AddController; stays null when the controller is not a
        /// RealTimeLoggingMainController, and then the monitor methods below act on no controls.
        /// </summary>
        private RealTimeLoggingMainController mController;

        public RealTimeLoggingModel()
        {
            DicCommonHeader = new Dictionary<string, CommonHeader>();
            DicInstrumentChannelItems = new Dictionary<string, InstrumentChannelItems>();
            DicImages = new Dictionary<string, Image>();
            DicChannelIndexVisibility = new Dictionary<int, bool>();
            MapIndexChannelName = new Dictionary<int, string>();
            RtLoggingInformation = new RealTimeLoggingInformation();
            // Starts empty, so GetInstrumentChannelItems hands out a fresh empty set until a real
            // key is chosen.
            SelectedKey = "";
        }

        /// <summary>
        /// Loaded headers; GetNewHeaders treats a header as known when its Uuid, with null read as
        /// empty, is a key here.
        /// </summary>
        public Dictionary<string, CommonHeader> DicCommonHeader { get; set; }
        public string SelectedKey { get; set; }
        public LoggingEx SelectedLoggingEx { get; set; }
        public Dictionary<string, InstrumentChannelItems> DicInstrumentChannelItems { get; set; }
        public Dictionary<string, Image> DicImages { get; set; }
        /// <summary>
        /// Channel index to visible flag; the set methods write this map before touching the
        /// channel items or the record.
        /// </summary>
        public Dictionary<int, bool> DicChannelIndexVisibility { get; set; }
        public Dictionary<int, string> MapIndexChannelName { get; set; }
        public RealTimeLoggingInformation RtLoggingInformation { get; set; }

        public void AddController(IController controller)
        {
            mController = controller as RealTimeLoggingMainController;
        }

        #region ロギングデータ

        /// <summary>選択中のロギングデータ (なければ空)</summary>
        public LoggingEx GetLoggingEx()
        {
            // Callers get an empty record instead of null; that instance is not stored, so changes
            // made to it are lost.
            return SelectedLoggingEx ?? new LoggingEx();
        }

        /// <summary>表示中のチャンネルだけのロギングデータ</summary>
        public LoggingEx GetVisibleLoggingEx()
        {
            LoggingEx source = SelectedLoggingEx;
            if (source == null || source.Channels == null) return null;
            // Copies the header fields and builds a new list holding an LChannel made from each
            // channel whose IsVisible is set, so adding or removing channels in the result leaves
            // the selected record's list alone.
            return new LoggingEx
            {
                Start = source.Start,
                Stop = source.Stop,
                Interval = source.Interval,
                Channels = source.Channels.Where(c => c.IsVisible).Select(c => new LoggingEx.LChannel(c)).ToList(),
            };
        }

        public int GetLoggingExDataCount()
        {
            LoggingEx loggingEx = GetLoggingEx();
            // An empty record returns 0 without calling the helper.
            if (loggingEx.Channels == null || loggingEx.Channels.Count == 0) return 0;
            return RealTimeLoggingHelper.GetDataCount(loggingEx);
        }

        /// <summary>時刻の範囲 [min, max] にあるデータを、表示中のチャンネルを列にした表にする</summary>
        public DataTable GetLoggingDataList(DateTime minDateTime, DateTime maxDateTime, LoggingEx loggingEx, Dictionary<int, bool> indexVisibilities)
        {
            DataTable table = new DataTable("LoggingDataList");
            table.Columns.Add("No", typeof(long));
            table.Columns.Add(Resources.Txt_DateTime, typeof(string));
            // With no data the table has only the No and date-time columns and no rows.
            if (loggingEx == null || loggingEx.Channels == null || loggingEx.Channels.Count == 0) return table;

            // A channel is shown unless the map holds false for its index; a null map or a missing
            // entry counts as visible.
            List<LoggingEx.LChannel> channels = loggingEx.Channels
                .Where(c => indexVisibilities == null || !indexVisibilities.ContainsKey(c.Index) || indexVisibilities[c.Index]).ToList();
            foreach (LoggingEx.LChannel channel in channels)
            {
                string name = string.Format("CH{0} {1}", channel.Index + 1, channel.ChannelDisplayName);
                // Same number and name would clash as column names, so the later channel gets its
                // index appended: two channels with index 0 named "Temp" give "CH1 Temp" and "CH1
                // Temp 0".
                table.Columns.Add(table.Columns.Contains(name) ? name + " " + channel.Index : name, typeof(string));
            }

            int count = RealTimeLoggingHelper.GetDataCount(loggingEx);
            for (int i = 0; i < count; i++)
            {
                // Row number and time come from the record's first channel whether or not it is
                // shown; each shown channel is then read at the same position i.
                LoggingEx.LMChannel first = loggingEx.Channels[0].ListMeas[i];
                // The range is inclusive at both ends; skipped rows leave gaps, since No keeps the
                // sample's own Index + 1 rather than a running count.
                if (first.Datetime < minDateTime || first.Datetime > maxDateTime) continue;

                DataRow row = table.NewRow();
                row[0] = first.Index + 1;
                row[1] = string.Format("{0} {1}", first.Date, first.Time);
                for (int c = 0; c < channels.Count; c++)
                {
                    LoggingEx.LMChannel meas = channels[c].ListMeas[i];
                    // Each cell is value and unit joined by a space, e.g. 12.5 and "V" give "12.5
                    // V".
                    row[c + 2] = string.Format("{0} {1}", meas.Value, meas.Unit);
                }
                table.Rows.Add(row);
            }
            return table;
        }

        #endregion

        #region チャンネル

        public InstrumentChannelItems GetInstrumentChannelItems()
        {
            string key = SelectedKey ?? "";
            // An unknown key gives a new empty set on each call, so visibility written through it
            // is not kept.
            return DicInstrumentChannelItems.ContainsKey(key) ? DicInstrumentChannelItems[key] : new InstrumentChannelItems();
        }

        public void SetChannelAllVisibility(bool isVisible)
        {
            // Iterates a copy of the keys because SetChannelVisibility writes to the same
            // dictionary; only indices already in the map are changed.
            foreach (int index in DicChannelIndexVisibility.Keys.ToList())
            {
                SetChannelVisibility(index, isVisible, null);
            }
        }

        public void SetChannelVisibility(int channelIdentifier, bool isVisible, string instrument)
        {
            // Adds or overwrites the map entry, then updates the selected key's matching channel
            // item if one exists; the record's channels change only when
            // UpdateChannelInformationsToLoggingEx runs.
            DicChannelIndexVisibility[channelIdentifier] = isVisible;
            InstrumentChannelItems.ChannelItem item = GetInstrumentChannelItems().Find(channelIdentifier);
            if (item != null) item.IsVisible = isVisible;
        }

        public Dictionary<int, bool> GetChannelVisibility()
        {
            // Returns a copy, so callers can change it without affecting the model.
            return new Dictionary<int, bool>(DicChannelIndexVisibility);
        }

        public Dictionary<int, string> GetIndexChannelNames()
        {
            // Returns the live dictionary, unlike GetChannelVisibility, so callers' changes reach
            // the model.
            return MapIndexChannelName;
        }

        /// <summary>チャンネルの表示設定をロギングデータのチャンネルに写す</summary>
        public void UpdateChannelInformationsToLoggingEx()
        {
            if (SelectedLoggingEx == null || SelectedLoggingEx.Channels == null) return;
            foreach (LoggingEx.LChannel channel in SelectedLoggingEx.Channels)
            {
                // Channels with no map entry keep their current IsVisible.
                if (DicChannelIndexVisibility.ContainsKey(channel.Index))
                    channel.IsVisible = DicChannelIndexVisibility[channel.Index];
            }
        }

        #endregion

        #region チャンネルモニター

        private IEnumerable<UCOneCHMeasData> MonitorChannels()
        {
            if (mController == null || mController.MonitorView == null) return Enumerable.Empty<UCOneCHMeasData>();
            // Flattens the monitor view's panels into their per-channel controls.
            return mController.MonitorView.GetControlCollection.SelectMany(p => p.GetControlCollection);
        }

        public int GetUCOneCHMeasData_GraphDisp_CheckedCount()
        {
            return MonitorChannels().Count(c => c.IsGraphDisp);
        }

        public void CheckedOnlyOneChMeasDataVisible()
        {
            // Shows exactly the controls with IsGraphDisp set and hides every other one.
            foreach (UCOneCHMeasData channel in MonitorChannels()) channel.IsVisible = channel.IsGraphDisp;
        }

        public void AllOneChMeasDataVisible()
        {
            foreach (UCOneCHMeasData channel in MonitorChannels()) channel.IsVisible = true;
        }

        public void FilterTextMeasDataVisible(string filterText)
        {
            foreach (UCOneCHMeasData channel in MonitorChannels())
            {
                // Only hides: matching controls keep their current state, so this does not bring
                // back controls hidden earlier; the match is case-sensitive, a null name counts as
                // empty, and an empty filter hides nothing.
                if (!(channel.ChItemName ?? "").Contains(filterText)) channel.IsVisible = false;
            }
        }

        #endregion

        #region ヘッダ

        /// <summary>まだ持っていないヘッダ</summary>
        public List<CommonHeader> GetNewHeaders(List<CommonHeader> commonHeaders)
        {
            // Drops headers whose UUID is already held and keeps the first of any duplicates in
            // the list itself; e.g. UUIDs A, B, A with A already held gives just B.
            return commonHeaders.Where(h => !DicCommonHeader.ContainsKey(h.Uuid ?? "")).GroupBy(h => h.Uuid).Select(g => g.First()).ToList();
        }

        public string GetTypeString(string type)
        {
            // Null or unknown types come back unchanged, so the caller shows the raw type string.
            return type != null && mDicTypeString.ContainsKey(type) ? mDicTypeString[type] : type;
        }

        /// <summary>データ種別 → 表示名</summary>
        private static readonly Dictionary<string, string> mDicTypeString = new Dictionary<string, string>
        {
            { "logging", Resources.Txt_Type_Logging },
            { "picture_img", Resources.Txt_Type_Image_Picture },
            { "memo_img", Resources.Txt_Type_Image_Memo },
            { "waveform_img", Resources.Txt_Type_Image_Waveform },
            { "general_img", Resources.Txt_Type_Image_General },
            { "logging_img", Resources.Txt_Type_Image_Logging },
            { "battery_img", Resources.Txt_Type_Image_Battery },
        };

        public Dictionary<string, string> GetTypeStringDictionary()
        {
            // Returns the shared static dictionary itself, so a change by a caller affects
            // GetTypeString for every model.
            return mDicTypeString;
        }

        #endregion
    }
}

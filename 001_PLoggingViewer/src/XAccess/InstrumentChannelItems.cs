/*
 * Groups a logging record's channels under their instrument names, each channel carrying its
 * index, display name, color and visibility as read through RealTimeLoggingHelper. The constructor
 * fills the dictionary once from the record, and Find later searches all instruments' lists for
 * one channel index.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using PLogging;
using PLoggingViewer.XHelper;

namespace PLoggingViewer.XAccess
{
    /// <summary>
    /// 機器ごとのチャンネル設定 (表示名・色・表示有無): チャンネルモニターの一覧になる
    /// </summary>
    public class InstrumentChannelItems
    {
        /// <summary>
        /// One channel's settings; ChannelIndex is the zero-based position in the logging record,
        /// counted across all instruments rather than within one.
        /// </summary>
        public class ChannelItem
        {
            public int ChannelIndex { get; set; }
            public string ChannelDisplayName { get; set; }
            public Color ChannelColor { get; set; }
            public bool IsVisible { get; set; }
        }

        /// <summary>機器名 → その機器のチャンネル</summary>
        public Dictionary<string, List<ChannelItem>> InstrumentChannels { get; private set; }

        public InstrumentChannelItems()
        {
            // Always created, so an empty instance (such as the model hands out when no key
            // matches) still has a usable dictionary.
            InstrumentChannels = new Dictionary<string, List<ChannelItem>>();
        }

        /// <summary>ロギングデータのチャンネル情報から作る</summary>
        public InstrumentChannelItems(Logging logging) : this()
        {
            // A null record leaves the dictionary empty.
            if (logging == null) return;

            // The channel count comes from RealTimeLoggingHelper.Max over the color, instrument
            // and comment list lengths and the first statistics entry's channel list, each null or
            // missing list passed as 0.
            int chMax = RealTimeLoggingHelper.Max(
                logging.Color == null ? 0 : logging.Color.Count,
                logging.Instruments == null ? 0 : logging.Instruments.Count,
                logging.Comment == null ? 0 : logging.Comment.Count,
                logging.Statistics == null || logging.Statistics.Count == 0 || logging.Statistics[0].ChannelList == null ? 0 : logging.Statistics[0].ChannelList.Count);

            for (int ch = 0; ch < chMax; ch++)
            {
                string instrument = RealTimeLoggingHelper.GetInstrument(logging, ch, chMax);
                // An instrument's list is created on its first channel; later channels of that
                // instrument are appended in ascending index order.
                if (!InstrumentChannels.ContainsKey(instrument))
                {
                    InstrumentChannels[instrument] = new List<ChannelItem>();
                }
                // FromHtml receives "#" plus the helper's color string, so a helper value of
                // "FF0000" becomes red.
                InstrumentChannels[instrument].Add(new ChannelItem
                {
                    ChannelIndex = ch,
                    ChannelDisplayName = RealTimeLoggingHelper.GetChannelName(logging, ch, chMax),
                    ChannelColor = ColorTranslator.FromHtml("#" + RealTimeLoggingHelper.GetChannelColor(logging, ch, chMax)),
                    IsVisible = RealTimeLoggingHelper.GetChannelVisibility(logging, ch, chMax),
                });
            }
        }

        /// <summary>チャンネル番号の項目 (なければ null)</summary>
        public ChannelItem Find(int channelIndex)
        {
            // Looks through every instrument's list in turn; the first match wins if an index
            // occurs twice, and an unknown index gives null.
            return InstrumentChannels.Values.SelectMany(l => l).FirstOrDefault(c => c.ChannelIndex == channelIndex);
        }
    }
}

/*
 * Holds value ranges and converts color text for the viewer. LMaxMin stores a plain numeric pair.
 * LDateTimeMaxMin keeps Span equal to Max minus Min on every set. LoggingViewerHelper turns color
 * strings into opaque OxyColor values and turns RGB hex forms into ARGB strings with an "#FF"
 * prefix.
 */
using OxyPlot;
using System;
using System.Text.RegularExpressions;

namespace PLoggingViewer
{
    public class LMaxMin
    {
        public double Min { get; set; }
        public double Max { get; set; }
        public LMaxMin(double min,double max)
        {
            Min = min;
            Max = max;
        }
        public void Set(double min,double max)
        {
            Min = min;
            Max = max;
        }
    }
    public class LDateTimeMaxMin
    {
        /// <summary>
        /// The fields start at the widest inverted range and are replaced as soon as the
        /// constructor runs.
        /// </summary>
        private DateTime mMin = DateTime.MaxValue;
        private DateTime mMax = DateTime.MinValue;
        public DateTime Min 
        { 
            get { return mMin; }
            set
            {
                mMin = value;
                // In the constructor, Min is set while Max is still DateTime.MinValue, so Span is
                // briefly zero or negative. Setting Max then corrects it. For example, 10:00 and
                // 10:05 give a Span of five minutes.
                Span = Max - Min;
            }
        }
        public DateTime Max 
        { 
            get { return mMax; }
            set
            {
                mMax = value;
                Span = Max - Min;
            }
        }
        public TimeSpan Span { get; set; }
        public LDateTimeMaxMin(DateTime min, DateTime max)
        {
            Min = min;
            Max = max;
        }
        public void Set(DateTime min, DateTime max)
        {
            Min = min;
            Max = max;
        }
    }
    public static class LoggingViewerHelper
    {
        public static OxyColor GetOxyColor(string str_color)
        {
            OxyColor c = OxyColor.Parse(str_color);
            // The alpha channel is dropped, so parsing "#80FF0000" yields fully opaque red.
            OxyColor ret = OxyColor.FromRgb(c.R,c.G,c.B);
            return ret;
        }

        public static bool GetArgbColor(string hex_rgb,out string hex_argb)
        {
            bool ret = false;
            hex_argb = "";
            if (string.IsNullOrEmpty(hex_rgb)) return ret;

            // This branch handles "#" followed by six characters, in any letter case. For example,
            // "#1a2b3c" becomes "#FF1a2b3c".
            if (Regex.IsMatch(hex_rgb, @"^[#][A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
            {
                hex_argb = Regex.Replace(hex_rgb, "^#", "#FF", RegexOptions.IgnoreCase);
                ret = true;
            }
            else if (Regex.IsMatch(hex_rgb, @"^[A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
            {
                // A bare six-character form such as "1A2B3C" becomes "#FF1A2B3C".
                hex_argb = "#FF"+ hex_rgb;
                ret = true;
            }
            else if (Regex.IsMatch(hex_rgb, @"^[0][X][A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
            {
                // The "0x" form is replaced by "#FF", so "0x1A2B3C" becomes "#FF1A2B3C".
                hex_argb = Regex.Replace(hex_rgb, "^0[X]", "#FF", RegexOptions.IgnoreCase);
                ret = true;
            }
            else
            {
                // Any other input returns false, and hex_argb stays empty.
                return ret;
            }
            return ret;
        }
    }
}

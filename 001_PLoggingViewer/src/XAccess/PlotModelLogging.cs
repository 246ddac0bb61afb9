/*
 * Builds an OxyPlot PlotModel that draws each logging channel's measurements as a time-series
 * line, and moves a vertical cursor annotation as the user tracks points. GetLoggingPlotModelEx
 * runs four steps in fixed order: Validate checks that at least one channel has measurements, Init
 * resets the working ranges, Analyze fills the absolute and displayed X/Y ranges from the data and
 * the externalParams dictionary, and CreatePlotModel builds the axes, series and optional cursor.
 * The ranges and the cursor's hit results are instance fields shared by these steps and by the
 * tracker handlers, which treat the model's first annotation as the cursor and push updates to the
 * RealTimeGraphFrm view.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Drawing;
using OxyPlot;
using OxyPlot.Axes;
using OxyPlot.Series;
using OxyPlot.Annotations;
using System.Globalization;
using PLogging;
using PLoggingViewer.XController;
using PLoggingViewer.XViews;
using BRILAVEL.GENNECT.One.Common.LogInfo.PLogging;

namespace PLoggingViewer.XAccess
{
    /// <summary>
    /// Logging P Graph Model
    /// </summary>
    public class PlotModelLogging
    {
        #region Constructor

        /// <summary>
        /// Constructor
        /// </summary>
        public PlotModelLogging()
        {
        }

        #endregion

        /// <summary>
        /// View that receives cursor, hit-result and redraw calls from the tracker handlers; Init
        /// sets it, so a model must be built through GetLoggingPlotModelEx before any tracker event
        /// reaches this instance.
        /// </summary>
        RealTimeGraphFrm mGraphView = null;
        /// <summary>
        /// Taken from the "SyncRootObject" entry of externalParams when CreatePlotModel finds that
        /// key.
        /// </summary>
        object syncrootobj = null;
        #region Public Functions

        /// <summary>
        /// Create GraphView Logging
        /// </summary>
        /// <param name="loggingEx"></param>
        /// <param name="externalView">View chua PlotView</param>
        /// <param name="externalParams">Global Parameter</param>
        /// <returns></returns>
        public PlotModel GetLoggingPlotModelEx(LoggingEx loggingEx, RealTimeGraphFrm externalView, Dictionary<string, object> externalParams)
        {
            // Stays null when validation fails, so callers must handle a null model; Init runs
            // only after validation passes, which leaves the previous ranges untouched on invalid
            // input.
            PlotModel plotModel = null;

            //Validate
            if (!Validate(loggingEx, out mChannelCount)) return plotModel;
            //Init
            Init(externalView);
            //Analyze
            if (!Analyze(loggingEx, externalParams)) return plotModel;
            //Create Model
            plotModel = CreatePlotModel(loggingEx, externalParams);

            // The steps depend on their order: Analyze reads the extreme starting values Init
            // writes, and CreatePlotModel reads the ranges Analyze leaves in the fields.
            return plotModel;
        }

        /// <summary>
        /// Validate Logging
        /// </summary>
        /// <param name="log"></param>
        /// <returns></returns>
        private bool Validate(LoggingEx loggingEx, out int totalChannelCount)
        {
            // Set before any early return so the out parameter is always assigned; the caller
            // passes the mChannelCount field here, so that field ends up with the total channel
            // count, empty channels included.
            totalChannelCount = 0;

            //Class
            if (loggingEx == null) return false;

            //Channels object
            if (loggingEx.Channels == null) return false;

            //Channel in loggingChannels
            totalChannelCount = loggingEx.Channels.Count; ;

            //ListMeas > 0
            int validChannelCount = 0;
            // Counts channels whose ListMeas is non-null and non-empty; a null entry in Channels
            // would throw here, as item is dereferenced without a check.
            foreach (var item in loggingEx.Channels)
            {
                if (item.ListMeas == null) continue;
                if (item.ListMeas.Count <= 0) continue;
                validChannelCount++;
            }

            // A logging object whose channels all lack measurements is rejected, so later steps
            // can rely on at least one channel with data.
            if (validChannelCount == 0) return false;

            return true;
        }

        /// <summary>
        /// Init
        /// </summary>
        /// <param name="plotView"></param>
        private void Init(RealTimeGraphFrm externalView)
        {
            // Every range is reset to inverted extremes, so each build starts fresh and a later
            // min/max comparison or the sentinel checks in Analyze can tell "no data" apart from
            // real values.
            mGraphView = externalView;
            #region Init Max Min Values
            //Working DateTinme
            mDateTimeMaxMinAbsolute = new LDateTimeMaxMin(DateTime.MaxValue, DateTime.MinValue);
            mDateTimeMaxMinDisplay = new LDateTimeMaxMin(DateTime.MaxValue, DateTime.MinValue);
            //Working Value
            mValueMaxMinAbsolute = new LMaxMin(double.MaxValue, double.MinValue);
            mValueMaxMinDisplay = new LMaxMin(double.MaxValue, double.MinValue);
            mValueMaxMinDisplayOneChannel = new LMaxMin(double.MinValue, double.MinValue);
            #endregion
        }

        /// <summary>
        /// AnalyzeLwD
        /// </summary>
        /// <param name="lwd"></param>
        private bool Analyze(LoggingEx loggingEx, Dictionary<string, object> externalParams)
        {
            // Each externalParams value is read with a hard cast, so a present key holding another
            // type throws InvalidCastException rather than falling back to a default.
            bool retBool = false;

            bool isResetDisplayRange = false;

            int channelIndex = -1;
            if (externalParams.ContainsKey("channelIndex"))
            {
                channelIndex = (int)externalParams["channelIndex"];
            }

            #region Calculate Absolute Range
            // The absolute ranges are recomputed only when the "isResetDisplayRange" key exists,
            // whatever its value; without the key the fields keep Init's extremes and the sentinel
            // checks below replace them with defaults.
            if (externalParams.ContainsKey("isResetDisplayRange"))
            {
                CalculateAbsoluteRange(loggingEx, externalParams);

                #region Calculate Display
                isResetDisplayRange = (bool)externalParams["isResetDisplayRange"];
                if (isResetDisplayRange)
                {
                    //Reset Range and Zoom Pan = All Channels
                    #region Display X Max Min
                    int hour = 0, minute = 0, second = 0;
                    // A missing Interval or a field that does not parse as an integer counts as
                    // zero, so a partly valid interval still adds up its parsed parts.
                    hour = loggingEx.Interval == null ? 0 : (Int32.TryParse(loggingEx.Interval.Hh, out hour) ? hour : 0);
                    minute = loggingEx.Interval == null ? 0 : (Int32.TryParse(loggingEx.Interval.Mm, out minute) ? minute : 0);
                    second = loggingEx.Interval == null ? 0 : (Int32.TryParse(loggingEx.Interval.Ss, out second) ? second : 0);
                    // Example: Hh "0", Mm "1", Ss "30" gives 90 seconds per sample.
                    int intervalSeconds = (int)TimeSpan.FromHours(hour).Add(TimeSpan.FromMinutes(minute)).Add(TimeSpan.FromSeconds(second)).TotalSeconds;

                    if (intervalSeconds > 0)
                    {
                        // Integer division gives the number of whole intervals in the absolute
                        // span; when it reaches DISPLAY_DATAPOINT, the window becomes the last
                        // DISPLAY_DATAPOINT intervals ending at the newest time, for example max
                        // minus 90 × DISPLAY_DATAPOINT seconds for a 90-second interval.
                        if ((int)(mDateTimeMaxMinAbsolute.Max - mDateTimeMaxMinAbsolute.Min).TotalSeconds / intervalSeconds >= RealTimeLoggingMainController.DISPLAY_DATAPOINT)
                        {
                            mDateTimeMaxMinDisplay.Max = mDateTimeMaxMinAbsolute.Max;
                            mDateTimeMaxMinDisplay.Min = mDateTimeMaxMinAbsolute.Max.Subtract(TimeSpan.FromSeconds(intervalSeconds * RealTimeLoggingMainController.DISPLAY_DATAPOINT));
                        }
                        else
                        {
                            // With fewer samples than the display count, the whole absolute time
                            // span is shown.
                            mDateTimeMaxMinDisplay = mDateTimeMaxMinAbsolute;
                        }
                    }
                    else
                    {
                        // Without a usable interval there is no way to size a window, so the full
                        // span is shown.
                        mDateTimeMaxMinDisplay = mDateTimeMaxMinAbsolute;
                    }

                    #endregion

                    #region Display Y Max Min
                    // A reset always shows the full padded value range of the visible channels.
                    mValueMaxMinDisplay = mValueMaxMinAbsolute;
                    #endregion
                }
                else
                {
                    #region Display X Max Min
                    // Without a reset, the caller's current window is restored from
                    // "xDisplayRange", a comma-separated "min,max" string parsed with the
                    // invariant culture; extra parts after the second are ignored.
                    bool isDateTimeMaxMinDisplaySetSuccess = false;
                    if (externalParams.ContainsKey("xDisplayRange"))
                    {
                        List<string> xDisplayRange = externalParams["xDisplayRange"].ToString().Split(',').ToList();
                        if (xDisplayRange.Count >= 2)
                        {
                            DateTime dtmin = DateTime.Now, dtmax = DateTime.Now;
                            bool isDateTimeMinParseSuccess = false, isDateTimeMaxParseSuccess = false;
                            isDateTimeMinParseSuccess = DateTime.TryParse(xDisplayRange[0], CultureInfo.InvariantCulture, DateTimeStyles.None, out dtmin);
                            isDateTimeMaxParseSuccess = DateTime.TryParse(xDisplayRange[1], CultureInfo.InvariantCulture, DateTimeStyles.None, out dtmax);
                            // Both ends must parse, otherwise neither is used; a string with no
                            // comma yields one part and also falls back to the absolute span.
                            if (isDateTimeMinParseSuccess && isDateTimeMaxParseSuccess)
                            {
                                mDateTimeMaxMinDisplay.Min = dtmin;
                                mDateTimeMaxMinDisplay.Max = dtmax;
                                isDateTimeMaxMinDisplaySetSuccess = true;
                            }
                        }
                    }
                    //Wrong Parameter
                    if (isDateTimeMaxMinDisplaySetSuccess == false)
                    {
                        mDateTimeMaxMinDisplay = mDateTimeMaxMinAbsolute;
                    }
                    #endregion

                    #region Display Y Max Min
                    // The saved Y window is reused only when "isUpdateChannelVisibility" is
                    // present and false; when channels were shown or hidden, or the key is
                    // missing, the Y range snaps back to the absolute range of the visible
                    // channels.
                    if (externalParams.ContainsKey("isUpdateChannelVisibility"))
                    {
                        if ((bool)externalParams["isUpdateChannelVisibility"] == false)
                        {
                            bool isSetYDisplayRangeSuccess = false;
                            if (externalParams.ContainsKey("yDisplayRange"))
                            {
                                List<string> yDisplayRange = externalParams["yDisplayRange"].ToString().Split(',').ToList();
                                if (yDisplayRange.Count >= 2)
                                {
                                    double min = 0, max = 100;
                                    bool isParseMinYSuccess = false, isParseMaxYSuccess = false;
                                    // Example: "-5.5,20" gives Min -5.5 and Max 20; a decimal
                                    // comma would be split as a separator, so values must use a
                                    // point.
                                    isParseMinYSuccess = double.TryParse(yDisplayRange[0], NumberStyles.Float, CultureInfo.InvariantCulture, out min);
                                    isParseMaxYSuccess = double.TryParse(yDisplayRange[1], NumberStyles.Float, CultureInfo.InvariantCulture, out max);
                                    if (isParseMinYSuccess && isParseMaxYSuccess)
                                    {
                                        mValueMaxMinDisplay.Min = min;
                                        mValueMaxMinDisplay.Max = max;
                                        isSetYDisplayRangeSuccess = true;
                                    }
                                }
                            }
                            //Wrong Parameter
                            if (isSetYDisplayRangeSuccess == false)
                            {
                                mValueMaxMinDisplay = mValueMaxMinAbsolute;
                            }
                        }
                        else
                        {
                            mValueMaxMinDisplay = mValueMaxMinAbsolute;
                        }
                    }
                    else
                    {
                        mValueMaxMinDisplay = mValueMaxMinAbsolute;
                    }

                    #endregion
                }


                #endregion
            }


            //Check
            if (mDateTimeMaxMinAbsolute.Max == DateTime.MinValue ||
                mDateTimeMaxMinAbsolute.Min == DateTime.MaxValue ||
                mDateTimeMaxMinDisplay.Max == DateTime.MinValue ||
                mDateTimeMaxMinDisplay.Min == DateTime.MaxValue)
            {
                //without any data
                mDateTimeMaxMinAbsolute = new LDateTimeMaxMin(DateTime.Now, DateTime.Now.AddDays(1));
                mDateTimeMaxMinDisplay = new LDateTimeMaxMin(DateTime.Now, DateTime.Now.AddDays(1));
            }

            // The same check for values; an untouched range becomes the fixed span 0 to 1.1.
            if (mValueMaxMinAbsolute.Max == double.MinValue ||
                mValueMaxMinAbsolute.Min == double.MaxValue ||
                mValueMaxMinDisplay.Max == double.MinValue ||
                mValueMaxMinDisplay.Min == double.MaxValue)
            {
                //without any data
                mValueMaxMinAbsolute = new LMaxMin(0, 1.1);
                mValueMaxMinDisplay = new LMaxMin(0, 1.1);
            }




            #endregion

            // Every path reaches this point, so the caller's false branch after Analyze is not
            // reached by the code shown here.
            retBool = true;
            return retBool;
        }

        /// <summary>
        /// Calculate LAbsolute Range to Plot
        /// </summary>
        /// <param name="loggingEx"></param>
        /// <param name="externalParams"></param>
        private void CalculateAbsoluteRange(LoggingEx loggingEx, Dictionary<string, object> externalParams)
        {
            // Local ranges start at inverted extremes so the first parsed value replaces them
            // through Math.Max and Math.Min.
            LDateTimeMaxMin absoluteRange_X = new LDateTimeMaxMin(DateTime.MaxValue, DateTime.MinValue);
            LMaxMin absoluteRange_Y = new LMaxMin(double.MaxValue, double.MinValue);
            LMaxMin displayRange_OneChannel = new LMaxMin(double.MaxValue, double.MinValue);

            int channelIndex = -1;
            int displayDatapoint = -1;
            // Visibility is keyed by the channel's Index property, not by its position in
            // Channels; a channel without an entry counts as hidden and adds nothing to the Y
            // range.
            Dictionary<int, bool> indexVisibilities = new Dictionary<int, bool>();
            if (externalParams.ContainsKey("channelIndex"))
            {
                channelIndex = (int)externalParams["channelIndex"];
            }
            if (externalParams.ContainsKey("displayDatapoint"))
            {
                displayDatapoint = (int)externalParams["displayDatapoint"];
            }
            if (externalParams.ContainsKey("indexVisibilities"))
            {
                indexVisibilities = externalParams["indexVisibilities"] as Dictionary<int, bool> ?? new Dictionary<int, bool>();
            }
            for (int i = 0; i < loggingEx.Channels.Count; i++)
            {
                var loggingChannel = loggingEx.Channels[i];
                int chSeries = loggingChannel.Index;
                // Only visible channels widen the Y range, so hiding a channel with large values
                // shrinks the value axis on the next reset.
                if (indexVisibilities.ContainsKey(chSeries) && indexVisibilities[chSeries])
                {
                    #region Calculate Y Max Min

                    double temp = 0;
                    // The Y bounds come from each channel's Statistic strings, not from the
                    // measurements; text that fails to parse or parses to NaN leaves the bound
                    // unchanged.
                    if (double.TryParse(loggingChannel.Statistic.Max.doubleValue, NumberStyles.Float, CultureInfo.InvariantCulture, out temp))
                    {
                        absoluteRange_Y.Max = Double.IsNaN(temp) ? absoluteRange_Y.Max : Math.Max(absoluteRange_Y.Max, temp);
                    }
                    if (double.TryParse(loggingChannel.Statistic.Min.doubleValue, NumberStyles.Float, CultureInfo.InvariantCulture, out temp))
                    {
                        absoluteRange_Y.Min = Double.IsNaN(temp) ? absoluteRange_Y.Min : Math.Min(absoluteRange_Y.Min, temp);
                    }

                    #endregion
                }
            }

            #region Calculate X max min
            // The X range comes from one channel only: the first with measurements, falling back
            // to the first channel. Validate guarantees such a channel exists, and its first and
            // last entries are taken as the bounds, so ListMeas is expected in time order.
            if (loggingEx.Channels.Count > 0)
            {
                var loggingChannel = loggingEx.Channels.FirstOrDefault(c => c != null && c.ListMeas != null && c.ListMeas.Count > 0) ?? loggingEx.Channels[0];
                if (loggingChannel.ListMeas.Count > 1)
                {
                    absoluteRange_X.Min = loggingChannel.ListMeas[0].Datetime;
                    absoluteRange_X.Max = loggingChannel.ListMeas[loggingChannel.ListMeas.Count - 1].Datetime;
                }
                else if (loggingChannel.ListMeas.Count == 1)
                {
                    // A single sample would give a zero-width axis, so one hour is added on each
                    // side.
                    absoluteRange_X.Min = loggingChannel.ListMeas[0].Datetime.Subtract(new TimeSpan(1, 0, 0));
                    absoluteRange_X.Max = loggingChannel.ListMeas[loggingChannel.ListMeas.Count - 1].Datetime.Add(new TimeSpan(1, 0, 0));
                }
            }
            mDateTimeMaxMinAbsolute = absoluteRange_X;
            #endregion

            #region Calculate Y max min
            // Both bounds untouched means no visible channel produced a statistic, so a 0 to 100
            // range is used.
            if (absoluteRange_Y.Max == double.MinValue && absoluteRange_Y.Min == double.MaxValue)
            {
                absoluteRange_Y.Max = 100;
                absoluteRange_Y.Min = 0;
            }
            else
            {
                double dblTemp = Math.Abs(absoluteRange_Y.Max - absoluteRange_Y.Min);
                // A flat series would give a zero-height axis, so it is widened by 1 each way; for
                // example both values 5 give 4 to 6.
                if (dblTemp < 0.000000000001)
                {
                    absoluteRange_Y.Max += 1.0;
                    absoluteRange_Y.Min -= 1.0;
                }
                else
                {
                    // Otherwise 5% of the span pads each side; for example 10 to 30 gives a span
                    // of 20 and a padding of 1, so 9 to 31.
                    double dblIncreaser = dblTemp * 0.05;
                    absoluteRange_Y.Max += dblIncreaser;
                    absoluteRange_Y.Min -= dblIncreaser;
                }
            }
            mValueMaxMinAbsolute = absoluteRange_Y;


            if (channelIndex != -1)
            {
                mValueMaxMinDisplayOneChannel = displayRange_OneChannel;
            }

            #endregion
        }

        /// <summary>
        /// Create Plot Model
        /// </summary>
        /// <param name="loggingEx"></param>
        /// <param name="externalParams"></param>
        /// <returns></returns>
        private PlotModel CreatePlotModel(LoggingEx loggingEx, Dictionary<string, object> externalParams)
        {
            // Axis Minimum/Maximum hold the displayed window while AbsoluteMinimum/AbsoluteMaximum
            // hold the data limits, which keeps zoom and pan inside the data.
            var retPlotModel = new PlotModel();

            bool isCursorVisible = false;
            Dictionary<int, bool> indexVisibilities = new Dictionary<int, bool>();
            if (externalParams.ContainsKey("isCursorVisible"))
            {
                isCursorVisible = (bool)externalParams["isCursorVisible"];
            }
            if (externalParams.ContainsKey("indexVisibilities"))
            {
                indexVisibilities = externalParams["indexVisibilities"] as Dictionary<int, bool> ?? new Dictionary<int, bool>();
            }
            if (externalParams.ContainsKey("SyncRootObject"))
            {
                syncrootobj = externalParams["SyncRootObject"];
            }
            retPlotModel.Title = GetPlotTitle();
            retPlotModel.Subtitle = " ";
            // Legend
            retPlotModel.LegendTitle = "";
            retPlotModel.LegendPlacement = OxyPlot.LegendPlacement.Outside;
            retPlotModel.LegendPosition = OxyPlot.LegendPosition.RightTop;
            retPlotModel.LegendItemAlignment = OxyPlot.HorizontalAlignment.Left;
            retPlotModel.LegendFontSize = 8;
            #region X
            //Axis
            var dtAxisX = new DateTimeAxis();
            dtAxisX.Title = GetAxisTitleX();
            dtAxisX.Position = GetCategoryAxisPos();
            dtAxisX.Maximum = DateTimeAxis.ToDouble(mDateTimeMaxMinDisplay.Max); //Display max
            dtAxisX.Minimum = DateTimeAxis.ToDouble(mDateTimeMaxMinDisplay.Min); //Display min   
            dtAxisX.AbsoluteMaximum = DateTimeAxis.ToDouble(mDateTimeMaxMinAbsolute.Max); //Absolute max
            dtAxisX.AbsoluteMinimum = DateTimeAxis.ToDouble(mDateTimeMaxMinAbsolute.Min); //Absolute min
            dtAxisX.StringFormat = "yyyy-MM-dd\r\nHH:mm:ss";
            dtAxisX.IsZoomEnabled = true;
            dtAxisX.IsPanEnabled = true;
            dtAxisX.FontSize = 10;
            dtAxisX.Angle = 45;
            // The axis keys tie each series to these axes through XAxisKey and YAxisKey, so they
            // must match the strings used in the series below.
            dtAxisX.Key = "X-Axis";

            retPlotModel.Axes.Add(dtAxisX);
            #endregion

            #region Y
            //Axis
            var dtAxisY = new LinearAxis();
            dtAxisY.Title = GetAxisTitleY();
            dtAxisY.AbsoluteMinimum = mValueMaxMinAbsolute.Min; //Absolute mMin
            dtAxisY.AbsoluteMaximum = mValueMaxMinAbsolute.Max; //Absolute mMax
            dtAxisY.Minimum = mValueMaxMinDisplay.Min; //Display mMin
            dtAxisY.Maximum = mValueMaxMinDisplay.Max; //Display mMax
            dtAxisY.IsZoomEnabled = true;
            dtAxisY.IsPanEnabled = true;
            dtAxisY.MajorGridlineStyle = LineStyle.Solid;
            dtAxisY.MinorGridlineStyle = LineStyle.Dot;
            dtAxisY.Key = "Y-Axis";

            retPlotModel.Axes.Add(dtAxisY);
            #endregion
            foreach (var loggingChannel in loggingEx.Channels)
            {
                #region Create Series Each Channel Picked

                var color = "";
                var chIdx = loggingChannel.Index;
                // A channel whose Color converts to an ARGB string gets that color, a Unit-based
                // title and the visibility from indexVisibilities; otherwise the series takes
                // OxyPlot's automatic color, the Instrument as title, and is always visible.
                bool r = LoggingViewerHelper.GetArgbColor(loggingChannel.Color, out color);

                if (r)
                {
                    var chColor = LoggingViewerHelper.GetOxyColor(color);

                    // ItemsSource binds the measurement list directly, and DataFieldX "Datetime"
                    // and DataFieldY "DoubleValue" name properties of each measurement, so
                    // renaming those properties silently breaks plotting.
                    retPlotModel.Series.Add(new LineSeries
                    {
                        Title = GetSeriesTitle(loggingChannel),
                        ItemsSource = loggingChannel.ListMeas,
                        DataFieldX = "Datetime",
                        DataFieldY = "DoubleValue",
                        TrackerFormatString = "{DateTime}",
                        XAxisKey = "X-Axis",
                        YAxisKey = "Y-Axis",
                        MarkerType = MarkerType.None,
                        LineStyle = LineStyle.Automatic,
                        IsVisible = indexVisibilities.ContainsKey(chIdx) ? indexVisibilities[chIdx] : false,
                        Color = chColor,
                    });
                }
                else // Set default color
                {
                    retPlotModel.Series.Add(new LineSeries
                    {
                        Title = loggingChannel.Instrument,
                        ItemsSource = loggingChannel.ListMeas,
                        DataFieldX = "Datetime",
                        DataFieldY = "DoubleValue",
                        TrackerFormatString = "{DateTime}",
                        XAxisKey = "X-Axis",
                        YAxisKey = "Y-Axis",
                        MarkerType = MarkerType.None,
                        LineStyle = LineStyle.Automatic,
                        IsVisible = true,
                    });
                }
                #endregion
            }

            if (isCursorVisible)
            {
                #region Cursor
                // The cursor starts at X = 0 and is limited to the absolute time span; its
                // vertical extent is the absolute value range padded by a further 10% on each
                // side.
                var verticalLine = new LineAnnotation()
                {
                    X = 0,
                    Type = LineAnnotationType.Vertical,
                    MinimumX = DateTimeAxis.ToDouble(mDateTimeMaxMinAbsolute.Min),
                    MaximumX = DateTimeAxis.ToDouble(mDateTimeMaxMinAbsolute.Max),
                    MinimumY = GetValueMinimumAbsolute(mValueMaxMinAbsolute),
                    MaximumY = GetValueMaximumAbsolute(mValueMaxMinAbsolute),
                    StrokeThickness = 3,
                    Color = OxyColors.Black,
                    Text = ""
                };
                // The tracker handlers read Annotations[0] as the cursor, so this line must stay
                // the first annotation added to the model.
                retPlotModel.Annotations.Add(verticalLine);
                #endregion

                #region HidResults :  updates results everytime cursor change
                LineAnnotation line = retPlotModel.Annotations[0] as LineAnnotation;
                // Handler subscribed to this model instance; it redraws the cursor whenever the
                // user tracks a point.
                retPlotModel.TrackerChanged += RModel_TrackerChanged;

                string titlestr = "";
                double datetimeXPos = 0;

                // When hit results already exist from an earlier model, the cursor and subtitle
                // are restored at once, without waiting for tracker input.
                if (m_hitResults.Count > 0)
                {
                    // OnLoad
                    UpdateTracker(out titlestr, out datetimeXPos);

                    line.X = datetimeXPos;
                    retPlotModel.Subtitle = titlestr;
                    retPlotModel.InvalidatePlot(false);
                    mGraphView.UpdateOxyPlot();
                }

                #endregion
            }

            return retPlotModel;
        }

        /// <summary>
        /// Hit results shared with the view: the measurement per key at the cursor time;
        /// UpdateTracker positions the cursor from the first value in enumeration order.
        /// </summary>
        public Dictionary<int, LoggingEx.LMChannel> HitResults
        {
            get { return m_hitResults; }
            set { m_hitResults = value; }
        }

        /// <summary>
        /// Lets a caller redraw the cursor from the current HitResults without a tracker event;
        /// sender must be the PlotModel, since it is cast directly.
        /// </summary>
        public void RModel_TrackerChanged_fromDataGridView(object sender)
        {
            if (sender == null)
                return;
            PlotModel model = (PlotModel)sender;
            UpdateGraphView_withCursor(sender);
        }

        /// <summary>
        /// Tracker callback from OxyPlot: it takes the time of the tracked measurement and hands it
        /// to the view, then redraws the cursor from m_hitResults.
        /// </summary>
        public void RModel_TrackerChanged(object sender, TrackerEventArgs e)
        {
            if (sender == null)
                return;
            PlotModel model = (PlotModel)sender;

            // draw cursor
            LineAnnotation line = model.Annotations[0] as LineAnnotation;

            if (e.HitResult != null)
            {
                TrackerHitResult result = e.HitResult;
                LoggingEx.LMChannel resultitem = result.Item as LoggingEx.LMChannel;
                LineSeries lineseries = result.Series as LineSeries;
                DateTime dt = new DateTime();

                // When the tracked item is not a measurement or the series is not a LineSeries, dt
                // stays default(DateTime), and that value is still passed to the view.
                if (resultitem != null && lineseries != null)
                {
                    dt = resultitem.Datetime;
                }
                // The view gets the time before the redraw below, which reads m_hitResults
                // afterwards.
                mGraphView.UpdateHitResult_fromTracker(dt);
                UpdateGraphView_withCursor(sender);
            }
        }

        private void UpdateGraphView_withCursor(object sender)
        {
            if (sender == null)
                return;
            PlotModel model = (PlotModel)sender;

            // A model built without the cursor has no annotations, so there is nothing to move.
            if (!(model.Annotations.Count > 0))
                return;

            // draw cursor
            LineAnnotation line = model.Annotations[0] as LineAnnotation;

            // The view receives the hit results even when the dictionary is empty; the cursor,
            // subtitle and cursor values are updated only when it has entries.
            mGraphView.UpdateHitResult(m_hitResults);

            string titlestr = "";
            double datetimeXPos = 0;
            if (m_hitResults.Count > 0)
            {
                // OnLoad
                UpdateTracker(out titlestr, out datetimeXPos);

                line.X = datetimeXPos;
                model.Subtitle = titlestr;
                // InvalidatePlot(false) redraws without reloading series data, since only the
                // annotation and subtitle changed.
                model.InvalidatePlot(false);
                mGraphView.UpdateOxyPlot();
                mGraphView.UpdateCursorValue(m_hitResults.Values.ToList());
            }
        }

        private void UpdateTracker(out string SbTitle, out double datetimeXpos)
        {
            SbTitle = "";
            datetimeXpos = 0;
            // Callers check that m_hitResults is not empty first; with an empty dictionary
            // indexing [0] would throw.
            LoggingEx.LMChannel input1 = m_hitResults.Values.ToList()[0];
            ScreenPoint screenPoint1 = new ScreenPoint(Axis.ToDouble(input1.Datetime), 0);
            // The subtitle reads as the localized date-time label followed by the time in
            // yyyy-MM-dd HH:mm:ss form.
            SbTitle = string.Format("{0}: {1}", Properties.Resources.Txt_DateTime, input1.Datetime.ToString("yyyy-MM-dd HH:mm:ss"));
            datetimeXpos = screenPoint1.X;
        }
        #endregion

        #region Private Functions

        private static double GetValueMaximumAbsolute(LMaxMin valueMaxMinAbsolute)
        {
            double maximum = 0;

            double valDiff = Math.Abs(valueMaxMinAbsolute.Max - valueMaxMinAbsolute.Min);
            // A zero span would add nothing, so Math.Max forces a padding of 1; otherwise 10% of
            // the span is used, for example 0 to 1.1 gives 0.11 and a top of 1.21.
            double increaser = (0 == valDiff) ? Math.Max(1.0, valDiff * 0.1) : valDiff * 0.1;

            maximum = valueMaxMinAbsolute.Max + increaser; //Increase 10%

            return maximum;
        }

        private static double GetValueMinimumAbsolute(LMaxMin valueMaxMinAbsolute)
        {
            double minimum = 0;

            double valDiff = Math.Abs(valueMaxMinAbsolute.Max - valueMaxMinAbsolute.Min);
            // Mirror of the maximum: the same 10% or 1.0 padding is subtracted, for example 0 to
            // 1.1 gives a bottom of -0.11.
            double decrease = (0 == valDiff) ? Math.Max(1.0, valDiff * 0.1) : valDiff * 0.1;

            minimum = valueMaxMinAbsolute.Min - decrease; //Decrease 10%

            return minimum;
        }

        private static double GetValueMaximum(LMaxMin maxmin, Dictionary<string, object> externalParams)
        {
            double maximum = 0;

            double valDiff = Math.Abs(maxmin.Max - maxmin.Min);
            double increaser = (0 == valDiff) ? Math.Max(1.0, valDiff * 0.1) : valDiff * 0.1;

            bool isResetDisplayRange = false;
            if (externalParams.ContainsKey("isResetDisplayRange"))
            {
                isResetDisplayRange = (bool)externalParams["isResetDisplayRange"];
            }

            // The padding applies only when "isResetDisplayRange" is present and true; otherwise
            // the bound is returned as given.
            if (isResetDisplayRange)
            {
                maximum = maxmin.Max + increaser; //Increase 10%
            }
            else
            {
                maximum = maxmin.Max;
            }

            return maximum;
        }

        private static double GetValueMinimum(LMaxMin maxmin, Dictionary<string, object> externalParams)
        {
            double minimum = 0;

            double valDiff = Math.Abs(maxmin.Max - maxmin.Min);
            double decrease = (0 == valDiff) ? Math.Max(1.0, valDiff * 0.1) : valDiff * 0.1;

            bool isResetDisplayRange = false;
            if (externalParams.ContainsKey("isResetDisplayRange"))
            {
                isResetDisplayRange = (bool)externalParams["isResetDisplayRange"];
            }

            // Same rule as GetValueMaximum: padding only on a display reset.
            if (isResetDisplayRange)
            {
                minimum = maxmin.Min - decrease; //Decrease 10%
            }
            else
            {
                minimum = maxmin.Min;
            }

            return minimum;
        }

        private static string GetPlotTitle()
        {
            string title = "";

            return title;
        }

        private static string GetAxisTitleX()
        {
            string axisTitleX = "";

            return axisTitleX;
        }

        private static string GetAxisTitleY()
        {
            string axisTitleY = "";

            return axisTitleY;
        }

        private static string GetUnit()
        {
            string unit = "";

            return unit;
        }

        /// <summary>
        /// The legend title is the channel's unit, or empty when the channel or its unit is
        /// missing.
        /// </summary>
        private static string GetSeriesTitle(LoggingEx.LChannel channel)
        {
            string retStr = "";

            if (channel == null) return retStr;
            if (String.IsNullOrEmpty(channel.Unit)) return retStr;

            retStr = channel.Unit;

            return retStr;
        }

        private static AxisPosition GetCategoryAxisPos()
        {
            return AxisPosition.Bottom;
        }
        #endregion

        #region Member Variables
        /// <summary>
        /// Validate
        /// </summary>
        private int mChannelCount = 0;

        /// <summary>
        /// Working DateTime
        /// </summary>
        private LDateTimeMaxMin mDateTimeMaxMinAbsolute = new LDateTimeMaxMin(DateTime.MaxValue, DateTime.MinValue);
        private LDateTimeMaxMin mDateTimeMaxMinDisplay = new LDateTimeMaxMin(DateTime.MaxValue, DateTime.MinValue);

        /// <summary>
        /// Working MaxMin
        /// </summary>
        private LMaxMin mValueMaxMinAbsolute = new LMaxMin(double.MaxValue, double.MinValue);
        /// <summary>
        /// Init replaces these working ranges on every build, so their starting values only matter
        /// before the first GetLoggingPlotModelEx call.
        /// </summary>
        private LMaxMin mValueMaxMinDisplay = new LMaxMin(double.MinValue, double.MinValue);
        private LMaxMin mValueMaxMinDisplayOneChannel = new LMaxMin(double.MinValue, double.MinValue);

        /// <summary>
        /// Starts empty, so the cursor is placed by the view's hit results only after they have
        /// been filled.
        /// </summary>
        private Dictionary<int, LoggingEx.LMChannel> m_hitResults = new Dictionary<int, LoggingEx.LMChannel>();
        #endregion
    }
}

/*
 * Builds OxyPlot PlotModel objects for battery measurements: a column chart indexed by measurement
 * number and a line trend chart over date and time. Both public builders check their input and
 * take axis units, limits and label scaling from battery range and unit enums through the private
 * Get* helpers. Each then adds series bound by property name to BDataPlot items and attaches a
 * vertical gray cursor annotation. A TrackerChanged handler moves that cursor to the hit point and
 * rewrites the model subtitle with the hit item's display value and unit. GetValueField produces
 * the field names that GetDispValue compares against, so the two must stay in step.
 */
using System;
using System.Collections.Generic;
using OxyPlot;
using OxyPlot.Annotations;
using OxyPlot.Axes;
using OxyPlot.Series;

using PBattery;
using PBatteryViewer.Properties;
using System.Windows.Forms;

namespace PBatteryViewer
{

    /// <summary>
    /// Represents a plot model for battery information.
    /// </summary>
    public class PlotModelBattery
    {
        /// <summary>
        /// Gets the OxyPlot.PlotModel.
        /// </summary>
        /// <param name="_battery_plot">The representative plotted information for battery.</param>
        /// <param name="_property">The property of battery.</param>
        /// <param name="_view_parameter">The view parameter to display.</param>
        /// <param name="_axis_x_parameter">The x-axis parameter to display.</param>
        /// <param name="_axis_y_parameter">The y-axis parameter to display.</param>
        /// <returns>The OxyPlot.PlotModel.</returns>
        public static PlotModel GetColumnChartModel(BatteryPlot _battery_plot, BatteryProperty _property,
            EViewParameter _view_parameter, EViewAxisX _axis_x_parameter, EViewAxisY _axis_y_parameter)
        {
            // The model is created below and returned at the end; the tracker handler attached to
            // it captures this same local.
            PlotModel rModel = null;
            int iTotal = 0;

            // Both checks run before anything reads the data and throw InvalidOperationException.
            // _property has no null check and is read directly below, so callers must pass a
            // non-null property object.
            if (_battery_plot == null) throw new InvalidOperationException("The battery unit is null.");
            if (_battery_plot.DataList == null) throw new InvalidOperationException("The list of battery result is null.");

            // The item count sets the category axis AbsoluteMaximum: 5 when there are at most 5
            // items, otherwise the count itself. For example, 3 items still give a limit of 5 and
            // 40 items give 40.
            iTotal = _battery_plot.DataList.Count;

            // The visible category count fixes the axis Maximum at count minus 0.5. With _C_10 the
            // count is 10, so Maximum is 9.5 and categories 0 through 9 are shown. The Minimum and
            // AbsoluteMinimum of -0.5 leave half a slot before the first column, whose tick is
            // centered on 0.
            int iViewTotalX = GetViewCountX(_axis_x_parameter, iTotal);
            // The major step thins the category labels. A count of 10 yields RoundUp(1.0) and a
            // count of 50 yields RoundUp(5.0), while 5 or fewer always yields 1.
            int iViewStepX = GetViewStepX(iViewTotalX);

            // The maximum ranges choose the unit text and the label multiplier for the resistance
            // and voltage axes. The temperature unit chooses the unit text and the fixed
            // temperature limits.
            EBRangeR eMaxRangeR = _property.MaxRangeR;
            EBRangeV eMaxRangeV = _property.MaxRangeV;
            EBUnitT eUnitT = _property.UnitT;

            bool bIsMixR = _property.IsMixRangeR;
            bool bIsMixV = _property.IsMixRangeV;
            // Only the temperature mix flag is passed on. It switches the unit label to a joined
            // Celsius/Fahrenheit text and makes the temperature limits come from the Celsius
            // minimum and Fahrenheit maximum tables.
            bool bIsMixT = _property.IsMixUnitT;

            // These observed maximum and minimum pairs drive the visible y range when
            // _axis_y_parameter is _AUTO. GetMaximumR and GetMaximumV dereference them in that
            // case, so they must not be null then.
            BMaxMin bmaxminR = _property.MaxMinR;
            BMaxMin bmaxminV = _property.MaxMinV;
            BMaxMin bmaxminT = _property.MaxMinT;

            // The subtitle starts empty and is rewritten by the tracker handler. Axes are found by
            // their Key strings "X-Axis", "Y-Axis-First" and "Y-Axis-Second", and every series
            // names its axes by those keys, so keys and series references must match. For the
            // first y axis, calls with is_absolute true feed AbsoluteMinimum and AbsoluteMaximum,
            // and calls with false feed the initial Minimum and Maximum. In the _R_V and _R_T
            // views its label formatter always uses the resistance multiplier.
            rModel = new PlotModel
            {
                Title = GetPlotTitle(_view_parameter),
                Subtitle = "",
                LegendTitle = "",
                LegendPlacement = LegendPlacement.Outside,
                LegendPosition = LegendPosition.RightTop,
            };


            // x-axis
            rModel.Axes.Add(new CategoryAxis
            {
                Title = GetAxisTitleX(),
                Position = GetCategoryAxisPos(),
                LabelField = "D_Num",
                IsTickCentered = true,
                MajorStep = iViewStepX,
                AbsoluteMinimum = -0.5,
                AbsoluteMaximum = iTotal <= 5 ? 5 : iTotal,
                Minimum = -0.5,
                Maximum = iViewTotalX - 0.5, //control view range
                ItemsSource = _battery_plot.DataList,
                Key = "X-Axis",
            });

            // yleft-axis
            rModel.Axes.Add(new LinearAxis
            {
                Title = GetAxisTitleY(_view_parameter, true),
                Unit = GetUnit(_view_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT),
                AbsoluteMinimum = GetMinimum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, true),
                AbsoluteMaximum = GetMaximum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, true),
                Minimum = GetMinimum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, false),
                Maximum = GetMaximum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, false),
                IsZoomEnabled = false,
                IsPanEnabled = false,
                MajorGridlineStyle = LineStyle.Solid,
                MinorGridlineStyle = LineStyle.Dot,
                LabelFormatter = (y) => string.Format("{0}", (y * ((EViewParameter._R_V == _view_parameter || EViewParameter._R_T == _view_parameter) ? GetDoubleComponentR(eMaxRangeR) : GetDoubleComponent(_view_parameter, eMaxRangeR, eMaxRangeV)))),
                Key = "Y-Axis-First",
            });


            //yright-axis
            if (EViewParameter._R_V == _view_parameter || EViewParameter._R_T == _view_parameter || EViewParameter._V_T == _view_parameter)
            {
                // The right axis is added only for the three combined views. Passing false as the
                // last argument makes every helper pick the second quantity, for example
                // temperature in _R_T. Its label formatter calls GetDoubleComponent with the
                // combined view value, which has no case there and so returns 1.0.
                rModel.Axes.Add(new LinearAxis
                {
                    Title = GetAxisTitleY(_view_parameter, false),
                    Unit = GetUnit(_view_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, false),
                    AbsoluteMinimum = GetMinimum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, true, false),
                    AbsoluteMaximum = GetMaximum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, true, false),
                    Minimum = GetMinimum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, false, false),
                    Maximum = GetMaximum(_view_parameter, _axis_y_parameter, eMaxRangeR, eMaxRangeV, eUnitT, bIsMixT, bmaxminR, bmaxminV, bmaxminT, false, false),
                    IsZoomEnabled = false,
                    IsPanEnabled = false,
                    Position = AxisPosition.Right,
                    LabelFormatter = (y) => string.Format("{0}", (y * GetDoubleComponent(_view_parameter, eMaxRangeR, eMaxRangeV))),
                    Key = "Y-Axis-Second",
                });
            }

            // first axis series
            rModel.Series.Add(new ColumnSeries
            {
                Title = GetAxisTitleY(_view_parameter, true),
                ItemsSource = _battery_plot.DataList,
                ValueField = GetValueField(_view_parameter, true),
                ColorField = GetColorField(_view_parameter, true),
                TrackerFormatString = GetTrackerFormat(_view_parameter, true),
                XAxisKey = "X-Axis",
                YAxisKey = "Y-Axis-First",
                IsVisible = true,
                FillColor = GetNormalColor(_view_parameter, _property),
            });

            // second axis series
            if (EViewParameter._R_V == _view_parameter || EViewParameter._R_T == _view_parameter || EViewParameter._V_T == _view_parameter)
            {
                // The second quantity is drawn as a dotted line with circle markers over the same
                // category axis, using D_Num as the x value and the right axis for y. Only the
                // column series carries per-item colors.
                rModel.Series.Add(new LineSeries
                {
                    Title = GetAxisTitleY(_view_parameter, false),
                    ItemsSource = _battery_plot.DataList,
                    DataFieldX = "D_Num",
                    DataFieldY = GetValueField(_view_parameter, false),
                    TrackerFormatString = GetTrackerFormat(_view_parameter, false),

                    XAxisKey = "X-Axis",
                    YAxisKey = "Y-Axis-Second",
                    MarkerType = MarkerType.Circle,
                    LineStyle = LineStyle.Dot,
                    IsVisible = true
                });
            }

            // The vertical cursor starts at X 0. The MinimumY and MaximumY values clip the drawn
            // segment to -10..60 in y axis units, and MinimumX and MaximumX bound where it may
            // sit. The line is added as the model's first annotation, which the next statement
            // relies on.
            rModel.Annotations.Add(new LineAnnotation
            {
                Type = LineAnnotationType.Vertical,
                X = 0,
                MinimumX = 0,
                MaximumX = 500,
                MinimumY = -10,
                MaximumY = 60,
                StrokeThickness = 2,
                Color = OxyColors.DarkGray,
                Text = ""
            });

            // The model is new and this is its only annotation, so index 0 is the cursor. The as
            // cast would give null for another annotation type, which the handler checks for.
            var cursor = rModel.Annotations[0] as LineAnnotation;

            // The handler captures rModel, cursor and _view_parameter, so each returned model
            // updates only its own subtitle and cursor.
            rModel.TrackerChanged += (s, e) =>
            {
                // A null HitResult, for example when the tracker is cleared, leaves the subtitle
                // and cursor as they were.
                if (e.HitResult != null)
                {
                    if (cursor != null)
                    {
                        string str_x_name = "";
                        string str_x_value = "";
                        string str_y_name = "";
                        string str_unit = "";
                        string str_disp_value = "";

                        // Item is the object from ItemsSource behind the hit point. Position is
                        // the screen point used to place the cursor.
                        var plot_data =  e.HitResult.Item as BDataPlot;
                        var column_series = e.HitResult.Series as ColumnSeries;
                        var pos = e.HitResult.Position;

                        // The text is filled only when the item is a BDataPlot and the hit series
                        // is a ColumnSeries. Otherwise the subtitle is still rewritten, with all
                        // five parts empty, giving ":, : ".
                        if (plot_data != null && column_series != null)
                        {
                            str_x_name = Resources.Txt_Graph_AxisX;
                            str_x_value = plot_data.D_Num.ToString();
                            // The bool result is not used. The out strings are what matter here.
                            GetDispValue(_view_parameter, plot_data, column_series, out str_y_name, out str_disp_value, out str_unit);
                        }

                        // The parts are x title, measurement number, quantity name, display value
                        // and unit. For D_Num 3 the second part is "3", and the value and unit
                        // come from the item's *_Disp and *_Unit strings.
                        rModel.Subtitle = string.Format("{0}:{1}, {2}:{3} {4}", str_x_name, str_x_value, str_y_name, str_disp_value, str_unit);
                        // InverseTransform turns the screen position into data coordinates on the
                        // annotation's axes. Only X is kept, so the cursor moves sideways to the
                        // hit point and keeps its vertical extent.
                        cursor.X = cursor.InverseTransform(pos).X;
                        // Passing false redraws the plot without re-reading the ItemsSource data,
                        // which is enough because only the subtitle and the annotation changed.
                        rModel.InvalidatePlot(false);
                    }
                }
            };

            return rModel;
        }

        /// <summary>
        /// Returns the factor that the y axis label formatters multiply axis values by. Only _R and
        /// _V have cases; _T, the combined views and any other value keep 1.0. For example, with a
        /// resistance range of mohm_30 the factor is 1000, so an axis value of 0.015 is labeled 15.
        /// </summary>
        private static double GetDoubleComponent(EViewParameter view_parameter, EBRangeR max_range_r, EBRangeV max_range_v)
        {
            
            double dComponent = 1.0;

            switch (view_parameter)
            {
                case EViewParameter._R:
                    dComponent = GetDoubleComponentR(max_range_r);
                    break;

                case EViewParameter._V:
                    dComponent = GetDoubleComponentV(max_range_v);
                    break;

                case EViewParameter._T:
                    break;
            }

            return dComponent;
        }

        /// <summary>
        /// The three milliohm ranges give 1000, while ohm_3 and any unlisted range give 1.0.
        /// Listing mohm_3 and ohm_3 separately keeps each range on its own scale.
        /// </summary>
        private static double GetDoubleComponentR(EBRangeR max_range_r)
        {
            double dComponent = 1.0;

            switch (max_range_r)
            {
                case EBRangeR.mohm_3:
                case EBRangeR.mohm_30:
                case EBRangeR.mohm_300:
                    dComponent = 1000.0;
                    break;

                case EBRangeR.ohm_3:
                    dComponent = 1.0;
                    break;
            }
            return dComponent;
        }

        /// <summary>
        /// Every voltage range gives 1.0, so voltage labels show axis values unscaled.
        /// </summary>
        private static double GetDoubleComponentV(EBRangeV max_range_v)
        {
            double dComponent = 1.0;
            return dComponent;
        }

        /// <summary>
        /// Starts from the default color for the view and replaces it with the battery's stored RGB
        /// string when that string is non-empty. A null property, battery or color set returns the
        /// default unchanged. The combined views fall into the default branch and use the
        /// resistance color.
        /// </summary>
        private static OxyColor GetNormalColor(EViewParameter view_parameter, BatteryProperty property)
        {
            OxyColor color = GetDefaultOxyColor(view_parameter);

            if (property == null) return color;

            Battery battery = property.Battery;
            if (battery == null) return color;

            Battery.BColor color_set = battery.Color;
            if (color_set == null) return color;

            // Each case checks its own color string, so an empty voltage color keeps the default
            // voltage color rather than borrowing another one.
            switch (view_parameter)
            {
                case EViewParameter._R:
                    if (!(string.IsNullOrEmpty(color_set.Color_R)))
                    {
                        color = BatteryColorHelper.GetOxyColorFromRGB(color_set.Color_R);
                    }
                    break;
                case EViewParameter._V:
                    if (!(string.IsNullOrEmpty(color_set.Color_V)))
                    {
                        color = BatteryColorHelper.GetOxyColorFromRGB(color_set.Color_V);
                    }
                    break;
                case EViewParameter._T:
                    if (!(string.IsNullOrEmpty(color_set.Color_T)))
                    {
                        color = BatteryColorHelper.GetOxyColorFromRGB(color_set.Color_T);
                    }
                    break;
                default:
                    if (!(string.IsNullOrEmpty(color_set.Color_R)))
                    {
                        color = BatteryColorHelper.GetOxyColorFromRGB(color_set.Color_R);
                    }
                    break;
            }

            return color;
        }

        /// <summary>
        /// Every path, including default, assigns from BatteryConst.GetDefaultColor, so the initial
        /// empty OxyColor is never returned. Combined views get the resistance default.
        /// </summary>
        private static OxyColor GetDefaultOxyColor(EViewParameter view_parameter)
        {
            OxyColor color = new OxyColor();

            switch (view_parameter)
            {
                case EViewParameter._R:
                    color = BatteryColorHelper.GetOxyColorFromRGB(BatteryConst.GetDefaultColor(EBParameter.R));
                    break;
                case EViewParameter._V:
                    color = BatteryColorHelper.GetOxyColorFromRGB(BatteryConst.GetDefaultColor(EBParameter.V));
                    break;
                case EViewParameter._T:
                    color = BatteryColorHelper.GetOxyColorFromRGB(BatteryConst.GetDefaultColor(EBParameter.T));
                    break;
                default:
                    color = BatteryColorHelper.GetOxyColorFromRGB(BatteryConst.GetDefaultColor(EBParameter.R));
                    break;
            }

            return color;
        }

        /// <summary>
        /// All out strings start empty. Single-quantity views choose the value by view alone and
        /// ignore the series. Combined views choose by the series ValueField, so a hit on either
        /// series shows that series' own quantity. Every path reaches the final assignment, so the
        /// result is true.
        /// </summary>
        private static bool GetDispValue(EViewParameter view_parameter, BDataPlot plot_data, ColumnSeries series, out string str_y_name, out string str_disp_value, out string str_unit)
        {
            bool bRtn = false;
            str_disp_value = "";
            str_unit = "";
            str_y_name = "";
            string sFieldValue = "";
            switch (view_parameter)
            {
                case EViewParameter._R:
                    if (plot_data != null)
                    {
                        str_disp_value = plot_data.Resistance_Disp;
                        str_unit = plot_data.Resistance_Unit;
                    }
                    str_y_name = Resources.Txt_R;

                    break;

                case EViewParameter._V:
                    if (plot_data != null)
                    {
                        str_disp_value = plot_data.Voltage_Disp;
                        str_unit = plot_data.Voltage_Unit;
                    }
                    str_y_name = Resources.Txt_V;
                    break;

                case EViewParameter._T:
                    if (plot_data != null)
                    {
                        str_disp_value = plot_data.Temperature_Disp;
                        str_unit = plot_data.Temperature_Unit;
                    }
                    str_y_name = Resources.Txt_T;
                    break;

                // For combined views the exact strings "Resistance", "Voltage" and "Temperature"
                // must match what GetValueField returned. A field outside the view's pair, or a
                // null series, leaves all three outputs empty.
                case EViewParameter._R_T:
                    if (series != null)
                    {
                        sFieldValue = series.ValueField;
                        if ("Resistance" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Resistance_Disp;
                                str_unit = plot_data.Resistance_Unit;
                            }
                            str_y_name = Resources.Txt_R;
                        }
                        else if ("Temperature" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Temperature_Disp;
                                str_unit = plot_data.Temperature_Unit;
                            }
                            str_y_name = Resources.Txt_T;
                        }
                    }
                    break;

                case EViewParameter._R_V:
                    if (series != null)
                    {
                        sFieldValue = series.ValueField;
                        if ("Resistance" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Resistance_Disp;
                                str_unit = plot_data.Resistance_Unit;
                            }
                            str_y_name = Resources.Txt_R;
                        }
                        else if ("Voltage" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Voltage_Disp;
                                str_unit = plot_data.Voltage_Unit;
                            }
                            str_y_name = Resources.Txt_V;
                        }
                    }
                    break;

                case EViewParameter._V_T:
                    if (series != null)
                    {
                        sFieldValue = series.ValueField;
                        if ("Voltage" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Voltage_Disp;
                                str_unit = plot_data.Voltage_Unit;
                            }
                            str_y_name = Resources.Txt_V;
                        }
                        else if ("Temperature" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Temperature_Disp;
                                str_unit = plot_data.Temperature_Unit;
                            }
                            str_y_name = Resources.Txt_T;
                        }
                    }
                    break;
            }

            bRtn = true;

            return bRtn;

        }

        /// <summary>
        /// _AUTO shows 5 slots for up to 5 items and otherwise the total passed through
        /// CommonUtility.GetRoundUp10, so 23 items pass 23. The fixed options ignore the total, and
        /// an unlisted value keeps 5.
        /// </summary>
        private static int GetViewCountX(EViewAxisX axis_x_parameter, int total)
        {
            int iViewCount = 5;

            switch (axis_x_parameter)
            {
                case EViewAxisX._AUTO:
                    iViewCount = total <= 5 ? 5 : BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.GetRoundUp10(total);
                    break;
                case EViewAxisX._C_5:
                    iViewCount = 5;
                    break;
                case EViewAxisX._C_10:
                    iViewCount = 10;
                    break;
                case EViewAxisX._C_50:
                    iViewCount = 50;
                    break;
                case EViewAxisX._C_100:
                    iViewCount = 100;
                    break;
            }

            return iViewCount;
        }

        /// <summary>
        /// Counts of 5 or fewer step by 1. Larger counts pass a tenth of the count to
        /// CommonUtility.RoundUp, so 100 passes 10.0 and 23 passes 2.3.
        /// </summary>
        private static int GetViewStepX(int view_count)
        {
            int iStep = 1;

            if (view_count <= 5)
            {
                iStep = 1;
            }
            else
            {
                iStep = BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundUp(view_count / 10.0);
            }

            return iStep;
        }

        /// <summary>
        /// Only the three single-quantity views get a title. Combined views and unknown values
        /// leave it empty.
        /// </summary>
        private static string GetPlotTitle(EViewParameter v_parameter)
        {
            string str = "";
            switch (v_parameter)
            {
                case EViewParameter._R:
                    str = Resources.Txt_R;
                    break;
                case EViewParameter._V:
                    str = Resources.Txt_V;
                    break;
                case EViewParameter._T:
                    str = Resources.Txt_T;
                    break;
            }
            return str;
        }

        private static string GetAxisTitleX()
        {
            string str = "";
            str = Resources.Txt_Graph_AxisX;
            return str;
        }

        /// <summary>
        /// b_first chooses the left-axis quantity, and false chooses the right-axis quantity. For
        /// _V_T, true gives the voltage text and false gives the temperature text. Single views
        /// ignore the flag.
        /// </summary>
        private static string GetAxisTitleY(EViewParameter v_parameter, bool b_first)
        {
            string str = "";
            switch (v_parameter)
            {
                case EViewParameter._R:
                    str = Resources.Txt_R;
                    break;
                case EViewParameter._V:
                    str = Resources.Txt_V;
                    break;
                case EViewParameter._T:
                    str = Resources.Txt_T;
                    break;
                case EViewParameter._R_V:
                    str = b_first ? Resources.Txt_R : Resources.Txt_V;
                    break;
                case EViewParameter._R_T:
                    str = b_first ? Resources.Txt_R : Resources.Txt_T;
                    break;
                case EViewParameter._V_T:
                    str = b_first ? Resources.Txt_V : Resources.Txt_T;
                    break;
            }
            return str;
        }

        /// <summary>
        /// Temperature uses the joined Celsius/Fahrenheit text when _bMixuT is set, and otherwise
        /// the text for _uT. In the combined views bFirst picks the first quantity's unit; for _R_T
        /// with bFirst false, the temperature rule applies. Unknown views return an empty string.
        /// </summary>
        private static string GetUnit(EViewParameter _viewparam, EBRangeR _rmaxR, EBRangeV _rmaxV, EBUnitT _uT, bool _bMixuT, bool bFirst = true)
        {
            string str = "";
            switch (_viewparam)
            {
                case EViewParameter._R:
                    str = BatteryConst.GetUnitR(_rmaxR);
                    break;
                case EViewParameter._V:
                    str = BatteryConst.GetUnitV(_rmaxV);
                    break;
                case EViewParameter._T:
                    str = _bMixuT ? BatteryConst.GetUnitT(EBUnitT.Cels) + "/" + BatteryConst.GetUnitT(EBUnitT.Fahr) : BatteryConst.GetUnitT(_uT);
                    break;
                case EViewParameter._R_V:
                    str = bFirst ? BatteryConst.GetUnitR(_rmaxR) : BatteryConst.GetUnitV(_rmaxV);
                    break;
                case EViewParameter._R_T:
                    str = bFirst ? BatteryConst.GetUnitR(_rmaxR) : _bMixuT ? BatteryConst.GetUnitT(EBUnitT.Cels) + "/" + BatteryConst.GetUnitT(EBUnitT.Fahr) : BatteryConst.GetUnitT(_uT);
                    break;
                case EViewParameter._V_T:
                    str = bFirst ? BatteryConst.GetUnitV(_rmaxV) : _bMixuT ? BatteryConst.GetUnitT(EBUnitT.Cels) + "/" + BatteryConst.GetUnitT(EBUnitT.Fahr) : BatteryConst.GetUnitT(_uT);
                    break;
            }
            return str;
        }

        /// <summary>
        /// Both the category axis and the trend date axis are placed at the bottom.
        /// </summary>
        private static AxisPosition GetCategoryAxisPos()
        {
            return AxisPosition.Bottom;
        }

        /// <summary>
        /// Dispatches by view to the per-quantity maximum helper. bFirst selects the first or
        /// second quantity of a combined view, so _R_T with bFirst false calls GetMaximumT. An
        /// unknown view returns 0.0.
        /// </summary>
        private static double GetMaximum(EViewParameter _viewparam, EViewAxisY _axis_y_parameter, EBRangeR rmaxR, EBRangeV rmaxV, EBUnitT uT, bool bMixuT, BMaxMin MaxMinR, BMaxMin MaxMinV, BMaxMin MaxMinT, bool is_absolute, bool bFirst = true)
        {
            double dRtn = 0.0;

            switch (_viewparam)
            {
                case EViewParameter._R:
                    dRtn = GetMaximumR(_axis_y_parameter, rmaxR, MaxMinR, is_absolute);
                    break;
                case EViewParameter._V:
                    dRtn = GetMaximumV(_axis_y_parameter, rmaxV, MaxMinV, is_absolute);
                    break;
                case EViewParameter._T:
                    dRtn = GetMaximumT(_axis_y_parameter, uT, MaxMinT, bMixuT, is_absolute);
                    break;
                case EViewParameter._R_V:
                    if (bFirst)
                    {
                        dRtn = GetMaximumR(_axis_y_parameter, rmaxR, MaxMinR, is_absolute);
                    }
                    else
                    {
                        dRtn = GetMaximumV(_axis_y_parameter, rmaxV, MaxMinV, is_absolute);
                    }
                    break;
                case EViewParameter._R_T:
                    if (bFirst)
                    {
                        dRtn = GetMaximumR(_axis_y_parameter, rmaxR, MaxMinR, is_absolute);
                    }
                    else
                    {
                        dRtn = GetMaximumT(_axis_y_parameter, uT, MaxMinT, bMixuT, is_absolute);
                    }
                    break;
                case EViewParameter._V_T:
                    if (bFirst)
                    {
                        dRtn = GetMaximumV(_axis_y_parameter, rmaxV, MaxMinV, is_absolute);
                    }
                    else
                    {
                        dRtn = GetMaximumT(_axis_y_parameter, uT, MaxMinT, bMixuT, is_absolute);
                    }
                    break;
            }

            return dRtn;
        }

        /// <summary>
        /// Mirrors GetMaximum for lower bounds, with the same bFirst selection and 0.0 for an
        /// unknown view.
        /// </summary>
        private static double GetMinimum(EViewParameter _viewparam, EViewAxisY _axis_y_parameter, EBRangeR rmaxR, EBRangeV rmaxV, EBUnitT uT, bool bMixuT, BMaxMin MaxMinR, BMaxMin MaxMinV, BMaxMin MaxMinT, bool is_absolute, bool bFirst = true)
        {
            double dRtn = 0.0;

            switch (_viewparam)
            {
                case EViewParameter._R:
                    dRtn = GetMinimumR(_axis_y_parameter, rmaxR, MaxMinR, is_absolute);
                    break;
                case EViewParameter._V:
                    dRtn = GetMinimumV(_axis_y_parameter, rmaxV, MaxMinV, is_absolute);
                    break;
                case EViewParameter._T:
                    dRtn = GetMinimumT(_axis_y_parameter, uT, MaxMinT, bMixuT, is_absolute);
                    break;
                case EViewParameter._R_V:
                    if (bFirst)
                    {
                        dRtn = GetMinimumR(_axis_y_parameter, rmaxR, MaxMinR, is_absolute);
                    }
                    else
                    {
                        dRtn = GetMinimumV(_axis_y_parameter, rmaxV, MaxMinV, is_absolute);
                    }
                    break;
                case EViewParameter._R_T:
                    if (bFirst)
                    {
                        dRtn = GetMinimumR(_axis_y_parameter, rmaxR, MaxMinR, is_absolute);
                    }
                    else
                    {
                        dRtn = GetMinimumT(_axis_y_parameter, uT, MaxMinT, bMixuT, is_absolute);
                    }
                    break;
                case EViewParameter._V_T:
                    if (bFirst)
                    {
                        dRtn = GetMinimumV(_axis_y_parameter, rmaxV, MaxMinV, is_absolute);
                    }
                    else
                    {
                        dRtn = GetMinimumT(_axis_y_parameter, uT, MaxMinT, bMixuT, is_absolute);
                    }
                    break;
            }

            return dRtn;
        }

        /// <summary>
        /// The absolute bound and the non-_AUTO visible bound both come from the table minimum for
        /// the range. The _AUTO visible bound is pinned to 0, so columns rise from zero. maxmin_r
        /// is not read here.
        /// </summary>
        private static double GetMinimumR(EViewAxisY _axis_y_parameter, EBRangeR max_range_r, BMaxMin maxmin_r, bool is_absolute)
        {
            double dMin = 0.0;
            if (!is_absolute)
            {
                if (EViewAxisY._AUTO == _axis_y_parameter)
                {
                    dMin = 0.0;
                }
                else
                {
                    dMin = BatteryConst.GetMaxMinActualR(max_range_r).Min;
                }
            }
            else
            {
                dMin = BatteryConst.GetMaxMinActualR(max_range_r).Min;
            }
            return dMin;
        }

        /// <summary>
        /// Each branch assigns dMax, so the initial constant is never returned. The 1.1 factor adds
        /// 10 percent headroom: an observed maximum of 2.0 in _AUTO gives a visible top of 2.2, and
        /// other cases scale the table maximum for max_range_r the same way.
        /// </summary>
        private static double GetMaximumR(EViewAxisY _axis_y_parameter, EBRangeR max_range_r, BMaxMin maxmin_r, bool is_absolute)
        {
            double dMax = 3.4100000000000006;
            if (!is_absolute)
            {
                if (EViewAxisY._AUTO == _axis_y_parameter)
                {
                    dMax = maxmin_r.Max * 1.1;
                }
                else
                {
                    dMax = BatteryConst.GetMaxMinActualR(max_range_r).Max * 1.1;
                }
            }
            else
            {
                dMax = BatteryConst.GetMaxMinActualR(max_range_r).Max * 1.1;
            }
            return dMax;
        }

        /// <summary>
        /// Both branches give 0, so voltage axes always start at zero whatever the range or axis
        /// setting.
        /// </summary>
        private static double GetMinimumV(EViewAxisY _axis_y_parameter, EBRangeV max_range_v, BMaxMin maxmin_v, bool is_absolute)
        {
            double dMin = 0.0;
            if (!is_absolute)
            {
                dMin = 0; 
            }
            else
            {
                dMin = 0.0;
            }
            return dMin;
        }

        /// <summary>
        /// This follows the same pattern as GetMaximumR. With _AUTO the visible top is the observed
        /// maximum times 1.1, so 4.0 becomes 4.4. Otherwise the table maximum for the range is
        /// scaled by 1.1, and each branch overwrites the initial constant.
        /// </summary>
        private static double GetMaximumV(EViewAxisY _axis_y_parameter, EBRangeV max_range_v, BMaxMin maxmin_v, bool is_absolute)
        {
            double dMax = 6.6000000000000005;
            if (!is_absolute)
            {
                if (EViewAxisY._AUTO == _axis_y_parameter)
                {
                    dMax = maxmin_v.Max * 1.1;
                }
                else
                {
                    dMax = BatteryConst.GetMaxMinActualV(max_range_v).Max * 1.1;
                }
            }
            else
            {
                dMax = BatteryConst.GetMaxMinActualV(max_range_v).Max * 1.1;
            }
            return dMax;
        }

        /// <summary>
        /// The visible minimum drops below zero only for negative readings, with 10 percent margin:
        /// an observed minimum of -5 gives -5.5, and a minimum of 3 gives 0. The absolute minimum
        /// uses the Celsius table minimum times 1.1 when units are mixed or Celsius, and 0
        /// otherwise.
        /// </summary>
        private static double GetMinimumT(EViewAxisY _axis_y_parameter, EBUnitT unit_t, BMaxMin maxmin_t, bool is_mix_unit, bool is_absolute)
        {
            double dMin = 0.0;
            if (!is_absolute)
            {
                dMin = (maxmin_t.Min < 0.0) ? (maxmin_t.Min * 1.1) : 0.0;
            }
            else
            {
                if (is_mix_unit)
                {
                    dMin = BatteryConst.GetMaxMinT(EBUnitT.Cels).Min * 1.1;
                }
                else
                {
                    dMin = (unit_t == EBUnitT.Cels) ? (BatteryConst.GetMaxMinT(EBUnitT.Cels).Min * 1.1) : 0.0;
                }
            }
            return dMin;
        }

        /// <summary>
        /// With _AUTO, an all-negative maximum yields 0, and otherwise the maximum gets 10 percent
        /// headroom, so 40 gives 44. Other visible settings and the absolute bound both use the
        /// table maximum: the Fahrenheit table when units are mixed, otherwise the table for
        /// unit_t.
        /// </summary>
        private static double GetMaximumT(EViewAxisY _axis_y_parameter, EBUnitT unit_t, BMaxMin maxmin_t, bool is_mix_unit, bool is_absolute)
        {
            double dMax = 3.4100000000000006;

            if (!is_absolute)
            {
                if (EViewAxisY._AUTO == _axis_y_parameter)
                {
                    dMax = (maxmin_t.Max < 0.0) ? 0.0 : (maxmin_t.Max * 1.1);
                }
                else
                {
                    if (is_mix_unit)
                    {
                        dMax = BatteryConst.GetMaxMinT(EBUnitT.Fahr).Max * 1.1;
                    }
                    else
                    {
                        dMax = BatteryConst.GetMaxMinT(unit_t).Max * 1.1;
                    }
                }
            }
            else
            {
                if (is_mix_unit)
                {
                    dMax = BatteryConst.GetMaxMinT(EBUnitT.Fahr).Max * 1.1;
                }
                else
                {
                    dMax = BatteryConst.GetMaxMinT(unit_t).Max * 1.1;
                }
            }
            return dMax;
        }

        /// <summary>
        /// The outer string.Format fills {0} through {3}. The placeholders such as "{D_Num}" are
        /// passed as arguments, so they remain literal braces in the result. OxyPlot's tracker then
        /// fills them from the hit item's property of that name, giving for example "&lt;x
        /// title&gt;:{D_Num}, &lt;R text&gt;:{Resistance}". An unknown view returns the unformatted
        /// template.
        /// </summary>
        private static string GetTrackerFormat(EViewParameter _viewparam, bool bFirst)
        {
            string str = "{0}:{1}, {2}:{3}";
            switch (_viewparam)
            {
                case EViewParameter._R:
                    str = string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_R, "{Resistance}");
                    break;
                case EViewParameter._V:
                    str = string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_V, "{Voltage}");
                    break;
                case EViewParameter._T:
                    str = string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_T, "{Temperature}");
                    break;
                case EViewParameter._R_V:
                    str = bFirst ? string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_R, "{Resistance}") : string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_V, "{Voltage}");
                    break;
                case EViewParameter._R_T:
                    str = bFirst ? string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_R, "{Resistance}") : string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_T, "{Temperature}");
                    break;
                case EViewParameter._V_T:
                    str = bFirst ? string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_V, "{Voltage}") : string.Format(str, GetAxisTitleX(), "{D_Num}", Resources.Txt_T, "{Temperature}");
                    break;
            }
            return str;
        }

        /// <summary>
        /// These strings are BDataPlot property names read by the series binding. GetDispValue
        /// compares against the same strings, so renaming one side breaks the subtitle text for
        /// combined views. Unknown views return an empty string.
        /// </summary>
        private static string GetValueField(EViewParameter _viewparam, bool bFirst)
        {
            string str = "";
            switch (_viewparam)
            {
                case EViewParameter._R:
                    str = "Resistance";
                    break;
                case EViewParameter._V:
                    str = "Voltage";
                    break;
                case EViewParameter._T:
                    str = "Temperature";
                    break;
                case EViewParameter._R_V:
                    str = bFirst ? "Resistance" : "Voltage";
                    break;
                case EViewParameter._R_T:
                    str = bFirst ? "Resistance" : "Temperature";
                    break;
                case EViewParameter._V_T:
                    str = bFirst ? "Voltage" : "Temperature";
                    break;
            }
            return str;
        }

        /// <summary>
        /// Names the per-item color property that the column series reads. Combined views pick the
        /// first or second quantity's color in the same order as GetValueField.
        /// </summary>
        private static string GetColorField(EViewParameter _viewparam, bool bFirst)
        {
            string str = "";
            switch (_viewparam)
            {
                case EViewParameter._R:
                    str = "ColorR";
                    break;
                case EViewParameter._V:
                    str = "ColorV";
                    break;
                case EViewParameter._T:
                    str = "ColorT";
                    break;
                case EViewParameter._R_V:
                    str = bFirst ? "ColorR" : "ColorV";
                    break;
                case EViewParameter._R_T:
                    str = bFirst ? "ColorR" : "ColorT";
                    break;
                case EViewParameter._V_T:
                    str = bFirst ? "ColorV" : "ColorT";
                    break;
            }
            return str;
        }


        /// <summary>
        /// Gets the OxyPlot.PlotModel.
        /// </summary>
        /// <param name="_view_parameter">The view parameter to display.</param>
        /// <param name="trend_axis_x_parameter">The trend x-axis parameter to display.</param>
        /// <param name="_axis_y_parameter">The axis-y parameter to display.</param>
        /// <param name="battery_trend_list">The list of battery trend.</param>
        /// <returns>The OxyPlot.PlotModel.</returns>
        public static PlotModel GetTrendChartPlotModel(EViewParameter _view_parameter, EViewTrendAxisX trend_axis_x_parameter,EViewAxisY _axis_y_parameter,  List<BatteryTrend> battery_trend_list)
        {
            
            // Only the list itself is checked for null here. Its entries and their DataList
            // collections are iterated by GetTrendProperty without further null checks.
            PlotModel rModel = null;
            int iTotal = 0;

            if (battery_trend_list == null) throw new InvalidOperationException("The battery trend list is null.");

            iTotal = battery_trend_list.Count;

            // These starting values are overwritten, because GetTrendProperty assigns every out
            // parameter before it returns.
            EBRangeR rmaxR = EBRangeR.mohm_3;
            EBRangeV rmaxV = EBRangeV.V_6;
            EBUnitT uT = EBUnitT.Cels;
            bool bMixuT = false;

            BMaxMin MaxMinR = new BMaxMin(0, 3.1);
            BMaxMin MaxMinV = new BMaxMin(0, 6);
            BMaxMin MaxMinT = new BMaxMin(-10, 60);
            BDateTimeMaxMin MaxMinDateTime = new BDateTimeMaxMin(DateTime.Now, DateTime.Now.AddDays(1));

            // The scan gathers the largest range and unit enums, the mixed-unit flag, the observed
            // value extremes and a padded time window from all trends at once. The boolean result
            // is ignored.
            GetTrendProperty(battery_trend_list, out rmaxR, out rmaxV, out uT, out bMixuT, out MaxMinR, out MaxMinV, out MaxMinT, out MaxMinDateTime);

            // _AUTO keeps the scanned window. The hour, day, month and year options widen it
            // outward to whole units through CommonUtility rounding.
            BDateTimeMaxMin datetimemaxmin = GetDateTimeMaxMin(trend_axis_x_parameter, MaxMinDateTime);
            TimeSpan span = GetDateTimeStep(datetimemaxmin.Span);

            // The trend model uses the same title and legend layout as the column chart. Its
            // subtitle is likewise rewritten by the tracker handler below.
            rModel = new PlotModel
            {
                Title = GetPlotTitle(_view_parameter),
                Subtitle = "",
                LegendTitle = "",
                LegendPlacement = LegendPlacement.Outside,
                LegendPosition = LegendPosition.RightTop,
            };


            // x-axis
            rModel.Axes.Add(new DateTimeAxis
            {
                Title = GetAxisTitleTrendX(),
                Position = GetCategoryAxisPos(),
                Maximum = DateTimeAxis.ToDouble(datetimemaxmin.Max),
                Minimum = DateTimeAxis.ToDouble(datetimemaxmin.Min),
                Key = "X-Axis",
            });

            // The trend chart has a single y axis keyed "Y-Axis". Its limits come from the same
            // helpers as the column chart's first axis, but are fed from the scanned trend data,
            // and combined views chart only their first quantity.
            rModel.Axes.Add(new LinearAxis
            {
                Title = GetAxisTitleY(_view_parameter, true),
                Unit = GetUnit(_view_parameter, rmaxR, rmaxV, uT, bMixuT),
                AbsoluteMinimum = GetMinimum(_view_parameter, _axis_y_parameter, rmaxR, rmaxV, uT, bMixuT, MaxMinR, MaxMinV, MaxMinT, true),
                AbsoluteMaximum = GetMaximum(_view_parameter, _axis_y_parameter, rmaxR, rmaxV, uT, bMixuT, MaxMinR, MaxMinV, MaxMinT, true),
                Minimum = GetMinimum(_view_parameter, _axis_y_parameter, rmaxR, rmaxV, uT, bMixuT, MaxMinR, MaxMinV, MaxMinT, false),
                Maximum = GetMaximum(_view_parameter, _axis_y_parameter, rmaxR, rmaxV, uT, bMixuT, MaxMinR, MaxMinV, MaxMinT, false),
                IsZoomEnabled = false,
                IsPanEnabled = false,
                MajorGridlineStyle = LineStyle.Solid,
                MinorGridlineStyle = LineStyle.Dot,
                LabelFormatter = (y) => string.Format("{0}", (y * GetDoubleComponent(_view_parameter, rmaxR, rmaxV))),
                Key = "Y-Axis",
            });

            // Adds one line series per trend, titled by Str_Num and drawn in that trend's color
            // for line and markers. Each series plots DateTime against the first quantity's field
            // on the shared axes.
            foreach (var list in battery_trend_list)
            {
                // one series per battery
                rModel.Series.Add(new LineSeries
                {
                    Title = list.Str_Num,
                    ItemsSource = list.DataList,
                    DataFieldX = "DateTime",
                    DataFieldY = GetValueField(_view_parameter, true),
                    TrackerFormatString = GetTrackerFormatTrend(),
                    XAxisKey = "X-Axis",
                    YAxisKey = "Y-Axis",
                    MarkerType = MarkerType.Circle,
                    MarkerStroke = list.Color,
                    MarkerFill = list.Color,
                    LineStyle = LineStyle.Automatic,
                    IsVisible = true,
                    Color = list.Color,
                });
            }

            // This cursor has the same setup as the column chart's. Being the only annotation, it
            // sits at index 0, which the next line uses.
            rModel.Annotations.Add(new LineAnnotation
            {
                Type = LineAnnotationType.Vertical,
                X = 0,
                MinimumX = 0,
                MaximumX = 500,
                MinimumY = -10,
                MaximumY = 60,
                StrokeThickness = 2,
                Color = OxyColors.DarkGray,
                Text = ""
            });

            // The as cast gives null for another annotation type; the handler checks this before
            // updating the subtitle.
            var cursor = rModel.Annotations[0] as LineAnnotation;

            // This mirrors the column chart handler, but accepts LineSeries hits and labels the x
            // part with the trend axis text and the item's date and time.
            rModel.TrackerChanged += (s, e) =>
            {
                if (e.HitResult != null)
                {
                    if (cursor != null)
                    {
                        string str_x_name = "";
                        string str_x_value = "";
                        string str_y_name = "";
                        string str_unit = "";
                        string str_disp_value = "";

                        // Item is the BDataPlot from the hit trend's DataList, and Position is the
                        // screen point for the cursor.
                        var plot_data = e.HitResult.Item as BDataPlot;
                        var line_series = e.HitResult.Series as LineSeries;
                        var pos = e.HitResult.Position;

                        // When either cast fails the parts stay empty, and the subtitle still
                        // becomes ":, : ".
                        if (plot_data != null && line_series != null)
                        {
                            // The x value is DateTime.ToString(), so its layout follows the
                            // current culture.
                            str_x_name = Resources.Txt_Trend_AxisX;
                            str_x_value = plot_data.DateTime.ToString();
                            GetDispValue(_view_parameter, plot_data, line_series, out str_y_name, out str_disp_value, out str_unit);
                        }

                        // Redrawing with false keeps data untouched and only refreshes the
                        // subtitle and the moved cursor.
                        rModel.Subtitle = string.Format("{0}:{1}, {2}:{3} {4}", str_x_name, str_x_value, str_y_name, str_disp_value, str_unit);
                        cursor.X = cursor.InverseTransform(pos).X;
                        rModel.InvalidatePlot(false);
                    }
                }
            };

            return rModel;
        }

        /// <summary>
        /// This LineSeries overload works like the ColumnSeries one but reads DataFieldY. Trend
        /// series are built with the first quantity's field, so in combined views the first
        /// quantity's branch is the one that matches. Every path returns true.
        /// </summary>
        private static bool GetDispValue(EViewParameter view_parameter, BDataPlot plot_data, LineSeries series, out string str_y_name, out string str_disp_value, out string str_unit)
        {
            bool bRtn = false;
            str_disp_value = "";
            str_unit = "";
            str_y_name = "";
            string sFieldValue = "";
            switch (view_parameter)
            {
                case EViewParameter._R:
                    if (plot_data != null)
                    {
                        str_disp_value = plot_data.Resistance_Disp;
                        str_unit = plot_data.Resistance_Unit;
                    }
                    str_y_name = Resources.Txt_R;

                    break;

                case EViewParameter._V:
                    if (plot_data != null)
                    {
                        str_disp_value = plot_data.Voltage_Disp;
                        str_unit = plot_data.Voltage_Unit;
                    }
                    str_y_name = Resources.Txt_V;
                    break;

                case EViewParameter._T:
                    if (plot_data != null)
                    {
                        str_disp_value = plot_data.Temperature_Disp;
                        str_unit = plot_data.Temperature_Unit;
                    }
                    str_y_name = Resources.Txt_T;
                    break;

                case EViewParameter._R_T:
                    if (series != null)
                    {
                        sFieldValue = series.DataFieldY;
                        if ("Resistance" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Resistance_Disp;
                                str_unit = plot_data.Resistance_Unit;
                            }
                            str_y_name = Resources.Txt_R;
                        }
                        else if ("Temperature" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Temperature_Disp;
                                str_unit = plot_data.Temperature_Unit;
                            }
                            str_y_name = Resources.Txt_T;
                        }
                    }
                    break;

                case EViewParameter._R_V:
                    if (series != null)
                    {
                        sFieldValue = series.DataFieldY;
                        if ("Resistance" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Resistance_Disp;
                                str_unit = plot_data.Resistance_Unit;
                            }
                            str_y_name = Resources.Txt_R;
                        }
                        else if ("Voltage" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Voltage_Disp;
                                str_unit = plot_data.Voltage_Unit;
                            }
                            str_y_name = Resources.Txt_V;
                        }
                    }
                    break;

                case EViewParameter._V_T:
                    if (series != null)
                    {
                        sFieldValue = series.DataFieldY;
                        if ("Voltage" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Voltage_Disp;
                                str_unit = plot_data.Voltage_Unit;
                            }
                            str_y_name = Resources.Txt_V;
                        }
                        else if ("Temperature" == sFieldValue)
                        {
                            if (plot_data != null)
                            {
                                str_disp_value = plot_data.Temperature_Disp;
                                str_unit = plot_data.Temperature_Unit;
                            }
                            str_y_name = Resources.Txt_T;
                        }
                    }
                    break;
            }

            bRtn = true;

            return bRtn;

        }

        /// <summary>
        /// The default window runs from now to one day later and is used only if the option matches
        /// no case. _AUTO returns the scanned window itself. Other options round Min down and Max
        /// up to the named unit with CommonUtility.RoundDown and RoundUp.
        /// </summary>
        private static BDateTimeMaxMin GetDateTimeMaxMin(EViewTrendAxisX trend_axis_x_parameter, BDateTimeMaxMin datetime_maxmin)
        {
            BDateTimeMaxMin rtn_biffering_maxmin = new BDateTimeMaxMin(DateTime.Now, DateTime.Now.AddDays(1));

            switch (trend_axis_x_parameter)
            {
                case EViewTrendAxisX._AUTO:
                    rtn_biffering_maxmin = datetime_maxmin;
                    break;
                case EViewTrendAxisX._HOUR:
                    rtn_biffering_maxmin.Set(BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundDown(datetime_maxmin.Min, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eHour), BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundUp(datetime_maxmin.Max, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eHour));
                    break;
                case EViewTrendAxisX._DAY:
                    rtn_biffering_maxmin.Set(BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundDown(datetime_maxmin.Min, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eDay), BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundUp(datetime_maxmin.Max, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eDay));
                    break;
                case EViewTrendAxisX._MONTH:
                    rtn_biffering_maxmin.Set(BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundDown(datetime_maxmin.Min, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eMonth), BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundUp(datetime_maxmin.Max, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eMonth));
                    break;
                case EViewTrendAxisX._YEAR:
                    rtn_biffering_maxmin.Set(BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundDown(datetime_maxmin.Min, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eYear), BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.RoundUp(datetime_maxmin.Max, BRILAVEL.GENNECT.One.Common.Utilities.CommonUtility.EDateTimeRoundUnit.eYear));
                    break;
            }

            return rtn_biffering_maxmin;
        }

        /// <summary>
        /// Returns a sixth of the span. An empty or negative span uses a sixth of one day, which is
        /// 4 hours. For example, a 12-hour span gives a 2-hour step.
        /// </summary>
        private static TimeSpan GetDateTimeStep(TimeSpan span)
        {
            TimeSpan rtn_step = new TimeSpan((long)(new TimeSpan(1, 0, 0, 0).Ticks / 6.0));

            if (span.Ticks <= 0)
            {
                return rtn_step;
            }

            rtn_step = new TimeSpan((long)(span.Ticks / 6.0));

            return rtn_step;
        }

        /// <summary>
        /// Scans every data point of every trend to find the largest R and V range enums, the
        /// largest temperature unit enum, and whether both units occur. It also finds the observed
        /// R, V and T extremes and the time window. Quantities with no usable reading fall back to
        /// the BatteryConst tables. The window gets 10 percent padding on each side.
        /// </summary>
        private static bool GetTrendProperty(List<BatteryTrend> battery_trend_list, out EBRangeR max_range_r, out EBRangeV max_range_v, out EBUnitT unit_t, out bool is_mix_unit_t, out BMaxMin maxmin_r, out BMaxMin maxmin_v, out BMaxMin maxmin_t, out BDateTimeMaxMin maxmin_datetime)
        {
            bool bRtn = false;
            max_range_r = EBRangeR.mohm_3;
            max_range_v = EBRangeV.V_6;
            unit_t = EBUnitT.Cels;
            is_mix_unit_t = false;
            EBRangeR eRange_r = EBRangeR.mohm_3;
            EBRangeV eRange_v = EBRangeV.V_6;
            EBUnitT eUnit_t = EBUnitT.Cels;
            // The time window starts inverted, Min at MaxValue and Max at MinValue, so the first
            // item sets both ends. An unchanged sentinel later shows that no item reached the time
            // checks.
            BDateTimeMaxMin datetime_min_max = new BDateTimeMaxMin(DateTime.MaxValue, DateTime.MinValue);

            maxmin_r = new BMaxMin(0, 3.1);
            maxmin_v = new BMaxMin(0, 6);
            maxmin_t = new BMaxMin(-10, 60);
            // double.MinValue is the most negative finite double, so any real reading beats these
            // inverted sentinels. The bChanged flags record whether any reading did.
            BMaxMin MaxMinR = new BMaxMin(double.MaxValue, double.MinValue);
            BMaxMin MaxMinV = new BMaxMin(double.MaxValue, double.MinValue);
            BMaxMin MaxMinT = new BMaxMin(double.MaxValue, double.MinValue);

            bool bChangedR = false;
            bool bChangedV = false;
            bool bChangedT = false;
            maxmin_datetime = new BDateTimeMaxMin(DateTime.Now, DateTime.Now.AddDays(1));

            int iCountCels = 0;
            int iCountFahr = 0;

            try
            {
                foreach (BatteryTrend list in battery_trend_list)
                {
                    foreach (BDataPlot item in list.DataList)
                    {
                        // The temperature unit is parsed and counted before the range checks. An
                        // item later skipped for a bad range still counts toward the mixed-unit
                        // decision.
                        if (BatteryConst.GetUnitT(item.TempUnit, out eUnit_t))
                        {
                            // Keeps the greatest unit enum value seen, starting from Cels, by enum
                            // ordering.
                            if (eUnit_t > unit_t)
                            {
                                unit_t = eUnit_t;
                            }

                            if (eUnit_t == EBUnitT.Cels)
                            {
                                iCountCels = iCountCels + 1;
                            }
                            else
                            {
                                iCountFahr = iCountFahr + 1;
                            }
                        }

                        // Items whose R or V range text does not parse are skipped entirely. They
                        // add nothing to the ranges, the time window or the value extremes.
                        if (!BatteryConst.GetRangeR(item.Rrange, out eRange_r)) continue;
                        if (!BatteryConst.GetRangeV(item.Vrange, out eRange_v)) continue;

                        if (eRange_r > max_range_r)
                        {
                            max_range_r = eRange_r;
                        }

                        if (eRange_v > max_range_v)
                        {
                            max_range_v = eRange_v;
                        }

                        if (item.DateTime < datetime_min_max.Min)
                        {
                            datetime_min_max.Min = item.DateTime;
                        }
                        if (item.DateTime > datetime_min_max.Max)
                        {
                            datetime_min_max.Max = item.DateTime;
                        }

                        double dR = item.Resistance;
                        double dV = item.Voltage;
                        double dT = item.Temperature;

                        // NaN readings are ignored per quantity, so a point missing only its
                        // voltage still counts for resistance and temperature.
                        if (!double.IsNaN(dR))
                        {
                            if (dR > MaxMinR.Max)
                            {
                                bChangedR = true;
                                MaxMinR.Max = dR;
                            }
                            if (dR < MaxMinR.Min)
                            {
                                bChangedR = true;
                                MaxMinR.Min = dR;
                            }
                        }

                        if (!double.IsNaN(dV))
                        {
                            if (dV > MaxMinV.Max)
                            {
                                bChangedV = true;
                                MaxMinV.Max = dV;
                            }
                            if (dV < MaxMinV.Min)
                            {
                                bChangedV = true;
                                MaxMinV.Min = dV;
                            }
                        }

                        if (!double.IsNaN(dT))
                        {
                            if (dT > MaxMinT.Max)
                            {
                                bChangedT = true;
                                MaxMinT.Max = dT;
                            }
                            if (dT < MaxMinT.Min)
                            {
                                bChangedT = true;
                                MaxMinT.Min = dT;
                            }
                        }
                    }
                }
            }
            catch
            {
                // Any exception during the scan ends it early. The finally block still runs before
                // this return and fills the outputs from whatever was gathered, and the method
                // reports true in both paths.
                bRtn = true;
                return bRtn;
            }
            finally
            {
                // Quantities that never got a reading fall back to table extremes: R and V from
                // the largest ranges found, and T from the selected unit. Otherwise the observed
                // extremes are used.
                maxmin_r = bChangedR ? MaxMinR : BatteryConst.GetMaxMinActualR(max_range_r);
                maxmin_v = bChangedV ? MaxMinV : BatteryConst.GetMaxMinActualV(max_range_v);
                maxmin_t = bChangedT ? MaxMinT : BatteryConst.GetMaxMinT(unit_t);

                // Units count as mixed only when both Celsius and Fahrenheit points were seen. A
                // list of only Fahrenheit points leaves the flag false.
                if (iCountCels > 0 && iCountFahr > 0)
                {
                    is_mix_unit_t = true;
                }

                // The scanned window replaces the now-to-tomorrow default only when at least one
                // item reached the time checks.
                if (datetime_min_max.Min != DateTime.MaxValue && datetime_min_max.Max != DateTime.MinValue)
                {
                    maxmin_datetime = datetime_min_max;
                }

                // Pads the window by a tenth of its span on each side. For a 10-day window, each
                // end moves out by one day.
                TimeSpan span = maxmin_datetime.Span;
                DateTime dtmin = maxmin_datetime.Min;
                DateTime dtmax = maxmin_datetime.Max;
                // The padded tick counts are checked before DateTime objects are built. A window
                // near DateTime.MinValue or MaxValue keeps its unpadded ends instead of going out
                // of range.
                long min = dtmin.Ticks - (long)(span.Ticks * (1.0 / 10.0));
                long max = dtmax.Ticks + (long)(span.Ticks * (1.0 / 10.0));

                if (min > DateTime.MinValue.Ticks && max < DateTime.MaxValue.Ticks)
                {
                    maxmin_datetime.Min = new DateTime(dtmin.Ticks - (long)(span.Ticks * (1.0 / 10.0)));
                    maxmin_datetime.Max = new DateTime(dtmax.Ticks + (long)(span.Ticks * (1.0 / 10.0)));
                }
            }

            bRtn = true;

            return bRtn;
        }

        /// <summary>
        /// This builds the same kind of tracker template as GetTrackerFormat, with a line break
        /// between the parts and the trend axis title with "{DateTime}" as the x part. The quantity
        /// part follows the same first and second rules, and an unknown view returns the raw
        /// template.
        /// </summary>
        private static string GetTrackerFormatTrend(EViewParameter _viewparam, bool bFirst)
        {
            string str = "{0}:{1}\r\n{2}:{3}";
            switch (_viewparam)
            {
                case EViewParameter._R:
                    str = string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_R, "{Resistance}");
                    break;
                case EViewParameter._V:
                    str = string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_V, "{Voltage}");
                    break;
                case EViewParameter._T:
                    str = string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_T, "{Temperature}");
                    break;
                case EViewParameter._R_V:
                    str = bFirst ? string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_R, "{Resistance}") : string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_V, "{Voltage}");
                    break;
                case EViewParameter._R_T:
                    str = bFirst ? string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_R, "{Resistance}") : string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_T, "{Temperature}");
                    break;
                case EViewParameter._V_T:
                    str = bFirst ? string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_V, "{Voltage}") : string.Format(str, GetAxisTitleTrendX(), "{DateTime}", Resources.Txt_T, "{Temperature}");
                    break;
            }
            return str;
        }

        /// <summary>
        /// Produces the tracker text used by every trend series: the data-number label followed by
        /// the literal placeholder "{D_Num}". OxyPlot fills that placeholder from the hit item.
        /// </summary>
        private static string GetTrackerFormatTrend()
        {
            string str = "{0}:{1}";
            
            str = string.Format(str, Resources.Txt_DataNumber, "{D_Num}");

            return str;
        }

        /// <summary>
        /// Used for the trend chart's x-axis title and in GetTrackerFormatTrend, so those two show
        /// the same text.
        /// </summary>
        private static string GetAxisTitleTrendX()
        {
            string str = "";
            str = Resources.Txt_Trend_AxisX;
            return str;
        }
    }
}

/*
 * Turns stored colour codes and measured values into display colours. GetArgbColor normalizes a
 * six-character colour code into an #FFRRGGBB string. The R, V and T helpers use it, with
 * BatteryConst defaults as fallbacks, and then pick the normal, warning or fail colour by
 * comparing a reading with its thresholds. The OxyColor variants apply the same comparisons to
 * already-formed colour strings for OxyPlot, and GetColor yields a System.Drawing colour instead.
 */
using System;
using System.Text.RegularExpressions;
using OxyPlot;
using System.Drawing;

namespace PBattery
{
	public static class BatteryColorHelper
	{
		 static public OxyColor GetOxyColor(string str_color)
		{
			OxyColor ColorSrc = OxyColor.Parse(str_color);
			// Re-creating the colour from R, G and B discards the parsed alpha, so the result is
			// opaque.
			OxyColor Color = OxyColor.FromRgb(ColorSrc.R, ColorSrc.G, ColorSrc.B);

			return Color;
		}

		 static public OxyColor GetOxyColorFromRGB(string str_rgb_color)
		{
			OxyColor Color = new OxyColor();
			string aRGB = "";

			// If the code is not in a recognised form, the default-constructed OxyColor is
			// returned unchanged.
			if (GetArgbColor(str_rgb_color, out aRGB))
			{
				Color = BatteryColorHelper.GetOxyColor(aRGB);
			}

			return Color;
		}

		 static public string GetArgbColorR(bool exist, EBJudge e_judge, string str_r, double r, double warn_r, double fail_r, string color_r, string color_warn_r, string color_fail_r)
		{
			// Null becomes empty, so the comparison with the over-range error string below still
			// works.
			str_r = string.IsNullOrEmpty(str_r) ? "" : str_r;

			string hex_col, hex_col_warn, hex_col_fail;

			if (!BatteryColorHelper.GetArgbColor(color_r, out hex_col))
			{
				hex_col = "#FF" + BatteryConst.GetDefaultColor(EBParameter._R);
			}

			if (!BatteryColorHelper.GetArgbColor(color_warn_r, out hex_col_warn))
			{
				hex_col_warn = "#FF" + BatteryConst.GetDefaultColor(EBParameter._WarnR);
			}

			if (!BatteryColorHelper.GetArgbColor(color_fail_r, out hex_col_fail))
			{
				hex_col_fail = "#FF" + BatteryConst.GetDefaultColor(EBParameter._FailR);
			}

			// The base colour is kept when the cell has no data, judging is off, or either
			// threshold is NaN.
			string hex_arf = hex_col;

			if (!exist) return hex_arf;
			if (e_judge == EBJudge.None) return hex_arf;
			if (double.IsNaN(warn_r)) return hex_arf;
			if (double.IsNaN(fail_r)) return hex_arf;
			// An over-range reading string is forced to the fail colour without any numeric check.
			if (str_r == BatteryConst.GetErrStringR(EErrorR.P_OVER, EBRangeR.mohm_3))
			{
				hex_arf = hex_col_fail;
			}
			else
			{
				if (double.IsNaN(r)) return hex_arf;
				// Both comparisons are strict, and fail is checked last so it wins: with warn 1.0
				// and fail 2.0, r 1.5 gives warning, 2.5 gives fail, and exactly 1.0 stays normal.
				if (warn_r < r) hex_arf = hex_col_warn;
				if (fail_r < r) hex_arf = hex_col_fail;

			}

			return hex_arf;

		}

		 static public string GetArgbColorV(bool exist, EBJudge e_judge, string str_v, double v, double warn_v, string color_v, string color_warn_v)
		{
			string hex_col, hex_col_warn;

			if (!BatteryColorHelper.GetArgbColor(color_v, out hex_col))
			{
				hex_col = "#FF" + BatteryConst.GetDefaultColor(EBParameter._V);
			}

			if (!BatteryColorHelper.GetArgbColor(color_warn_v, out hex_col_warn))
			{
				hex_col_warn = "#FF" + BatteryConst.GetDefaultColor(EBParameter._WarnV);
			}

			string hex_arf = hex_col;

			if (!exist) return hex_arf;
			if (e_judge == EBJudge.None) return hex_arf;
			if (double.IsNaN(warn_v)) return hex_arf;
			// Positive and negative over-range strings both keep the normal colour.
			if (str_v == BatteryConst.GetErrStringV(EErrorV.P_OVER, EBRangeV.V_6) || str_v == BatteryConst.GetErrStringV(EErrorV.N_OVER, EBRangeV.V_6))
			{
				hex_arf = hex_col;
			}
			else
			{
				if (double.IsNaN(v)) return hex_arf;
				// Voltage is judged low, not high: with warn_v 3.0, v 2.8 gives the warning colour
				// and 3.0 stays normal.
				if (warn_v > v)
				{
					hex_arf = hex_col_warn;
				}
			}
			return hex_arf;

		}

		 static public string GetArgbColorT(string color_t)
		{
			string hex_col;

			if (!BatteryColorHelper.GetArgbColor(color_t, out hex_col))
			{
				hex_col = "#FF" + BatteryConst.GetDefaultColor(EBParameter._T);
			}

			string hex_arf = hex_col;

			return hex_arf;
		}

		 static public OxyColor GetOxyColorR(bool exist, double r, double warn_r, double fail_r, string color_r, string color_warn_r, string color_fail_r)
		{
			// Unlike GetArgbColorR, these inputs go straight to OxyColor.Parse, with no fallback
			// to BatteryConst defaults and no judge-mode check.
			OxyColor hex_arf = OxyColor.Parse(color_r);

			if (!exist) return hex_arf;
			if (double.IsNaN(r)) return hex_arf;
			if (double.IsNaN(warn_r)) return hex_arf;
			if (double.IsNaN(fail_r)) return hex_arf;
			if (warn_r < r) hex_arf = OxyColor.Parse(color_warn_r);
			if (fail_r < r) hex_arf = OxyColor.Parse(color_fail_r);

			return hex_arf;

		}

		 static public OxyColor GetOxyColorV(bool exist, double v, double warn_v, string color_v, string color_warn_v)
		{
			OxyColor hex_arf = OxyColor.Parse(color_v);

			if (!exist) return hex_arf;
			if (double.IsNaN(v)) return hex_arf;
			if (double.IsNaN(warn_v)) return hex_arf;
			if (warn_v > v) hex_arf = OxyColor.Parse(color_warn_v);

			return hex_arf;

		}

		 static public OxyColor GetOxyColorT(string color_t)
		{
			OxyColor hex_arf = OxyColor.Parse(color_t);

			return hex_arf;
		}

		 /// <summary>
		 /// Accepts "#RRGGBB", "RRGGBB" or "0xRRGGBB" in any case and prefixes full alpha, so
		 /// "0x646496" becomes "#FF646496". Any other input, including empty or eight-digit codes,
		 /// returns false with an empty output.
		 /// </summary>
		 static public bool GetArgbColor(string hex_rgb, out string hex_argb)
		{
			bool bResult = false;
			hex_argb = "";

			if (string.IsNullOrEmpty(hex_rgb)) return bResult;

			if (Regex.IsMatch(hex_rgb, @"^[#][A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
			{
				hex_argb = Regex.Replace(hex_rgb, @"^#", "#FF", RegexOptions.IgnoreCase);
				bResult = true;
			}
			else if (Regex.IsMatch(hex_rgb, @"^[A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
			{
				hex_argb = "#FF" + hex_rgb;
				bResult = true;
			}
			else if (Regex.IsMatch(hex_rgb, @"^[0][X][A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
			{
				hex_argb = Regex.Replace(hex_rgb, @"^0[X]", "#FF", RegexOptions.IgnoreCase);
				bResult = true;
			}
			else
			{
				return bResult;
			}

			return bResult;


		}

		 static public bool GetColor(string hex_rgb, out Color color)
		{
			bool bResult = false;
			// On unrecognised input the method returns false and leaves color as White.
			color = Color.White;

			if (string.IsNullOrEmpty(hex_rgb)) return bResult;

			if (Regex.IsMatch(hex_rgb, @"^[#][A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
			{
				color = ColorTranslator.FromHtml(hex_rgb);
				bResult = true;
			}
			else if (Regex.IsMatch(hex_rgb, @"^[A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
			{
				// Each accepted form is rewritten to "#RRGGBB" before ColorTranslator.FromHtml
				// parses it.
				hex_rgb = "#" + hex_rgb;
				color = ColorTranslator.FromHtml(hex_rgb);
				bResult = true;
			}
			else if (Regex.IsMatch(hex_rgb, @"^[0][X][A-F0-9][A-Z0-9][A-F0-9][A-F0-9][A-F0-9][A-F0-9]$", RegexOptions.IgnoreCase))
			{
				hex_rgb = Regex.Replace(hex_rgb, @"^0[X]", "#", RegexOptions.IgnoreCase);
				color = ColorTranslator.FromHtml(hex_rgb);
				bResult = true;
			}
			else
			{
				return bResult;
			}

			return bResult;

		}

	}
}

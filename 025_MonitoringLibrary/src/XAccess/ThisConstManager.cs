/*
 * Static helpers: names for special groups, a mapping from list commands to data groups, and a
 * default color palette handed out in turn.
 */
using System;
using System.Collections.Generic;
using BRILAVEL.GENNECT.One.Common.Utilities;

namespace MonitoringLibrary.XAccess {
	public static class ThisConstManager {
		public static Dictionary<ESpecialGroup, string> mDicSpecialGroupName = new Dictionary<ESpecialGroup, string>() {
				{ ESpecialGroup.Root,                           @"root"                  },
				{ ESpecialGroup.Uncategorized,                  @"root\Uncategolized"    }
		};

		/// <summary>
		/// Uses the dictionary indexer, so any id other than Root or Uncategorized throws
		/// KeyNotFoundException.
		/// </summary>
		public static string GetSpecialGroupName(ESpecialGroup id) {
			return mDicSpecialGroupName[ id ];
        }

        /// <summary>
        /// Logging maps to Logging, Report to ReportLogging, and every other command to Unknown.
        /// </summary>
        public static EDataGroupDB ConvertListCommand2DataGroup(ECommand cmd) {
			EDataGroupDB retGroup = EDataGroupDB.Unknown;
			switch (cmd) {
				case ECommand.Logging:
					retGroup = EDataGroupDB.Logging;
					break;
				case ECommand.Report:
					retGroup = EDataGroupDB.ReportLogging;
					break;
			}
			return retGroup;
		}

		public class DefaultColorManager {
			/// <summary>
			/// Static, so all instances share one position, and creating any instance rewinds it to
			/// 0 for all of them.
			/// </summary>
			static int colorIndex;

			public DefaultColorManager() {
				colorIndex = 0;
			}

			/// <summary>
			/// Palette keys run 0 to 31, so the modulo wraps: the 33rd call after a reset returns
			/// key 0 again.
			/// </summary>
			public string GetDefaultColor() {
				string retColor = defaultColors[colorIndex % defaultColors.Count];
				colorIndex++;
				return retColor;
			}

			/// <summary>
			/// Takes the next palette entry and splits its six characters into three two-character
			/// parts; the FF defaults are always overwritten.
			/// </summary>
			public void GetDefaultColor(out string r, out string g, out string b) {
				r = @"FF";
				g = @"FF";
				b = @"FF";
				string str = GetDefaultColor();
				r = str.Substring(0, 2);
				g = str.Substring(2, 2);
				b = str.Substring(4, 2);
			}

			static readonly Dictionary<int, string> defaultColors = new Dictionary<int, string> {
				{ 0, @"385d8a".ToUpper() }, { 1, @"8c3836".ToUpper() }, { 2, @"71893f".ToUpper() }, { 3, @"5a4474".ToUpper() }, { 4, @"317c90".ToUpper() }, { 5, @"b66d31".ToUpper() },
				{ 6, @"3e6aa0".ToUpper() }, { 7, @"a23f3c".ToUpper() }, { 8, @"819e47".ToUpper() }, { 9, @"6c548a".ToUpper() }, { 10, @"3f92a9".ToUpper() }, { 11, @"d37f3a".ToUpper() },
				{ 12, @"4778b3".ToUpper() }, { 13, @"b64845".ToUpper() }, { 14, @"94b255".ToUpper() }, { 15, @"775b98".ToUpper() }, { 16, @"42a2bb".ToUpper() }, { 17, @"eb8b3d".ToUpper() }, 
				{ 18, @"7394c5".ToUpper() }, { 19, @"c87372".ToUpper() }, { 20, @"a9c379".ToUpper() }, { 21, @"907cac".ToUpper() }, { 22, @"6bb4ca".ToUpper() }, { 23, @"f8a56e".ToUpper() }, 
				{ 24, @"9cafd0".ToUpper() }, { 25, @"d29c9b".ToUpper() }, { 26, @"bccf9f".ToUpper() }, { 27, @"b3a8c4".ToUpper() }, { 28, @"a0cad9".ToUpper() }, { 29, @"f9be9e".ToUpper() }, 
				{ 30, @"bdc8dd".ToUpper() }, { 31, @"debdbc".ToUpper() }
			};
		}
	}
}

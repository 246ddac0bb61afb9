/*
 * Provides two comparers that sort strings and DateTime values in descending order by reversing
 * the arguments to CompareTo. Also adds a StringBuilder extension that strips trailing copies of
 * one character in place.
 */
using System;
using System.Collections.Generic;
using System.Collections.Concurrent;
using System.Text;
using System.Windows.Forms;
using PluginContract.Helper;
using MonitoringLibrary;
using MonitoringLibrary.XHelper;
using MonitoringLibrary.XAccess;
using MonitoringLibrary.FexXML;
using MonitoringLibrary.Extensions;
using BRILAVEL.GENNECT.CommunicationLib;
using BRILAVEL.GENNECT.Communication;
using BRILAVEL.GENNECT.One.Common.Model;
using BRILAVEL.GENNECT.One.Common.Utilities;
using Brilavel.SmartSite.MainObject;
using MonitoringLibrary.Properties;

namespace MonitoringLibrary.XController
{
    /// <summary>
    /// ソートルール
    /// </summary>
    public sealed class SortRule_String : IComparer<String>
    {
        /// <summary>
        /// 比較メソッド
        /// </summary>
        /// <param name="dt1"></param>
        /// <param name="dt2"></param>
        /// <returns></returns>
        public int Compare(String dt1, String dt2)
        {
            // The arguments are swapped, so larger strings sort first: "b" comes before "a". A
            // null dt2 throws NullReferenceException.
            return dt2.CompareTo(dt1);
        }
    }
    /// <summary>
    /// 　データの並び替えルール
    /// </summary>
    public sealed class SortRule_DateTime : IComparer<DateTime>
    {
        /// <summary>
        /// 比較メソッド
        /// </summary>
        /// <param name="dt1"></param>
        /// <param name="dt2"></param>
        /// <returns></returns>
        public int Compare(DateTime dt1, DateTime dt2)
        {
            // The arguments are swapped, so later dates sort first.
            return dt2.CompareTo(dt1);
        }
    }
}
namespace MonitoringLibrary.Extensions
{
    public static class Extensions
    {
        /// <summary>
        /// Removes trailing copies of the character from the end, changing and returning the same
        /// builder. For example, "1,2,,," with ',' becomes "1,2". If every character matches, the
        /// result is empty. A null or empty builder is returned unchanged.
        /// </summary>
        public static StringBuilder TrimEnd(this StringBuilder sb, char character)
        {
            if (sb == null || sb.Length == 0)
            {
                return sb;
            }

            for (int index = sb.Length - 1; index >= 0; index--)
            {
                if (index < sb.Length)
                {
                    if (sb[index].Equals(character))
                    {
                        sb.Remove(index, 1);
                    }
                    else
                    {
                        // Stops at the first non-matching character, so the same character
                        // elsewhere in the text is kept.
                        break;
                    }
                }
            }
            return sb;
        }

    }
}

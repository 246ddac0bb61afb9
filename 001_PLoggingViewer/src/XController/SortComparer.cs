/*
 * Comparers that order strings and DateTime values from largest to smallest by swapping the
 * arguments of CompareTo.
 */
namespace PLoggingViewer.XController
{
    using System;
    using System.Collections.Generic;

    #region Sort comparer used to sort the Key list of Dictionary<string,CommonHeader>
    /// <summary>
    /// 文字列のソートに使用
    /// </summary>
    public sealed class SortRule_String : System.Collections.Generic.IComparer<string>
    {
        public int Compare(string dt1, string dt2)
        {
            // Example: Compare("a", "b") returns "b".CompareTo("a"), which is positive, so "b"
            // sorts before "a".
            return dt2.CompareTo(dt1);
        }
    }

    /// <summary>
    /// DateTimeのソートに使用
    /// </summary>
    public sealed class SortRule_DateTime : System.Collections.Generic.IComparer<DateTime>
    {
        public int Compare(DateTime dt1, DateTime dt2)
        {
            return dt2.CompareTo(dt1);
        }
    }
    #endregion
}

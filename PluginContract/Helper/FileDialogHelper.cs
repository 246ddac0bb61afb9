/*
 * Turns a named file kind into a Windows Forms filter string and builds the suite's open and
 * folder dialogs. GetFilterTextList and GetFilterExtentionList return lists matched by index, and
 * BuildFilter pairs them into one filter string. The open-dialog methods put that string into a
 * new dialog and return it without showing it.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace PluginContract.Helper
{
    /// <summary>File kinds the suite's open dialogs filter on.</summary>
    public enum EFileDlgFilter
    {
        PCF,
        /// <summary>
        /// Has no case of its own in the two list methods, so it gets the default image list, as
        /// does any value cast from outside the enum.
        /// </summary>
        PictureFiles,
        LOGO_PNG_BMP_GIF,
    }

    /// <summary>Builds the suite's file and folder dialogs.</summary>
    public static class FileDialogHelper
    {
        /// <summary>Display texts of a filter (one per entry of GetFilterExtentionList).</summary>
        public static List<string> GetFilterTextList(EFileDlgFilter filter)
        {
            switch (filter)
            {
                case EFileDlgFilter.PCF:
                    // Matched by index with the PCF patterns: entry 0 goes with "*.hok" and entry
                    // 1 with "*.*", so both lists must keep the same length and order.
                    return new List<string> { "Threshold files (*.hok)", "All files (*.*)" };
                case EFileDlgFilter.LOGO_PNG_BMP_GIF:
                    return new List<string> { "Image files (*.png;*.bmp;*.gif)" };
                default:
                    return new List<string> { "Image files (*.png;*.jpg;*.jpeg;*.bmp;*.gif)" };
            }
        }

        /// <summary>Patterns of a filter, e.g. "*.png;*.bmp".</summary>
        public static List<string> GetFilterExtentionList(EFileDlgFilter filter)
        {
            switch (filter)
            {
                case EFileDlgFilter.PCF:
                    return new List<string> { "*.hok", "*.*" };
                case EFileDlgFilter.LOGO_PNG_BMP_GIF:
                    return new List<string> { "*.png;*.bmp;*.gif" };
                default:
                    return new List<string> { "*.png;*.jpg;*.jpeg;*.bmp;*.gif" };
            }
        }

        /// <summary>
        /// Pairs entry i of each list as "text|pattern" and joins the pairs with "|". The shorter
        /// list sets the count, so extra entries are dropped and a null list gives an empty filter.
        /// For PCF this gives "Threshold files (*.hok)|*.hok|All files (*.*)|*.*".
        /// </summary>
        private static string BuildFilter(List<string> texts, List<string> exts)
        {
            int n = System.Math.Min(texts?.Count ?? 0, exts?.Count ?? 0);
            return string.Join("|", Enumerable.Range(0, n).Select(i => texts[i] + "|" + exts[i]));
        }

        /// <summary>An open dialog choosing several files.</summary>
        public static OpenFileDialog GetOpenFileDialog(string initDir, string title, List<string> filterTexts, List<string> filterExts)
        {
            // The multi-select dialog always opens on the first filter.
            var dlg = GetOpenFileDialogSingle(initDir, title, filterTexts, filterExts, 0);
            dlg.Multiselect = true;
            return dlg;
        }

        /// <summary>An open dialog choosing one file; filterIndex is 0-based.</summary>
        public static OpenFileDialog GetOpenFileDialogSingle(string initDir, string title, List<string> filterTexts, List<string> filterExts, int filterIndex)
        {
            // The dialog's FilterIndex counts from 1, so a filterIndex of 0 becomes 1. A null
            // directory or title becomes an empty string.
            return new OpenFileDialog
            {
                InitialDirectory = initDir ?? "",
                Title = title ?? "",
                Filter = BuildFilter(filterTexts, filterExts),
                FilterIndex = filterIndex + 1,
                Multiselect = false,
                CheckFileExists = true,
                RestoreDirectory = true,
            };
        }

        public static FolderBrowserDialog GetFolderBrowserDialog(string initDir, string title)
        {
            return new FolderBrowserDialog
            {
                SelectedPath = initDir ?? "",
                Description = title ?? "",
            };
        }
    }
}

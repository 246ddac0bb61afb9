/*
 * Text column whose template is a tag-text cell, so rows created from it draw their values with
 * the tag image set here.
 */
using System;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Drawing;

namespace MonitoringLibrary.XComponents
{
    public class DataGridViewTagtextColumn : DataGridViewWatermarkColumn
    {
        public DataGridViewTagtextColumn() : base()
        {
            this.CellTemplate = new DataGridViewTagtextCell();
        }

        /// <summary>
        /// セルデフォルトのタグ画像です。
        /// </summary>
        public Image TagImage
        {
            get
            {
                if (this.CellTemplate == null)
                {
                    throw new InvalidOperationException("DataGridViewTagtextCell is required as CellTemplate");
                }
                else
                {
                    return ((DataGridViewTagtextCell)this.CellTemplate).TagImage;
                }
            }
            set
            {
                // Only the template changes. Cells already in rows keep their own TagImage, and
                // only rows created afterwards copy the new one.
                if (this.TagImage != value)
                {
                    ((DataGridViewTagtextCell)this.CellTemplate).TagImage = value;
                }
            }
        }
    }
}

// Stand-in for ImageViewerEx.ExViewer (image preview control): shows the image given, scaled to fit.
using System.Drawing;
using System.Windows.Forms;

namespace ImageViewerEx
{
    public class ExViewer : UserControl
    {
        private readonly PictureBox mPicture = new PictureBox { Dock = DockStyle.Fill, SizeMode = PictureBoxSizeMode.Zoom };

        public ExViewer()
        {
            Controls.Add(mPicture);
        }

        public Image Image
        {
            get { return mPicture.Image; }
            set { mPicture.Image = value; }
        }

        public bool GifAnimation { get; set; }
        public double GifFPS { get; set; }
        public Color MenuColor { get; set; }
        public Color MenuPanelColor { get; set; }
        public int Rotation { get; set; }
        public bool Scrollbars { get; set; }
        public double Zoom { get; set; }

        public void Clear()
        {
            mPicture.Image = null;
        }
    }
}

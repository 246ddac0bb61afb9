// Stand-in for the RipsWare image button controls (ImageButton.RipsWare.Controls.Base.Button):
// a button that shows its normal, hover or pressed image as its background.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ImageButton.RipsWare.Controls.Base.Button
{
    public class RipsWareButtonBase : System.Windows.Forms.Button
    {
    }

    public class RipsWareImageButtonBase : RipsWareButtonBase
    {
        public delegate void NormalImageChangedEventHandler(object sender, EventArgs e);

        public event NormalImageChangedEventHandler NormalImageChanged;

        private Image mNormalImage;
        private bool mHover;
        private bool mPressed;

        public RipsWareImageButtonBase()
        {
            BackgroundImageLayout = ImageLayout.Stretch;
        }

        public Image NormalImage
        {
            get { return mNormalImage; }
            set
            {
                mNormalImage = value;
                UpdateImage();
                if (NormalImageChanged != null) NormalImageChanged(this, EventArgs.Empty);
            }
        }

        public Image HoverImage { get; set; }
        public Image PressedImage { get; set; }
        public Image ActiveImage { get; set; }

        protected override void OnMouseEnter(EventArgs e) { mHover = true; UpdateImage(); base.OnMouseEnter(e); }
        protected override void OnMouseLeave(EventArgs e) { mHover = false; UpdateImage(); base.OnMouseLeave(e); }
        protected override void OnMouseDown(MouseEventArgs e) { mPressed = true; UpdateImage(); base.OnMouseDown(e); }
        protected override void OnMouseUp(MouseEventArgs e) { mPressed = false; UpdateImage(); base.OnMouseUp(e); }

        private void UpdateImage()
        {
            BackgroundImage = (mPressed && PressedImage != null) ? PressedImage
                            : (mHover && HoverImage != null) ? HoverImage : mNormalImage;
        }
    }
}

/*
 * Stand-in for CSI_ImageControl.ImageControl, which no registry serves: an image viewer with only the members that
 * 001_NovelReader sets. It draws Image (InitialImage while there is none) at ZoomFactor from the image point Origin,
 * or stretched over the control with StretchImageToFit; with PanMode a drag with PanButton moves the view, with
 * ZoomOnMouseWheel the wheel zooms, and with ScrollbarsVisible scroll bars show where the image overflows.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace CSI_ImageControl
{
    public class ImageControl : Control
    {
        private readonly HScrollBar hScroll = new HScrollBar { Dock = DockStyle.Bottom, Visible = false };
        private readonly VScrollBar vScroll = new VScrollBar { Dock = DockStyle.Right, Visible = false };
        private Image image, initialImage;
        private Point origin;
        private double zoomFactor = 1;
        private bool scrollbarsVisible, stretchImageToFit, updating;
        private Point dragStart;
        private Point dragOrigin;
        private bool dragging;

        public ImageControl()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            Controls.Add(hScroll);
            Controls.Add(vScroll);
            hScroll.Scroll += (s, e) => { if (!updating) Origin = new Point((int)(hScroll.Value / zoomFactor), origin.Y); };
            vScroll.Scroll += (s, e) => { if (!updating) Origin = new Point(origin.X, (int)(vScroll.Value / zoomFactor)); };
            PanButton = MouseButtons.Left;
        }

        public Image Image { get { return image; } set { image = value; Origin = origin; } }
        public Image InitialImage { get { return initialImage; } set { initialImage = value; Invalidate(); } }
        public MouseButtons PanButton { get; set; }
        public bool PanMode { get; set; }
        public bool ZoomOnMouseWheel { get; set; }
        public bool StretchImageToFit { get { return stretchImageToFit; } set { stretchImageToFit = value; Origin = origin; } }
        public bool ScrollbarsVisible { get { return scrollbarsVisible; } set { scrollbarsVisible = value; Origin = origin; } }

        public double ZoomFactor
        {
            get { return zoomFactor; }
            set { if (value > 0) zoomFactor = value; Origin = origin; }
        }

        /// <summary>The image point shown at the view's top left corner; kept where the image still fills the view.</summary>
        public Point Origin
        {
            get { return origin; }
            set
            {
                Image shown = Shown;
                Size view = ViewSize;
                if (shown == null || stretchImageToFit) origin = Point.Empty;
                else
                    origin = new Point(Clamp(value.X, shown.Width - (int)(view.Width / zoomFactor)), Clamp(value.Y, shown.Height - (int)(view.Height / zoomFactor)));
                UpdateScrollBars();
                Invalidate();
            }
        }

        private Image Shown { get { return image ?? initialImage; } }

        private Size ViewSize
        {
            get { return new Size(ClientSize.Width - (vScroll.Visible ? vScroll.Width : 0), ClientSize.Height - (hScroll.Visible ? hScroll.Height : 0)); }
        }

        private static int Clamp(int value, int max) { return Math.Max(0, Math.Min(value, Math.Max(0, max))); }

        private void UpdateScrollBars()
        {
            Image shown = Shown;
            bool show = scrollbarsVisible && shown != null && !stretchImageToFit;
            Size zoomed = show ? new Size((int)(shown.Width * zoomFactor), (int)(shown.Height * zoomFactor)) : Size.Empty;
            updating = true;
            hScroll.Visible = show && zoomed.Width > ClientSize.Width;
            vScroll.Visible = show && zoomed.Height > ClientSize.Height;
            Size view = ViewSize;
            if (hScroll.Visible) SetBar(hScroll, zoomed.Width, view.Width, (int)(origin.X * zoomFactor));
            if (vScroll.Visible) SetBar(vScroll, zoomed.Height, view.Height, (int)(origin.Y * zoomFactor));
            updating = false;
        }

        private static void SetBar(ScrollBar bar, int total, int view, int value)
        {
            bar.Minimum = 0;
            bar.Maximum = Math.Max(0, total - 1);
            bar.LargeChange = Math.Max(1, view);
            bar.SmallChange = Math.Max(1, view / 10);
            bar.Value = Math.Max(0, Math.Min(value, Math.Max(0, total - view)));
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Origin = origin;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Image shown = Shown;
            if (shown == null) return;
            Size view = ViewSize;
            if (stretchImageToFit)
                e.Graphics.DrawImage(shown, new Rectangle(Point.Empty, view));
            else
                e.Graphics.DrawImage(shown, new Rectangle((int)(-origin.X * zoomFactor), (int)(-origin.Y * zoomFactor),
                    (int)(shown.Width * zoomFactor), (int)(shown.Height * zoomFactor)));
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (!PanMode || e.Button != PanButton) return;
            dragging = true;
            dragStart = e.Location;
            dragOrigin = origin;
            Cursor = Cursors.Hand;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (dragging)
                Origin = new Point(dragOrigin.X - (int)((e.X - dragStart.X) / zoomFactor), dragOrigin.Y - (int)((e.Y - dragStart.Y) / zoomFactor));
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!dragging) return;
            dragging = false;
            Cursor = Cursors.Default;
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (ZoomOnMouseWheel) ZoomFactor = e.Delta > 0 ? zoomFactor * 1.25 : zoomFactor / 1.25;
        }
    }
}

/*
 * Stand-in for the BSE.Windows.Forms progress bars, splitter and colour table, which no registry serves; only the
 * members that 001_NovelReader sets or calls. ProgressBar fills the part Value takes of Minimum..Maximum with
 * ValueColor over BackgroundColor and writes its Text across; ToolStripProgressBar hosts one in a tool strip.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BSE.Windows.Forms
{
    public class ProgressBar : Control
    {
        private int value, minimum, maximum = 100;
        private Color backgroundColor = SystemColors.Control, borderColor = SystemColors.ControlDark, valueColor = SystemColors.Highlight;

        public ProgressBar()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
        }

        public int Value { get { return value; } set { this.value = value; Invalidate(); } }
        public int Minimum { get { return minimum; } set { minimum = value; Invalidate(); } }
        public int Maximum { get { return maximum; } set { maximum = value; Invalidate(); } }
        public Color BackgroundColor { get { return backgroundColor; } set { backgroundColor = value; Invalidate(); } }
        public Color BorderColor { get { return borderColor; } set { borderColor = value; Invalidate(); } }
        public Color ValueColor { get { return valueColor; } set { valueColor = value; Invalidate(); } }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Rectangle r = ClientRectangle;
            if (r.Width <= 0 || r.Height <= 0) return;
            double part = maximum > minimum ? Math.Min(1, Math.Max(0, (double)(value - minimum) / (maximum - minimum))) : 0;
            using (Brush back = new SolidBrush(backgroundColor)) e.Graphics.FillRectangle(back, r);
            using (Brush fill = new SolidBrush(valueColor)) e.Graphics.FillRectangle(fill, 0, 0, (int)(r.Width * part), r.Height);
            using (Pen border = new Pen(borderColor)) e.Graphics.DrawRectangle(border, 0, 0, r.Width - 1, r.Height - 1);
            TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
        }
    }

    /// <summary>A ProgressBar in a tool strip; Text, Font and the colours go to the bar.</summary>
    public class ToolStripProgressBar : ToolStripControlHost
    {
        public ToolStripProgressBar() : base(new ProgressBar())
        {
            Bar.Click += (s, e) => OnClick(e);
        }

        private ProgressBar Bar { get { return (ProgressBar)Control; } }

        public int Value { get { return Bar.Value; } set { Bar.Value = value; } }
        public int Maximum { get { return Bar.Maximum; } set { Bar.Maximum = value; } }
        public Color BackgroundColor { get { return Bar.BackgroundColor; } set { Bar.BackgroundColor = value; } }
        public Color ValueColor { get { return Bar.ValueColor; } set { Bar.ValueColor = value; } }
    }

    public class Splitter : System.Windows.Forms.Splitter
    {
        public Splitter() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); }
    }

    public class ProfessionalColorTable : System.Windows.Forms.ProfessionalColorTable { }
}

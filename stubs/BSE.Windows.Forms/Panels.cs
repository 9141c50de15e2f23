/*
 * Stand-in for the BSE.Windows.Forms panel controls (Panel, XPanderPanelList, XPanderPanel), which no registry
 * serves. Only the members that 001_NovelReader sets or calls are here. A panel draws a caption (text, image,
 * gradient from CustomColors) over its content; the content area lies below the caption, so docked children sit
 * under it. A Panel with ShowExpandIcon collapses to its caption through the icon (sideways when docked left or
 * right); an XPanderPanel collapses or expands when its caption is clicked, and an XPanderPanelList stacks its
 * XPanderPanels, one expanded at a time, the expanded one taking the room the collapsed captions leave.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;

namespace BSE.Windows.Forms
{
    public enum PanelStyle { Default, Office2007 }

    public enum CaptionStyle { Normal, Flat }

    /// <summary>The colours a panel draws with; an Empty colour falls back to another one.</summary>
    public class PanelColors
    {
        public Color BackColor { get; set; }
        public Color BorderColor { get; set; }
        public Color InnerBorderColor { get; set; }
        public Color CaptionCloseIcon { get; set; }
        public Color CaptionExpandIcon { get; set; }
        public Color CaptionText { get; set; }
        public Color CaptionSelectedText { get; set; }
        public Color CollapsedCaptionText { get; set; }
        public Color CaptionGradientBegin { get; set; }
        public Color CaptionGradientMiddle { get; set; }
        public Color CaptionGradientEnd { get; set; }
        public Color CaptionSelectedGradientBegin { get; set; }
        public Color CaptionSelectedGradientMiddle { get; set; }
        public Color CaptionSelectedGradientEnd { get; set; }
        public Color CaptionPressedGradientBegin { get; set; }
        public Color CaptionPressedGradientMiddle { get; set; }
        public Color CaptionPressedGradientEnd { get; set; }
        public Color CaptionCheckedGradientBegin { get; set; }
        public Color CaptionCheckedGradientMiddle { get; set; }
        public Color CaptionCheckedGradientEnd { get; set; }
        public Color FlatCaptionGradientBegin { get; set; }
        public Color FlatCaptionGradientEnd { get; set; }
        public Color ContentGradientBegin { get; set; }
        public Color ContentGradientEnd { get; set; }

        internal void CopyTo(PanelColors other)
        {
            foreach (var p in typeof(PanelColors).GetProperties()) p.SetValue(other, p.GetValue(this, null), null);
        }
    }

    /// <summary>What Panel and XPanderPanel share: the caption, the colours and collapsing to the caption.</summary>
    public abstract class BasePanel : System.Windows.Forms.Panel
    {
        private readonly ToolTip toolTip = new ToolTip();
        private readonly List<Control> hiddenChildren = new List<Control>();
        private Font captionFont;
        private int captionHeight = 25;
        private Image image;
        private bool expand;
        private Size expandedSize;
        private bool hover, pressed;

        protected BasePanel(bool expanded)
        {
            expand = expanded;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw
                | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            CustomColors = new PanelColors();
            LinearGradientMode = LinearGradientMode.Vertical;
        }

        public Font CaptionFont { get { return captionFont ?? Font; } set { captionFont = value; Invalidate(); } }
        public int CaptionHeight { get { return captionHeight; } set { captionHeight = value; PerformLayout(); Invalidate(); } }
        public Image Image { get { return image; } set { image = value; Invalidate(); } }
        public PanelStyle PanelStyle { get; set; }
        public PanelColors CustomColors { get; private set; }
        public LinearGradientMode LinearGradientMode { get; set; }
        /// <summary>
        /// This stub keeps the close-icon tooltip text but draws no close icon and shows no tooltip
        /// for one, unlike BSE.Windows.Forms, whose panels can show a close icon in the caption.
        /// </summary>
        public string ToolTipTextCloseIcon { get; set; }
        public string ToolTipTextExpandIconPanelCollapsed { get; set; }
        public string ToolTipTextExpandIconPanelExpanded { get; set; }

        public bool Expand
        {
            get { return expand; }
            set
            {
                if (expand == value) return;
                expand = value;
                ShowChildren(value);
                OnExpandChanged();
                Invalidate();
            }
        }

        /// <summary>The content area: below the caption, inside the one-pixel border.</summary>
        public override Rectangle DisplayRectangle
        {
            get { return new Rectangle(1, captionHeight, Math.Max(0, Width - 2), Math.Max(0, Height - captionHeight - 1)); }
        }

        /// <summary>True when the panel is collapsed sideways, its caption then running down its height.</summary>
        protected bool CollapsedSideways { get { return !expand && (Dock == DockStyle.Left || Dock == DockStyle.Right); } }

        protected Rectangle CaptionRectangle
        {
            get { return CollapsedSideways ? new Rectangle(0, 0, Width, Height) : new Rectangle(0, 0, Width, captionHeight); }
        }

        /// <summary>Where a click toggles Expand; empty when nothing does.</summary>
        protected virtual Rectangle ExpandArea { get { return Rectangle.Empty; } }

        protected virtual bool ShowIcon { get { return false; } }

        protected virtual CaptionStyle CurrentCaptionStyle { get { return CaptionStyle.Normal; } }

        protected virtual bool GlossyCaption { get { return PanelStyle == PanelStyle.Office2007; } }

        /// <summary>Collapses to the caption or gives back the size held before; a list overrides this.</summary>
        protected virtual void OnExpandChanged()
        {
            if (!expand)
            {
                expandedSize = Size;
                if (CollapsedSideways) Width = captionHeight; else Height = captionHeight;
            }
            else if (!expandedSize.IsEmpty)
            {
                if (Dock == DockStyle.Left || Dock == DockStyle.Right) Width = expandedSize.Width; else Height = expandedSize.Height;
            }
        }

        /// <summary>Children are hidden while collapsed, and those it hid come back on expanding.</summary>
        private void ShowChildren(bool show)
        {
            if (!show)
            {
                foreach (Control c in Controls.Cast<Control>().Where(c => c.Visible).ToList()) { hiddenChildren.Add(c); c.Visible = false; }
                return;
            }
            foreach (Control c in hiddenChildren) c.Visible = true;
            hiddenChildren.Clear();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            bool over = ExpandArea.Contains(e.Location);
            if (over != hover) { hover = over; Invalidate(); }
            string tip = over ? (expand ? ToolTipTextExpandIconPanelExpanded : ToolTipTextExpandIconPanelCollapsed) : null;
            if (toolTip.GetToolTip(this) != (tip ?? "")) toolTip.SetToolTip(this, tip);
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            hover = pressed = false;
            Invalidate();
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button == MouseButtons.Left && ExpandArea.Contains(e.Location)) { pressed = true; Invalidate(); }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!pressed) return;
            pressed = false;
            Invalidate();
            if (ExpandArea.Contains(e.Location)) Expand = !Expand;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            PanelColors c = CustomColors;
            Graphics g = e.Graphics;
            PaintContent(g);
            Rectangle caption = CaptionRectangle;
            if (CurrentCaptionStyle == CaptionStyle.Flat)
                FillGradient(g, caption, c.FlatCaptionGradientBegin, Color.Empty, c.FlatCaptionGradientEnd, false);
            else if (pressed)
                FillGradient(g, caption, c.CaptionPressedGradientBegin, c.CaptionPressedGradientMiddle, c.CaptionPressedGradientEnd, GlossyCaption);
            else if (hover)
                FillGradient(g, caption, c.CaptionSelectedGradientBegin, c.CaptionSelectedGradientMiddle, c.CaptionSelectedGradientEnd, GlossyCaption);
            else if (expand && !c.CaptionCheckedGradientBegin.IsEmpty)
                FillGradient(g, caption, c.CaptionCheckedGradientBegin, c.CaptionCheckedGradientMiddle, c.CaptionCheckedGradientEnd, GlossyCaption);
            else
                FillGradient(g, caption, c.CaptionGradientBegin, c.CaptionGradientMiddle, c.CaptionGradientEnd, GlossyCaption);
            PaintCaptionText(g, caption);
            if (ShowIcon) PaintExpandIcon(g, ExpandArea);
            if (!c.InnerBorderColor.IsEmpty && !CollapsedSideways)
                using (Pen pen = new Pen(c.InnerBorderColor)) g.DrawLine(pen, 1, 1, Width - 2, 1);
            if (!c.BorderColor.IsEmpty)
                using (Pen pen = new Pen(c.BorderColor))
                {
                    g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
                    if (!CollapsedSideways) g.DrawLine(pen, 0, captionHeight - 1, Width - 1, captionHeight - 1);
                }
        }

        protected virtual void PaintContent(Graphics g) { }

        private void PaintCaptionText(Graphics g, Rectangle caption)
        {
            PanelColors c = CustomColors;
            Color text = hover && !c.CaptionSelectedText.IsEmpty ? c.CaptionSelectedText
                : !expand && !c.CollapsedCaptionText.IsEmpty ? c.CollapsedCaptionText
                : c.CaptionText.IsEmpty ? ForeColor : c.CaptionText;
            if (CollapsedSideways)
            {
                GraphicsState state = g.Save();
                g.TranslateTransform(caption.Width, captionHeight + 4);
                g.RotateTransform(90);
                using (Brush brush = new SolidBrush(text)) g.DrawString(Text, CaptionFont, brush, 0, (caption.Width - CaptionFont.Height) / 2f);
                g.Restore(state);
                return;
            }
            int left = 4;
            if (image != null)
            {
                int size = Math.Min(16, captionHeight - 4);
                g.DrawImage(image, new Rectangle(left, (captionHeight - size) / 2, size, size));
                left += size + 4;
            }
            int right = ShowIcon ? ExpandArea.Left : Width - 4;
            Rectangle textArea = new Rectangle(left, 0, Math.Max(0, right - left), captionHeight);
            TextRenderer.DrawText(g, Text, CaptionFont, textArea, text,
                TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.SingleLine);
        }

        /// <summary>A chevron pointing the way the panel will go: up or left to collapse, down or right to expand.</summary>
        private void PaintExpandIcon(Graphics g, Rectangle area)
        {
            Color color = CustomColors.CaptionExpandIcon.IsEmpty ? ForeColor : CustomColors.CaptionExpandIcon;
            int cx = area.Left + area.Width / 2, cy = area.Top + area.Height / 2;
            bool sideways = Dock == DockStyle.Left || Dock == DockStyle.Right;
            int d = expand ? -1 : 1;
            Point[] chevron = sideways
                ? new[] { new Point(cx - 2 * d, cy - 4), new Point(cx + 2 * d, cy), new Point(cx - 2 * d, cy + 4) }
                : new[] { new Point(cx - 4, cy - 2 * d), new Point(cx, cy + 2 * d), new Point(cx + 4, cy - 2 * d) };
            using (Pen pen = new Pen(color, 2)) g.DrawLines(pen, chevron);
        }

        /// <summary>Fills with begin→end, or begin→middle→end in two halves when glossy; Empty colours fall back.</summary>
        protected void FillGradient(Graphics g, Rectangle r, Color begin, Color middle, Color end, bool glossy)
        {
            if (r.Width <= 0 || r.Height <= 0) return;
            if (begin.IsEmpty) begin = end.IsEmpty ? BackColor : end;
            if (end.IsEmpty) end = begin;
            if (middle.IsEmpty) middle = Color.FromArgb((begin.A + end.A) / 2, (begin.R + end.R) / 2, (begin.G + end.G) / 2, (begin.B + end.B) / 2);
            using (LinearGradientBrush brush = new LinearGradientBrush(r, begin, end, LinearGradientMode))
            {
                if (glossy)
                    brush.InterpolationColors = new ColorBlend { Colors = new[] { begin, middle, middle, end }, Positions = new[] { 0f, 0.5f, 0.5f, 1f } };
                g.FillRectangle(brush, r);
            }
        }
    }

    /// <summary>A captioned container; with ShowExpandIcon its caption holds an icon that collapses it.</summary>
    public class Panel : BasePanel
    {
        private System.Windows.Forms.Splitter associatedSplitter;

        public Panel() : base(true) { }

        /// <summary>Hidden while the panel is collapsed.</summary>
        public System.Windows.Forms.Splitter AssociatedSplitter
        {
            get { return associatedSplitter; }
            set { associatedSplitter = value; if (value != null) value.Visible = Expand; }
        }

        public bool ShowExpandIcon { get; set; }

        /// <summary>False: the content is filled with the ContentGradient colours; true: the parent shows through.</summary>
        public bool ShowTransparentBackground { get; set; }

        /// <summary>XPanderPanels inside draw their captions with the glossy (Office 2007) gradient.</summary>
        public bool ShowXPanderPanelProfessionalStyle { get; set; }

        protected override bool ShowIcon { get { return ShowExpandIcon; } }

        protected override Rectangle ExpandArea
        {
            get
            {
                if (!ShowExpandIcon) return Rectangle.Empty;
                int size = Math.Min(CaptionHeight, 20);
                return CollapsedSideways ? new Rectangle((Width - size) / 2, Height - size - 2, size, size)
                    : new Rectangle(Width - size - 2, (CaptionHeight - size) / 2, size, size);
            }
        }

        protected override void OnExpandChanged()
        {
            base.OnExpandChanged();
            if (associatedSplitter != null) associatedSplitter.Visible = Expand;
        }

        protected override void PaintContent(Graphics g)
        {
            if (!ShowTransparentBackground)
                FillGradient(g, ClientRectangle, CustomColors.ContentGradientBegin, Color.Empty, CustomColors.ContentGradientEnd, false);
        }
    }

    /// <summary>A captioned panel of an XPanderPanelList; a click on the caption expands or collapses it.</summary>
    public class XPanderPanel : BasePanel
    {
        public XPanderPanel() : base(false) { }

        private XPanderPanelList List { get { return Parent as XPanderPanelList; } }

        protected override Rectangle ExpandArea { get { return new Rectangle(0, 0, Width, CaptionHeight); } }

        protected override CaptionStyle CurrentCaptionStyle { get { return List == null ? CaptionStyle.Normal : List.CaptionStyle; } }

        protected override bool GlossyCaption
        {
            get
            {
                Panel outer = List == null ? null : List.Parent as Panel;
                return base.GlossyCaption || (List != null && List.PanelStyle == PanelStyle.Office2007) || (outer != null && outer.ShowXPanderPanelProfessionalStyle);
            }
        }

        protected override void OnExpandChanged()
        {
            if (List == null) base.OnExpandChanged(); else List.PanelExpanded(this);
        }

        protected override void PaintContent(Graphics g)
        {
            if (!CustomColors.BackColor.IsEmpty)
                using (Brush brush = new SolidBrush(CustomColors.BackColor)) g.FillRectangle(brush, DisplayRectangle);
        }
    }

    /// <summary>Stacks its XPanderPanels top down: collapsed ones show their caption, the expanded one the rest.</summary>
    public class XPanderPanelList : System.Windows.Forms.Panel
    {
        private PanelColors panelColors;

        public XPanderPanelList()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public CaptionStyle CaptionStyle { get; set; }
        public PanelStyle PanelStyle { get; set; }

        /// <summary>The colour the background runs to from BackColor, top to bottom; Empty: plain BackColor.</summary>
        public Color GradientBackground { get; set; }

        /// <summary>When set, copied into each panel's CustomColors.</summary>
        public PanelColors PanelColors
        {
            get { return panelColors; }
            set { panelColors = value; foreach (XPanderPanel p in Panels) ApplyColors(p); Invalidate(true); }
        }

        private IEnumerable<XPanderPanel> Panels { get { return Controls.OfType<XPanderPanel>(); } }

        private void ApplyColors(XPanderPanel panel) { if (panelColors != null) panelColors.CopyTo(panel.CustomColors); }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            XPanderPanel panel = e.Control as XPanderPanel;
            if (panel == null) return;
            ApplyColors(panel);
            if (panel.Expand) PanelExpanded(panel);
        }

        /// <summary>Keeps one panel expanded at a time: expanding one collapses the others.</summary>
        internal void PanelExpanded(XPanderPanel panel)
        {
            if (panel.Expand)
                foreach (XPanderPanel other in Panels.Where(p => p != panel && p.Expand).ToList()) other.Expand = false;
            PerformLayout();
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            List<XPanderPanel> panels = Panels.ToList();
            int expanded = panels.Count(p => p.Expand);
            int spare = Math.Max(0, ClientSize.Height - panels.Where(p => !p.Expand).Sum(p => p.CaptionHeight));
            int top = 0;
            foreach (XPanderPanel p in panels)
            {
                int height = p.Expand ? Math.Max(p.CaptionHeight, spare / expanded) : p.CaptionHeight;
                p.SetBounds(0, top, ClientSize.Width, height);
                top += height;
            }
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (GradientBackground.IsEmpty || ClientRectangle.Height <= 0) { base.OnPaintBackground(e); return; }
            using (LinearGradientBrush brush = new LinearGradientBrush(ClientRectangle, BackColor, GradientBackground, LinearGradientMode.Vertical))
                e.Graphics.FillRectangle(brush, ClientRectangle);
        }
    }
}

/*
 * Stand-in for Office2007Renderer.Office2007Renderer, which no registry serves: a tool strip renderer that paints
 * menus and tool strips in light blue gradients, through the framework's professional renderer and a colour table
 * of its own. 001_NovelReader only constructs it and sets it as ToolStripManager.Renderer.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Office2007Renderer
{
    public class Office2007Renderer : ToolStripProfessionalRenderer
    {
        public Office2007Renderer() : base(new BlueColors()) { RoundedEdges = true; }

        private class BlueColors : ProfessionalColorTable
        {
            private static readonly Color Light = Color.FromArgb(227, 239, 255), Middle = Color.FromArgb(199, 220, 248),
                Dark = Color.FromArgb(173, 201, 239), Edge = Color.FromArgb(111, 157, 217),
                HotLight = Color.FromArgb(255, 244, 204), Hot = Color.FromArgb(255, 214, 154), Pressed = Color.FromArgb(252, 180, 100);

            public override Color ToolStripGradientBegin { get { return Light; } }
            public override Color ToolStripGradientMiddle { get { return Middle; } }
            public override Color ToolStripGradientEnd { get { return Dark; } }
            public override Color ToolStripBorder { get { return Edge; } }
            public override Color MenuStripGradientBegin { get { return Middle; } }
            public override Color MenuStripGradientEnd { get { return Light; } }
            public override Color StatusStripGradientBegin { get { return Middle; } }
            public override Color StatusStripGradientEnd { get { return Dark; } }
            public override Color ToolStripDropDownBackground { get { return Color.FromArgb(250, 250, 250); } }
            public override Color ImageMarginGradientBegin { get { return Light; } }
            public override Color ImageMarginGradientMiddle { get { return Light; } }
            public override Color ImageMarginGradientEnd { get { return Middle; } }
            public override Color MenuBorder { get { return Edge; } }
            public override Color MenuItemBorder { get { return Hot; } }
            public override Color MenuItemSelected { get { return HotLight; } }
            public override Color MenuItemSelectedGradientBegin { get { return HotLight; } }
            public override Color MenuItemSelectedGradientEnd { get { return Hot; } }
            public override Color MenuItemPressedGradientBegin { get { return Light; } }
            public override Color MenuItemPressedGradientEnd { get { return Middle; } }
            public override Color ButtonSelectedBorder { get { return Hot; } }
            public override Color ButtonSelectedGradientBegin { get { return HotLight; } }
            public override Color ButtonSelectedGradientMiddle { get { return HotLight; } }
            public override Color ButtonSelectedGradientEnd { get { return Hot; } }
            public override Color ButtonPressedGradientBegin { get { return Hot; } }
            public override Color ButtonPressedGradientMiddle { get { return Pressed; } }
            public override Color ButtonPressedGradientEnd { get { return Hot; } }
            public override Color ButtonCheckedGradientBegin { get { return Hot; } }
            public override Color ButtonCheckedGradientEnd { get { return HotLight; } }
            public override Color SeparatorDark { get { return Edge; } }
            public override Color SeparatorLight { get { return Color.White; } }
            public override Color GripDark { get { return Edge; } }
            public override Color GripLight { get { return Color.White; } }
        }
    }
}

/*
 * Stand-in for VS2005Extender.VS2005Style.Extender, which no registry serves: it skins a DockPanel (the stand-in in
 * stubs/WeifenLuo.WinFormsUI) with a colour schema. Only what 001_NovelReader calls: SetSchema(panel, Schema.Blue),
 * which gives the panel the blue schema's background.
 */
using System.Drawing;
using WeifenLuo.WinFormsUI;

namespace VS2005Extender.VS2005Style
{
    public static class Extender
    {
        public enum Schema { Blue }

        public static void SetSchema(DockPanel dockPanel, Schema schema)
        {
            dockPanel.BackColor = Color.FromArgb(191, 219, 255);
        }
    }
}

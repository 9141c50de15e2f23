/*
 * Stand-in for PropertyGridEx.CustomColorScheme, which no registry serves: a professional colour table for a tool
 * strip renderer. 001_NovelReader only constructs it (frmMain's oDefaultRenderer, never used), so it keeps the
 * framework's professional colours.
 */
using System.Windows.Forms;

namespace PropertyGridEx
{
    public class CustomColorScheme : ProfessionalColorTable { }
}

/*
 * The manage tab's folder tree. mainGUI uses only TreeView's own members on it (ImageList, Nodes,
 * SelectedNode, AfterSelect, DoubleClick).
 */
using System.Windows.Forms;

namespace SkyDriveManager
{
    class myTreeView : TreeView
    {
    }
}

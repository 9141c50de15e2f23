/*
 * baseHttpAbstract imports SkyDriveManager.generalComponents, and mainGUI's file list handler casts
 * its sender to generalComponents.myListView, which inside namespace SkyDriveManager means this
 * type. It is the shared myListView under that name; the designer makes myListView7 one of these.
 */
namespace SkyDriveManager.generalComponents
{
    class myListView : global::generalComponents.myListView
    {
    }
}

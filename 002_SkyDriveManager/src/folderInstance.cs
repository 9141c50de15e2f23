/*
 * One remote folder of the manage tab's tree: its name, its browse URL and the tree index kept in
 * InstanceID. FolderState picks a top-level node's icon: 0 root, 1 holds files, 2 holds folders,
 * any other value an ordinary folder.
 */
namespace SkyDriveManager
{
    /// <summary>
    /// 文件夹实例
    /// </summary>
    class folderInstance
    {
        int instanceID;
        string name;
        string url;
        int folderState;

        public folderInstance(string _name, string _url)
        {
            name = _name;
            url = _url;
        }

        public int InstanceID
        {
            get { return instanceID; }
            set { instanceID = value; }
        }

        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public string Url
        {
            get { return url; }
            set { url = value; }
        }

        public int FolderState
        {
            get { return folderState; }
            set { folderState = value; }
        }
    }
}

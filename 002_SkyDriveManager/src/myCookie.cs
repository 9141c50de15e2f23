/*
 * One cookie as the workers keep it: name, value and the domain it was set for (empty when the
 * reply named none). baseHttpAbstract builds, updates and sends these; accountInstance.MySession
 * holds an account's list of them after sign-in.
 */
namespace SkyDriveManager
{
    /// <summary>
    /// Cookie
    /// </summary>
    public class myCookie
    {
        private string name;
        private string value;
        private string domain;

        public myCookie(string _name, string _value, string _domain)
        {
            name = _name;
            value = _value;
            domain = _domain;
        }

        public string Name
        {
            get { return name; }
        }

        public string Value
        {
            get { return value; }
            set { this.value = value; }
        }

        public string Domain
        {
            get { return domain; }
        }
    }
}

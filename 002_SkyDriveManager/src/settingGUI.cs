/*
 * The settings dialog. It edits a copy of the current config in a property grid, so Cancel leaves
 * the settings as they were; OK writes the copy to config.xml (mainGUI only takes the result back
 * through getUpdateConfig) and closes with OK.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace SkyDriveManager
{
    /// <summary>
    /// 设定对话框
    /// </summary>
    public partial class settingGUI : Form
    {
        private config updateConfig;
        private string configPath;

        public settingGUI()
        {
            InitializeComponent();
        }

        public void setCurrentConfig(config currentConfig, string _configPath)
        {
            XmlSerializer xmlSerializer = new XmlSerializer(typeof(config));
            StringWriter copy = new StringWriter();
            xmlSerializer.Serialize(copy, currentConfig);
            updateConfig = (config)xmlSerializer.Deserialize(new StringReader(copy.ToString()));
            configPath = _configPath;
            propertyGrid1.SelectedObject = updateConfig;
        }

        public config getUpdateConfig()
        {
            return updateConfig;
        }

        private void okBtn_Click(object sender, EventArgs e)
        {
            XmlSerializer xmlSerializer = new XmlSerializer(typeof(config));
            FileStream fs = new FileStream(configPath, FileMode.Create);
            TextWriter textWriter = new StreamWriter(fs);
            xmlSerializer.Serialize(textWriter, updateConfig);
            textWriter.Close();
            fs.Close();
            this.DialogResult = DialogResult.OK;
        }
    }
}
